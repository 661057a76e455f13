/*
 * Static class holding a MSG_X listener field and two path strings, one of them public.
 */
using System.Windows.Forms;

using DriverDetchor;


namespace SymbianDevice
{
    public static class S60EnvironmentCheck
    {
        private static MSG_X mlisten;

        public static string folder_PCConnectivitySolution;
        private static string pcCSExe;

        public static void CopyConnApiDLL()
        {
            
        }
    }
}
