/*
 * Talks to the adb server on this machine over TCP. Each request opens a new loopback socket,
 * sends a length-prefixed request with Send, checks the four-byte status with CheckOkay and reads
 * any reply with ReadString or Read. StartServer and KillServer run the executable at AdbPath, but
 * only after IsRunning has probed the server with host:version. GetDevices, Forward and Shell are
 * built on the same Connect, Send and CheckOkay steps. Shell first calls Transport, which switches
 * a connection from the server to one phone.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Net;
using System.Net.Sockets;
using System.Text;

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

        /// <summary>
        /// Run starts this path, so it must be set before StartServer or KillServer is called.
        /// </summary>
        public static string AdbPath = null;
        public static string AdbWinApi = null;
        public static string AdbUSBApi = null;
        public static string AdbUSBIni = null;

        /// <summary>
        /// Serialises StartServer and KillServer, so one call's check and its run of adb are not
        /// interleaved with the other's.
        /// </summary>
        private static Object syncObj = new Object();

        /// <summary>
        /// Checks the live process state on every read instead of caching it.
        /// </summary>
        public static bool IsAdbRunning
        {
            get { return IsRunning(); }
        }

        /// <summary>The adb server's port on this machine.</summary>
        private const int SERVER_PORT = 5037;

        /// <summary>
        /// A refused connection, or a connection closed before four status bytes arrive, raises a
        /// SocketException and gives false. Only that exception type is turned into false here.
        /// </summary>
        private static bool IsRunning()
        {
            try
            {
                using (Socket socket = Connect())
                {
                    Send(socket, "host:version");
                    CheckOkay(socket);
                    return true;
                }
            }
            catch (SocketException)
            {
                return false;
            }
        }

        /// <summary>Starts the adb server at AdbPath unless one answers already.</summary>
        internal static void StartServer()
        {
            lock (syncObj)
            {
                if (!IsAdbRunning) Run(START_SERVER);
            }
        }

        internal static void KillServer()
        {
            lock (syncObj)
            {
                if (IsAdbRunning) Run(KILL_SERVER);
            }
        }

        /// <summary>
        /// Blocks until the adb process exits and opens no console window for it.
        /// </summary>
        private static void Run(string command)
        {
            ProcessStartInfo info = new ProcessStartInfo(AdbPath, command);
            info.UseShellExecute = false;
            info.CreateNoWindow = true;
            using (Process process = Process.Start(info))
            {
                process.WaitForExit();
            }
        }

        /// <summary>The phones the adb server sees now: the first list that track-devices sends.</summary>
        internal static List<AndroidDevice> GetDevices()
        {
            List<AndroidDevice> devices = new List<AndroidDevice>();
            using (Socket socket = Connect())
            {
                Send(socket, TRACK_DEVICES);
                CheckOkay(socket);
                // The reply is one length-prefixed string with a line for each device, for example
                // "abc\tdevice" gives serial "abc" and state "device". A line with no tab gets an
                // empty state, and blank lines are dropped.
                foreach (string line in ReadString(socket).Split(new[] { '\n' }, StringSplitOptions.RemoveEmptyEntries))
                {
                    string[] fields = line.Split('\t');
                    devices.Add(new AndroidDevice(fields[0], fields.Length > 1 ? fields[1] : string.Empty));
                }
            }
            return devices;
        }

        /// <summary>Forwards local port to the phone's port 5900, where its helper service listens.</summary>
        internal static void Forward(string serial, int port)
        {
            using (Socket socket = Connect())
            {
                Send(socket, string.Format(TCP_FORWARD, serial, port));
                CheckOkay(socket);
                // The server answers a forward with two status words, and both are read. A FAIL in
                // either throws.
                CheckOkay(socket);
            }
        }

        /// <summary>A connection switched to the phone, for one shell: or sync: service.</summary>
        internal static Socket Transport(string serial)
        {
            // The caller owns the returned socket and must dispose it. After the switch, the next
            // request goes to a service on the phone rather than to the server.
            Socket socket = Connect();
            Send(socket, "host:transport:" + serial);
            CheckOkay(socket);
            return socket;
        }

        /// <summary>Runs a shell command on the phone and returns what it printed.</summary>
        internal static string Shell(string serial, string command)
        {
            using (Socket socket = Transport(serial))
            {
                Send(socket, "shell:" + command);
                CheckOkay(socket);
                StringBuilder output = new StringBuilder();
                byte[] buffer = new byte[4096];
                // Output is gathered until the phone closes the connection, which makes Receive
                // return 0.
                for (int read; (read = socket.Receive(buffer)) > 0; )
                {
                    output.Append(Encoding.UTF8.GetString(buffer, 0, read));
                }
                return output.ToString();
            }
        }

        /// <summary>
        /// A new connection is made for every request. If connecting fails, the socket is closed
        /// and the SocketException is rethrown.
        /// </summary>
        private static Socket Connect()
        {
            Socket socket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
            try
            {
                socket.Connect(IPAddress.Loopback, SERVER_PORT);
            }
            catch
            {
                socket.Close();
                throw;
            }
            return socket;
        }

        // 请求: 4位十六进制长度 + 内容
        private static void Send(Socket socket, string request)
        {
            // The prefix is the request's character count as four hex digits, for example
            // "host:version" (12 characters) is sent as "000Chost:version".
            socket.Send(Encoding.UTF8.GetBytes(request.Length.ToString("X4") + request));
        }

        // 应答: OKAY, 或 FAIL + 4位十六进制长度 + 原因
        internal static void CheckOkay(Socket socket)
        {
            // Any status other than OKAY is followed by a length-prefixed reason, which becomes
            // the IOException message.
            if (Encoding.ASCII.GetString(Read(socket, 4)) != "OKAY")
            {
                throw new System.IO.IOException(ReadString(socket));
            }
        }

        private static string ReadString(Socket socket)
        {
            // The four ASCII hex digits give the byte count of the text that follows, for example
            // "001A" means 26 bytes.
            int length = Convert.ToInt32(Encoding.ASCII.GetString(Read(socket, 4)), 16);
            return Encoding.UTF8.GetString(Read(socket, length));
        }

        /// <summary>Reads exactly count bytes; a connection closed before that throws.</summary>
        internal static byte[] Read(Socket socket, int count)
        {
            byte[] data = new byte[count];
            // Receive may return fewer bytes than asked for, so the loop continues until count
            // bytes are in. A zero-byte read means the peer closed the connection.
            for (int done = 0, read; done < count; done += read)
            {
                read = socket.Receive(data, done, count - done, SocketFlags.None);
                if (read == 0) throw new SocketException((int)SocketError.ConnectionReset);
            }
            return data;
        }
    }
}
