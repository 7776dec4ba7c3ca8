namespace RelayFormApp
{
    /// <summary>
    /// The dialog's device table. frmRelay holds one (DeviceTable) but keeps its devices in
    /// RelaySettings, so nothing is read from it.
    /// </summary>
    public class DeviceTbl
    {
    }
}
