using System;
using System.Collections;
using System.Threading;

namespace AndoridSyncGuide
{
    public static class ClientPool
    {
        public const int BACKLOG = 10;
        /// <summary>
        /// Port on the device that the bridge forwards to; it matches the port in the forward
        /// command.
        /// </summary>
        public const int DEFAULT_PORT = 5900;

        private static string host;
        private static int port;
        private static int sendTimeout;
        private static int receiveTimeout;
        private static bool noDelay;
        private static Hashtable socketTable;
        private static AutoResetEvent autoLock;

        internal static event EventHandler ClientPoolClosing;

        /// <summary>
        /// Stores the local port that later sockets connect to.
        /// </summary>
        internal static void ForwardPort(int port)
        {
            ClientPool.port = port;
        }
    }
}
