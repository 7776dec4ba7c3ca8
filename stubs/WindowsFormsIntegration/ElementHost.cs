// Stands in for WPF's WinForms host (System.Windows.Forms.Integration.ElementHost, assembly
// WindowsFormsIntegration), which Mono lacks: WPF does not run here, so the controls the kiosk
// hosts in it (stubs/WpfUserControls) are WinForms controls, and this host shows its Child filling it.
namespace System.Windows.Forms.Integration
{
    public class ElementHost : Control
    {
        private Control child;

        public Control Child
        {
            get { return child; }
            set
            {
                if (child != null)
                    Controls.Remove(child);
                child = value;
                if (child != null)
                {
                    child.Dock = DockStyle.Fill;
                    Controls.Add(child);
                }
            }
        }
    }
}
