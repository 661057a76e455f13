using System;
using System.IO;

namespace MobileAPI
{
    /// <summary>
    /// The program's folders: the program's own (for its components) and the temporary one, each
    /// ending in a separator.
    /// </summary>
    public static class Common
    {
        public static string MobileFoder = AppDomain.CurrentDomain.BaseDirectory;
        public static string MobileTempFoder = Path.GetTempPath();
    }
}
