/*
 * Partial class that keeps string path fields, all starting empty, plus a compress delegate and a
 * public event for compress notifications.
 */
namespace PriviZo.SDK.Utility
{
    using System.Security.AccessControl;
    using System.Security.Principal;

    public partial class PxlToIpaHelper
    {
        private string ExtractDir = string.Empty;
        private string SysTempPath = string.Empty;
        private string TempIpaDir = string.Empty;
        private string PxlName = string.Empty;
        private string IpaPath = string.Empty;
        private PxlToIpaHelper.CompressDelegate compressHandler;

        public event PxlToIpaHelper.CompressDelegate OnCompressEvent;

        /// <summary>
        /// Returns false regardless of srcDir and destDir, reading or changing no field.
        /// </summary>
        public bool GeneratePxl(string srcDir, string destDir)
        {
            return false;
        }
    }
}
