/*
 * Shared helpers: the time format used between the agent and the exported files, a folder creator,
 * DataContract file serialization that reports failure as default(T) or false instead of throwing,
 * and a typed conversion with a fallback value.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using SymbianDevice.SMS;
using System.Windows.Forms;

namespace SymbianDevice.Utils
{
    /// <summary>
    /// 公共方法类
    /// SerializerUtil 
    /// DataCommon
    /// </summary>
    public static class Common
    {
        public static string MobileFoder = "";

        /// <summary>
        /// The program's folder.
        /// </summary>
        public static string AppPath = AppDomain.CurrentDomain.BaseDirectory;

        /// <summary>
        /// Creates the folder and any missing parents, and does nothing if it already exists.
        /// </summary>
        public static void CheckFolder(string folder)
        {
            if (!Directory.Exists(folder))
            {
                Directory.CreateDirectory(folder);
            }
        }

        /// <summary>
        /// Times as the phone's agent sends them and the exported files hold them.
        /// </summary>
        public const string TimeFormat = "yyyy-MM-dd HH:mm";

        /// <summary>
        /// Accepts times with minutes, with seconds, or a date only, which gives midnight, parsed
        /// in the invariant culture. Anything else throws FormatException; for example, a
        /// single-digit hour fails because HH needs two digits. Null throws ArgumentNullException.
        /// </summary>
        public static DateTime ParseTime(string text)
        {
            return DateTime.ParseExact(text, new string[] { TimeFormat, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd" },
                System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None);
        }

        /// <summary>
        /// A fixed list: path separators, wildcards, angle brackets, the dot and the colon.
        /// InvalidFileNameChars returns this same array, so a caller that changes it changes it for
        /// everyone.
        /// </summary>
        private static char[] _invalidChars =
        {
            '/', '\\', '?', '*', '>', '<', '.', ':'
        };

        [DllImport("iconv.dll", EntryPoint = "libiconv_open", CallingConvention = CallingConvention.Cdecl)]
        private static extern IntPtr libiconv_open(IntPtr tocode, IntPtr fromcode);

        [DllImport("iconv.dll", EntryPoint = "libiconv", CallingConvention = CallingConvention.Cdecl)]
        private static extern int libiconv(IntPtr cd, ref IntPtr inbuf, ref int inbytesleft, ref IntPtr outbuf, ref int outbytesleft);

        [DllImport("iconv.dll", EntryPoint = "libiconv_close", CallingConvention = CallingConvention.Cdecl)]
        private static extern int libiconv_close(IntPtr cd);

        public static char[] InvalidFileNameChars
        {
            get { return _invalidChars; }
        }

        /// <summary>
        /// Any failure, such as a missing file, bad XML or the wrong type, is swallowed and
        /// default(T) is returned, which is null for reference types. A caller cannot tell an empty
        /// result from an error.
        /// </summary>
        public static T Deserialize<T>(string file)
        {
            T result = default(T);
            try
            {
                DataContractSerializer serializer = new DataContractSerializer(typeof(T));
                using (Stream stream = new FileStream(file, FileMode.Open, FileAccess.Read, FileShare.Read))
                {
                    result = (T)serializer.ReadObject(stream);
                }
            }
            catch
            {
            }
            return result;
        }

        /// <summary>
        /// FileMode.Create overwrites an existing file. On failure the method returns false, and a
        /// partly written file may remain.
        /// </summary>
        public static bool Serialize<T>(string file, T tObj)
        {
            try
            {
                DataContractSerializer serializer = new DataContractSerializer(typeof(T));
                using (Stream stream = new FileStream(file, FileMode.Create, FileAccess.Write, FileShare.None))
                {
                    serializer.WriteObject(stream, tObj);
                }
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Both null and DBNull take defaultValue, and a value that cannot be converted also falls
        /// back. If defaultValue itself cannot be converted, the conversion in the catch throws to
        /// the caller. For example, GetValue&lt;int&gt;("12", 0) is 12 and GetValue&lt;int&gt;("x",
        /// 0) is 0.
        /// </summary>
        public static T GetValue<T>(object DBData, object defaultValue)
        {
            try
            {
                if (DBData == null || DBData is DBNull)
                    return (T)Convert.ChangeType(defaultValue, typeof(T));
                return (T)Convert.ChangeType(DBData, typeof(T));
            }
            catch
            {
                return (T)Convert.ChangeType(defaultValue, typeof(T));
            }
        }
    }
}
