/*
 * Defines work status codes; Initialization and Begin share the value zero.
 */
using System.Security.Cryptography;
using ICSharpCode.SharpZipLib.Zip;
using System.Windows.Forms;

internal enum WorkStatus
{
    Initialization = 0,
    /// <summary>
    /// Equal to Initialization, so comparisons cannot tell the two apart.
    /// </summary>
    Begin = 0,
    Finished = 1,
    Failed = 2
}
