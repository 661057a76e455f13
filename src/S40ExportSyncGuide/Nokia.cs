/*
 * Declares the native entry points for exporting phone data, which the export form calls in this
 * order: set the export folder, choose a phone by its device identifiers, then export one numbered
 * node while C-convention callbacks report its percentage and whether it succeeded.
 */
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace S40ExportSyncGuide
{   
    partial class Nokia
    {
        /// <summary>
        /// Calls into the native nokia.dll; each call returns false on failure.
        /// </summary>
        [DllImport("nokia.dll")]
        public static extern bool SetAppName(string appname);
        [DllImport("nokia.dll")]
        public static extern bool UsePhone(string DeviceType, string HardwareId, string AttachedTo);
        [DllImport("nokia.dll")]
        public static extern bool Export(Nokia._Pro pro,Nokia._fun end,int nNode);

        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate void _Pro(int nNode, int nPercent);
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate void _fun(int nNode, bool bSuccess);
    }
}
