// Stand-in for adb, the Android Debug Bridge, and for the Android phones it reaches, which can't
// be had here. `adb start-server` starts this program again in the background as the adb server
// on 127.0.0.1:5037; `adb kill-server` stops it. The server speaks adb's host protocol for the
// requests that part 021 sends: host:version, host:kill, host:track-devices,
// host-serial:<serial>:forward:tcp:<port>;tcp:<port>, and host:transport:<serial> followed by
// shell:<command> or sync: (STAT and RECV). The phones are the Android_<Serial> folders of the
// devices folder (stubs/README.md): the phone path /x is <folder>/x. The helper service of a phone
// whose device.ini says DaemonInstalled=true runs after the `am broadcast` start command and answers
// the nd!# packages that come through the forwarded port, running their queries on the phone's
// SQLite databases under data/data.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Data.SQLite;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Text;
using System.Threading;

namespace Adb
{
    internal static class Program
    {
        private const int ServerPort = 5037;

        /// <summary>
        /// Only start-server, kill-server and the internal server argument are accepted. Any other
        /// command line prints the usage line and returns 1, unlike adb, which also offers devices,
        /// shell, push, pull, forward and more.
        /// </summary>
        private static int Main(string[] args)
        {
            switch (args.Length == 1 ? args[0] : string.Empty)
            {
                case "start-server":
                    return StartServer();
                case "kill-server":
                    using (NetworkStream stream = Connect())
                    {
                        if (stream == null) return 0;
                        Host.Send(stream, "host:kill");
                        Host.Read(stream, 4);
                    }
                    for (int i = 0; i < 50 && Ping(); i++) Thread.Sleep(100);
                    return 0;
                case "server":
                    new Host().Run(ServerPort);
                    return 0;
                default:
                    Console.Error.WriteLine("usage: adb start-server | kill-server");
                    return 1;
            }
        }

        private static int StartServer()
        {
            if (Ping()) return 0;
            Console.Error.WriteLine("* daemon not running; starting now at tcp:" + ServerPort);
            ProcessStartInfo info = new ProcessStartInfo(Assembly.GetEntryAssembly().Location, "server");
            info.UseShellExecute = false;
            info.RedirectStandardInput = info.RedirectStandardOutput = info.RedirectStandardError = true;
            Process.Start(info);
            for (int i = 0; i < 100; i++, Thread.Sleep(100))
            {
                if (!Ping()) continue;
                Console.Error.WriteLine("* daemon started successfully");
                return 0;
            }
            Console.Error.WriteLine("* failed to start daemon");
            return 1;
        }

        private static bool Ping()
        {
            using (NetworkStream stream = Connect())
            {
                if (stream == null) return false;
                try
                {
                    Host.Send(stream, "host:version");
                    return Encoding.ASCII.GetString(Host.Read(stream, 4)) == "OKAY";
                }
                catch (IOException)
                {
                    return false;
                }
            }
        }

        private static NetworkStream Connect()
        {
            TcpClient client = new TcpClient();
            try
            {
                client.Connect(IPAddress.Loopback, ServerPort);
                return client.GetStream();
            }
            catch (SocketException)
            {
                client.Close();
                return null;
            }
        }
    }

    /// <summary>The adb server: one thread a connection.</summary>
    internal class Host
    {
        private readonly string devices = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings["DevicesFolder"] ?? "Devices");
        private readonly Dictionary<int, string> forwards = new Dictionary<int, string>();
        private readonly HashSet<string> servicesRunning = new HashSet<string>();

        public void Run(int port)
        {
            TcpListener listener = Listen(port);
            while (listener != null)
            {
                TcpClient client = listener.AcceptTcpClient();
                Start(() => Serve(client));
            }
        }

        private static void Start(ThreadStart work)
        {
            new Thread(work) { IsBackground = true }.Start();
        }

        private void Serve(TcpClient client)
        {
            using (client)
            {
                NetworkStream stream = client.GetStream();
                try
                {
                    string request = ReadRequest(stream);
                    if (request == "host:version")
                    {
                        Okay(stream);
                        WriteString(stream, "0029");
                    }
                    else if (request == "host:kill")
                    {
                        Okay(stream);
                        Environment.Exit(0);
                    }
                    else if (request == "host:track-devices")
                    {
                        Okay(stream);
                        TrackDevices(client);
                    }
                    else if (request.StartsWith("host-serial:") && request.Contains(":forward:tcp:"))
                    {
                        string serial = request.Substring(12, request.IndexOf(":forward:") - 12);
                        string[] ports = request.Substring(request.IndexOf(":forward:") + 9).Replace("tcp:", "").Split(';');
                        if (PhoneFolder(serial) == null) Fail(stream, "device '" + serial + "' not found");
                        else if (!Forward(int.Parse(ports[0]), serial + ";" + ports[1])) Fail(stream, "cannot bind to port " + ports[0]);
                        else
                        {
                            Okay(stream);
                            Okay(stream);
                        }
                    }
                    else if (request.StartsWith("host:transport:"))
                    {
                        string serial = request.Substring(15);
                        string folder = PhoneFolder(serial);
                        if (folder == null) Fail(stream, "device '" + serial + "' not found");
                        else
                        {
                            Okay(stream);
                            Transport(stream, serial, folder);
                        }
                    }
                    else
                    {
                        // Host requests other than version, kill, track-devices, forward and
                        // transport get FAIL in this stub. That includes host:devices, which the
                        // adb server answers with the device list.
                        Fail(stream, "unknown host service");
                    }
                }
                catch (IOException)
                {
                    // the client went away
                }
            }
        }

        private string PhoneFolder(string serial)
        {
            string folder = Path.Combine(devices, "Android_" + serial);
            return Directory.Exists(folder) ? folder : null;
        }

        private string DeviceList()
        {
            if (!Directory.Exists(devices)) return string.Empty;
            return string.Concat(Directory.GetDirectories(devices, "Android_*").OrderBy(d => d)
                .Select(d => Path.GetFileName(d).Substring(8) + "\tdevice\n"));
        }

        // The list now, then again whenever it changes, until the client closes the connection.
        private void TrackDevices(TcpClient client)
        {
            string sent = null;
            while (!(client.Client.Poll(0, SelectMode.SelectRead) && client.Available == 0))
            {
                string list = DeviceList();
                if (list != sent) WriteString(client.GetStream(), list);
                sent = list;
                Thread.Sleep(500);
            }
        }

        private void Transport(NetworkStream stream, string serial, string folder)
        {
            string request = ReadRequest(stream);
            if (request.StartsWith("shell:"))
            {
                Okay(stream);
                byte[] output = Encoding.UTF8.GetBytes(Shell(serial, folder, request.Substring(6)));
                stream.Write(output, 0, output.Length);
            }
            else if (request == "sync:")
            {
                Okay(stream);
                Sync(stream, folder);
            }
            else
            {
                Fail(stream, "unknown service " + request);
            }
        }

        /// <summary>
        /// Only am broadcast and ls are understood here. ls ignores its options and gives bare
        /// names. Every other command gets a "not found" line, where a real phone's shell would run
        /// it.
        /// </summary>
        private string Shell(string serial, string folder, string command)
        {
            string[] words = command.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
            if (command.StartsWith("am broadcast -a ") && words.Length == 4)
            {
                lock (servicesRunning)
                {
                    if (words[3] == "android.intent.action.RELEASE_SERVER_SERVICE") servicesRunning.Remove(serial);
                    else if (words[3] == "android.intent.action.START_SOCKET_SERVER" && Setting(folder, "DaemonInstalled") == "true") servicesRunning.Add(serial);
                }
                return "Broadcasting: Intent { act=" + words[3] + " }\nBroadcast completed: result=0\n";
            }
            if (words.Length > 0 && words[0] == "ls")
            {
                string path = PhonePath(folder, words.Skip(1).LastOrDefault(w => !w.StartsWith("-")) ?? "/");
                if (!Directory.Exists(path)) return "ls: " + path + ": No such file or directory\n";
                return string.Concat(Directory.GetFileSystemEntries(path).Select(e => Path.GetFileName(e)).OrderBy(e => e).Select(e => e + "\n"));
            }
            return "/system/bin/sh: " + (words.Length > 0 ? words[0] : string.Empty) + ": not found\n";
        }

        private static string Setting(string folder, string key)
        {
            string ini = Path.Combine(folder, "device.ini");
            if (!File.Exists(ini)) return string.Empty;
            string line = File.ReadAllLines(ini).FirstOrDefault(l => l.StartsWith(key + "="));
            return line == null ? string.Empty : line.Substring(key.Length + 1).Trim();
        }

        private static string PhonePath(string folder, string path)
        {
            return Path.Combine(folder, path.TrimStart('/'));
        }

        // sync: requests are an id, a little-endian length and a path; STAT answers mode, size and
        // time, RECV the file in DATA pieces and DONE, or FAIL and why.
        private static void Sync(NetworkStream stream, string folder)
        {
            while (true)
            {
                byte[] head = Read(stream, 8);
                string id = Encoding.ASCII.GetString(head, 0, 4);
                string path = PhonePath(folder, Encoding.UTF8.GetString(Read(stream, BitConverter.ToInt32(head, 4))));
                if (id == "STAT")
                {
                    // Each file gets one fixed mode and each directory another. A real phone
                    // reports each entry's own permissions instead.
                    int mode = File.Exists(path) ? 0x81A4 : Directory.Exists(path) ? 0x41ED : 0;
                    int size = File.Exists(path) ? (int)new FileInfo(path).Length : 0;
                    int time = mode == 0 ? 0 : (int)new DateTimeOffset(File.GetLastWriteTimeUtc(path)).ToUnixTimeSeconds();
                    Write(stream, "STAT", mode, size, time);
                }
                else if (id == "RECV" && File.Exists(path))
                {
                    byte[] data = File.ReadAllBytes(path);
                    for (int done = 0; done < data.Length; done += 65536)
                    {
                        int length = Math.Min(65536, data.Length - done);
                        Write(stream, "DATA", length);
                        stream.Write(data, done, length);
                    }
                    Write(stream, "DONE", 0);
                }
                else if (id == "QUIT")
                {
                    return;
                }
                else
                {
                    // LIST, SEND and any other sync request get FAIL in this stub, unlike adb's
                    // sync service, which lists directories and receives files.
                    byte[] message = Encoding.UTF8.GetBytes(id == "RECV" ? "No such file or directory" : "unknown sync request " + id);
                    Write(stream, "FAIL", message.Length);
                    stream.Write(message, 0, message.Length);
                }
            }
        }

        private static void Write(Stream stream, string id, params int[] values)
        {
            byte[] data = Encoding.ASCII.GetBytes(id).Concat(values.SelectMany(BitConverter.GetBytes)).ToArray();
            stream.Write(data, 0, data.Length);
        }

        // A forward: connections to the local port reach the phone's port, where only a running
        // helper service (port 5900) answers; any other is closed at once.
        private bool Forward(int port, string target)
        {
            lock (forwards)
            {
                if (forwards.ContainsKey(port))
                {
                    forwards[port] = target;
                    return true;
                }
                TcpListener listener = Listen(port);
                if (listener == null) return false;
                forwards[port] = target;
                Start(() => Relay(listener, port));
                return true;
            }
        }

        private static TcpListener Listen(int port)
        {
            TcpListener listener = new TcpListener(IPAddress.Loopback, port);
            listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, true);
            try
            {
                listener.Start();
                return listener;
            }
            catch (SocketException)
            {
                return null;
            }
        }

        private void Relay(TcpListener listener, int port)
        {
            while (true)
            {
                TcpClient client = listener.AcceptTcpClient();
                string[] to;
                lock (forwards) to = forwards[port].Split(';');
                string folder = PhoneFolder(to[0]);
                bool running;
                lock (servicesRunning) running = servicesRunning.Contains(to[0]);
                if (folder != null && running && to[1] == "5900") Start(() => HelperService(client, folder));
                else client.Close();
            }
        }

        private static readonly byte[] Token = Encoding.ASCII.GetBytes("nd!#");
        private static readonly byte[] ErrorToken = Encoding.ASCII.GetBytes("nd!E");

        /// <summary>
        /// The phone's helper service: each package is "nd!#", flags, length (4 + the data), id and
        /// the data; the answer is a package with the same id (stubs/README.md).
        /// </summary>
        private static void HelperService(TcpClient client, string folder)
        {
            using (client)
            {
                NetworkStream stream = client.GetStream();
                try
                {
                    while (true)
                    {
                        byte[] header = Read(stream, 16);
                        if (!header.Take(4).SequenceEqual(Token)) return;
                        byte[] request = Read(stream, BitConverter.ToInt32(header, 8) - 4);
                        MemoryStream answer = new MemoryStream();
                        BinaryWriter writer = new BinaryWriter(answer);
                        try
                        {
                            Query(folder, new BinaryReader(new MemoryStream(request)), writer);
                        }
                        catch (Exception e)
                        {
                            answer.SetLength(0);
                            writer.Write(ErrorToken);
                            writer.Write(e.Message);
                        }
                        writer.Flush();
                        byte[] data = answer.ToArray();
                        stream.Write(Token, 0, 4);
                        Write(stream, string.Empty, 3, data.Length + 4, BitConverter.ToInt32(header, 12));
                        stream.Write(data, 0, data.Length);
                    }
                }
                catch (IOException)
                {
                    // the part closed the connection
                }
            }
        }

        // A query: business (int), 99, table, the column count and names, condition, sort; the
        // answer is the row count, then each row's columns as text (NULL as "").
        private static void Query(string folder, BinaryReader request, BinaryWriter answer)
        {
            request.ReadInt32();
            byte operation = request.ReadByte();
            if (operation != 99) throw new NotSupportedException("unknown request " + operation);
            string table = request.ReadString();
            string[] columns = new string[request.ReadInt32()];
            for (int i = 0; i < columns.Length; i++) columns[i] = request.ReadString();
            string condition = request.ReadString();
            string sort = request.ReadString();
            string database = FindDatabase(folder, table);
            if (database == null) throw new InvalidOperationException("no such table: " + table);

            string sql = "SELECT " + string.Join(", ", columns) + " FROM " + table
                + (condition.Length > 0 ? " WHERE " + condition : string.Empty) + (sort.Length > 0 ? " ORDER BY " + sort : string.Empty);
            List<string[]> rows = new List<string[]>();
            using (SQLiteConnection connection = Open(database))
            using (SQLiteCommand command = new SQLiteCommand(sql, connection))
            using (SQLiteDataReader reader = command.ExecuteReader())
            {
                while (reader.Read())
                {
                    rows.Add(Enumerable.Range(0, columns.Length).Select(i => reader.IsDBNull(i) ? string.Empty : Convert.ToString(reader.GetValue(i))).ToArray());
                }
            }
            answer.Write(rows.Count);
            foreach (string cell in rows.SelectMany(row => row)) answer.Write(cell);
        }

        private static string FindDatabase(string folder, string table)
        {
            string data = Path.Combine(folder, "data", "data");
            if (!Directory.Exists(data)) return null;
            foreach (string database in Directory.GetFiles(data, "*.db", SearchOption.AllDirectories).OrderBy(d => d))
            {
                using (SQLiteConnection connection = Open(database))
                using (SQLiteCommand command = new SQLiteCommand("SELECT count(*) FROM sqlite_master WHERE type = 'table' AND name = @table", connection))
                {
                    command.Parameters.AddWithValue("@table", table);
                    if (Convert.ToInt32(command.ExecuteScalar()) > 0) return database;
                }
            }
            return null;
        }

        private static SQLiteConnection Open(string database)
        {
            SQLiteConnection connection = new SQLiteConnection("Data Source=" + database + ";Read Only=True");
            connection.Open();
            return connection;
        }

        // Host requests and answers: four hex digits of length, then the text.
        internal static void Send(Stream stream, string request)
        {
            WriteString(stream, request);
        }

        private static string ReadRequest(Stream stream)
        {
            int length = Convert.ToInt32(Encoding.ASCII.GetString(Read(stream, 4)), 16);
            return Encoding.UTF8.GetString(Read(stream, length));
        }

        private static void WriteString(Stream stream, string text)
        {
            byte[] data = Encoding.UTF8.GetBytes(text);
            byte[] all = Encoding.ASCII.GetBytes(data.Length.ToString("x4")).Concat(data).ToArray();
            stream.Write(all, 0, all.Length);
        }

        private static void Okay(Stream stream)
        {
            stream.Write(Encoding.ASCII.GetBytes("OKAY"), 0, 4);
        }

        private static void Fail(Stream stream, string message)
        {
            stream.Write(Encoding.ASCII.GetBytes("FAIL"), 0, 4);
            WriteString(stream, message);
        }

        internal static byte[] Read(Stream stream, int count)
        {
            byte[] data = new byte[count];
            for (int done = 0, read; done < count; done += read)
            {
                read = stream.Read(data, done, count - done);
                if (read == 0) throw new IOException("connection closed");
            }
            return data;
        }
    }
}
