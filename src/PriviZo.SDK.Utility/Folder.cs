/*
 * Builds the Temp and Dlls paths under the application base directory, recomputing them on every
 * read. CheckFolder creates a folder when it is absent.
 */
using System;
using System.IO;

namespace PriviZo.SDK.Utility
{
    /// <summary>
    /// The program's folders, each ending in a separator.
    /// </summary>
    public static class Folder
    {
        public static string TempFolder
        {
            get { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Temp") + Path.DirectorySeparatorChar; }
        }

        public static string DllsFolder
        {
            get { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Dlls") + Path.DirectorySeparatorChar; }
        }

        public static void CheckFolder(string folder)
        {
            if (!Directory.Exists(folder))
            {
                // CreateDirectory also creates any missing parent folders.
                Directory.CreateDirectory(folder);
            }
        }
    }
}
