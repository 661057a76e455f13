using System.Windows.Forms;

namespace S40ExportSyncGuide
{
    public class S40EnvironmentCheck
    {
        #region 路径变量
        public static string folder_PCConnectivitySolution =string.Empty;
        private static string pcCSExe = string.Empty;
        #endregion 
    }
}
