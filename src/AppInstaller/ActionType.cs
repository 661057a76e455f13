/*
 * Declares an enum with three values: view, install and uninstall.
 */
using System.IO.Compression;
using System.Windows.Forms;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Resources;

namespace AppInstaller {
    /// <summary>
    /// Values are implicitly 0, 1 and 2, so an unset ActionType is view.
    /// </summary>
    public enum ActionType {view,install,uninstall}
}
