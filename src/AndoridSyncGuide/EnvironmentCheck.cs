/*
 * Declares static settings for the environment check, shared by every caller, and an InfFile class
 * that imports the kernel32 functions for reading and writing sections of INI-style files.
 */
using System.Text;
using System.Windows.Forms;
using AndoridSyncGuide.Properties;
using DriverDetchor;
using System.Runtime.InteropServices;
using System.Windows;
using System.Diagnostics.CodeAnalysis;
using System.IO.Compression;

namespace AndoridSyncGuide
{
    public class EnvironmentCheck
    {
        public static int ostype = 0xffff;
        /// <summary>
        /// Download驱动
        /// </summary>
        public static string downloadFileString = string.Empty;
        public static string downloadFolderString = string.Empty;

        public EnvironmentCheck()
        {
        }
    }
    public class InfFile
    {
        #region Dll
        /// <summary>
        /// Win32 call that writes key=val under section in filePath, creating the file or section
        /// when absent.
        /// </summary>
        [DllImport("kernel32",EntryPoint="WritePrivateProfileString")]
        private static extern bool
        WritePrivateProfileString(string section,string key,
        string val,string filePath);

        /// <summary>
        /// Copies every key=value line of the section into sb, each ended by a null character, up
        /// to nSize characters, and returns the count copied.
        /// </summary>
        [DllImport("kernel32", EntryPoint = "GetPrivateProfileSection")]
        private static extern int
        GetPrivateProfileSection(string section, StringBuilder sb, int nSize,string filePath);
        #endregion
        private enum Platform { x86_XP = 1, x86_vista, x64_vista };
        private static readonly string section_x86_XP1;

        private static readonly string section_x86_XP2;

        private static readonly string section_x86_vista;

        private static readonly string section_x64_vista;
        private static readonly string section_common;
    }
}
