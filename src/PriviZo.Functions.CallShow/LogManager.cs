/*
 * Keeps the log location and file-name prefix as static properties that all callers share.
 */
using System.Runtime.CompilerServices;

namespace PriviZo.Functions.CallShow
{
    /// <summary>
    /// 日志管理
    /// </summary>
    public class LogManager
    {
        private static bool Is_Test;
        private static string logPath;
        private static string logFielPrefix;

        //日志保存地址
        public static string LogPath { get; set; }
        /// <summary>
        /// 文件前缀
        /// </summary>
        public static string LogFielPrefix
        {
            // Reads and writes the static backing field, so a change here is seen everywhere in
            // the process.
            get { return logFielPrefix; }
            set { logFielPrefix = value; }
        }

    }
}
