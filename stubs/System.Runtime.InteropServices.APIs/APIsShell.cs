// Stands in for the Win32 shell wrapper APIsShell (namespace System.Runtime.InteropServices.APIs)
// that the kiosk's updater calls to run a downloaded installer. Windows' ShellExecute is not to be
// had here; the file is started through Process.Start, and the result follows ShellExecute's rule
// (above 32 when started, else the error number).
using System.ComponentModel;
using System.Diagnostics;

namespace System.Runtime.InteropServices.APIs
{
    public static class APIsShell
    {
        public static IntPtr ShellExecute(IntPtr hwnd, string lpOperation, string lpFile, string lpParameters, string lpDirectory, int nShowCmd)
        {
            var info = new ProcessStartInfo(lpFile, lpParameters ?? string.Empty)
            {
                UseShellExecute = true,
                Verb = lpOperation ?? string.Empty,
                WorkingDirectory = lpDirectory ?? string.Empty,
                WindowStyle = nShowCmd == 0 ? ProcessWindowStyle.Hidden : ProcessWindowStyle.Normal
            };
            try
            {
                Process.Start(info);
                return new IntPtr(33);
            }
            catch (Win32Exception ex)
            {
                return new IntPtr(ex.NativeErrorCode);
            }
        }
    }
}
