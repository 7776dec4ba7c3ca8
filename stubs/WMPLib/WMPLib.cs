// Stands in for the Windows Media Player type library (WMPLib): the media, error and controls
// interfaces the kiosk's video question uses, written from its callers.
namespace WMPLib
{
    public interface IWMPErrorItem
    {
        string errorDescription { get; }
    }

    public interface IWMPMedia2
    {
        IWMPErrorItem Error { get; }
        string sourceURL { get; }
    }

    public interface IWMPControls
    {
        void play();
        void pause();
        void stop();
    }
}
