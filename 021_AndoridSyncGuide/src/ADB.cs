using System;

namespace AndoridSyncGuide
{
    public static partial class ADB
    {
        private const string START_SERVER = "start-server";
        private const string KILL_SERVER = "kill-server";
        private const string TRACK_DEVICES = "host:track-devices";
        /// <summary>
        /// Forwards local port {1} on device {0} to port 5900 on the device.
        /// </summary>
        private const string TCP_FORWARD = "host-serial:{0}:forward:tcp:{1};tcp:5900";

        public static string AdbPath = null;
        public static string AdbWinApi = null;
        public static string AdbUSBApi = null;
        public static string AdbUSBIni = null;

        private static Object syncObj = new Object();

        /// <summary>
        /// Checks the live process state on every read instead of caching it.
        /// </summary>
        public static bool IsAdbRunning
        {
            get { return IsRunning(); }
        }
    }
}
