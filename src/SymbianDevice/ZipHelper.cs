using ICSharpCode.SharpZipLib.Zip;

namespace SymbianDevice
{
    /// <summary>
    /// The static constructor runs once, before the first use of any ZipHelper member, so the
    /// startup call happens only once per application domain.
    /// </summary>
    public static class ZipHelper
    {
        /// <summary>
        /// Do not remove this static constructor. When the class is
        /// used, it will make sure that the environment is initialized.
        /// </summary>
        static ZipHelper() => PriviZo.Startup();
    }
}
