/*
 * Central table of file paths. The phone-side paths are constants that begin with a double
 * backslash and then drive c:. The local paths are either fixed under c:\ or built from
 * Common.AppPath. The AppPath-based ones are properties, so they are worked out again each time
 * they are read.
 */
using SymbianDevice.Utils;

namespace SymbianDevice
{
    public class CommonPath
    {
        public static string STR_LOCAL_RESPONSE_TEMPLATE
        {
            // Plain concatenation supplies the separator itself, unlike STR_LOCAL_REQUEST_PATH,
            // which uses Path.Combine.
            get { return Common.AppPath + "\\cfgtmplate\\Response.tmi"; }
        }

        public const string STR_PHONE_INI_PATH = "\\\\c:\\Data\\NDSuite\\NDSuite.ini";
        public const string STR_REQUEST_PATH = "\\\\c:\\Data\\NDSuite\\Request.nd";

        public const string STR_RESPONSE_PATH = "\\\\c:\\Data\\NDSuite\\Response.nd";
        public const string STR_PHONE_RESPONSE_PATH = "\\\\c:\\Data\\NDSuite\\WResponse.nd";

        public const string STR_LOCAL_INIFILE_PATH = "c:\\NDSuite.ini";
        public static string STR_LOCAL_REQUEST_PATH
        {
            get { return System.IO.Path.Combine(Common.AppPath, "Request.nd"); }
        }

        public static string STR_LOCAL_REQUEST_FOLDER
        {
            get { return Common.AppPath; }
        }

        public const string STR_LOCAL_CONNECTFILE = "c:\\ndconnect";
        public const string STR_CONNECTFILE = "\\\\c:\\Data\\NDSuite\\ndconnect";
        public const string STR_LOCAL_WRESPONSE_PATH = "c:\\ws.txt";
        /// <summary>
        /// Holds the same string as STR_RESPONSE_PATH, so both names point at one file.
        /// </summary>
        public const string STR_REMOTE_RESPONSE_TEMPLATE = "\\\\c:\\Data\\NDSuite\\Response.nd";
    }
}
