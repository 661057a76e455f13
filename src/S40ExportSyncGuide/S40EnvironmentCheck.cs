using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;

namespace S40ExportSyncGuide
{
    public class S40EnvironmentCheck
    {
        #region 路径变量
        public static string folder_PCConnectivitySolution =string.Empty;
        private static string pcCSExe = string.Empty;
        #endregion 

        /// <summary>
        /// The Nokia connectivity components the export needs, each with the address it is
        /// downloaded from. They are the connectivity library beside this assembly.
        /// </summary>
        public static bool IsNeedComponentMissing(out Dictionary<string, string> nameToUrl)
        {
            nameToUrl = new Dictionary<string, string>();
            folder_PCConnectivitySolution = Path.GetDirectoryName(typeof(S40EnvironmentCheck).Assembly.Location);
            pcCSExe = Environment.OSVersion.Platform == PlatformID.Unix ? "libnokia.so" : "nokia.dll";
            if (!File.Exists(Path.Combine(folder_PCConnectivitySolution, pcCSExe)))
            {
                nameToUrl.Add("PC Connectivity Solution", string.Empty);
            }
            return nameToUrl.Count > 0;
        }
    }
}
