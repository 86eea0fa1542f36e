using System.Windows.Forms;
using System.IO.Ports;
namespace CommChk {
    /// <summary>
    /// Const strings are copied into calling assemblies at build time, so changing them requires
    /// rebuilding those callers.
    /// </summary>
    public struct AppEdition
    {
        public const string LightEdition = "Light Edition";   // Telsano Light Edition
        public const string StandardEdition = "Standard Edition";   // Telsano Standard (full) Edition
        public const string ProfessionalEdition = "Professional Edition";  // Telsano Professional Edition
    }

} // end namespace CommChk
