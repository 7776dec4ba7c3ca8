// Stands in for GdPicture's licence manager (GdPicture9.LicenseManager). A licence stand-in: it
// refuses every key.
namespace GdPicture9
{
    public class LicenseManager
    {
        /// <summary>Always False: no key is accepted here.</summary>
        public bool RegisterKEY(string key)
        {
            return false;
        }
    }
}
