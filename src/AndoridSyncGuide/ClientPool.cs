/*
 * Builds client sockets from static settings; ForwardPort sets the port each later socket connects
 * to.
 */
using System;
using System.Collections;
using System.Threading;
using System.Net;
using System.Net.Sockets;

namespace AndoridSyncGuide
{
    public static class ClientPool
    {
        public const int BACKLOG = 10;
        public const int DEFAULT_PORT = 5900;

        private static string host;
        private static int port;
        private static int sendTimeout;
        private static int receiveTimeout;
        private static bool noDelay;
        private static Hashtable socketTable;
        private static AutoResetEvent autoLock;

        internal static event EventHandler ClientPoolClosing;

        internal static void ForwardPort(int port)
        {
            ClientPool.port = port;
        }

        // 连接到 adb 转发到手机守护程序的本机端口
        internal static Socket CreateSocket(ndClient client)
        {
            Socket socket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
            socket.SendTimeout = sendTimeout;
            socket.ReceiveTimeout = receiveTimeout;
            socket.NoDelay = noDelay;
            // Host defaults to loopback and port 0 to 5900; timeouts still at 0 mean no time
            // limit, and a failed connect throws SocketException.
            socket.Connect(host ?? IPAddress.Loopback.ToString(), port == 0 ? DEFAULT_PORT : port);
            return socket;
        }
    }
}
