namespace HelperLibrary
{
    /// <summary>
    /// The kiosk keeps one of these in Main.ReportError; it is created at start-up and holds no
    /// state of its own (the kiosk's field scans skip it by name).
    /// </summary>
    public class ReportError
    {
    }
}
