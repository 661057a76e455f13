/*
 * Handles files on one Android device over the ADB sync protocol. Create shares one FileManager
 * per device serial and builds a new one when the serial changes. The constructor asks the phone
 * whether ls accepts --color. Pull goes through a Transfer, which opens a sync: socket, sends RECV
 * with the path and writes each DATA block to the local file until DONE. FileStat sends STAT on a
 * sync socket and keeps the mode, size and modification time from the reply. FileInfoAnalyzer
 * holds three IFileInfoAnalyzer instances in a fixed order.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Text;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 文件管理类
    /// </summary>
    public partial class FileManager : IFileManager, IDisposable
    {
        #region "静态方法"

        /// <summary>
        /// One shared instance per process, for the device that last called Create.
        /// </summary>
        private static FileManager manager = null;

        /// <summary>
        /// Guards creation of the shared instance.
        /// </summary>
        private static object syncObj = new object();

        /// <summary>
        /// 获取文件管理对象
        /// </summary>
        /// <param name="device">Android设备</param>
        /// <returns>文件管理对象</returns>
        public static FileManager Create(AndroidDevice device)
        {
            // Same double-checked pattern as DeamonManager.Create: an unlocked test, then a second
            // test under the lock, so concurrent callers build only one instance.
            if (manager == null || manager.device.Serial != device.Serial)
            {
                lock (syncObj)
                {
                    if (manager == null || manager.device.Serial != device.Serial)
                    {
                        manager = new FileManager(device);
                    }
                }
            }
            // Another device gets an instance of its own.
            return manager;
        }
        #endregion

        #region "构造函数"


        private AndroidDevice device = null;

        /// <summary>
        /// Emptied by Dispose.
        /// </summary>
        private Dictionary<string, AndroidFileInfo> cache = null;

        private FileInfoAnalyzer analyzer = null;

        /// <summary>
        /// Null until the constructor has run the check, then true or false.
        /// </summary>
        private bool? supportColor = null;
        
        private FileManager(AndroidDevice device)
        {
            this.device = device;
            cache = new Dictionary<string, AndroidFileInfo>();
            analyzer = new FileInfoAnalyzer();
            // Runs an adb shell command, so creating a FileManager needs the device to be
            // reachable and fails if the shell call throws.
            this.EnsureColorSupport();
        }


        #endregion

        #region "属性"

        private ErrorCode lastErrorCode = ErrorCode.Success;
        /// <summary>
        /// 获取上次错误的代码
        /// </summary>
        public ErrorCode LastErrorCode
        { get { return lastErrorCode; } }

        #endregion

        /// <summary>
        /// 从手机下载文件
        /// </summary>
        public void Pull(string remote, string local)
        {
            // Each call uses a new Transfer.
            Transfer transfer = new Transfer(device.Serial);
            try
            {
                transfer.Pull(remote, local);
            }
            finally
            {
                // Copied in finally, so LastErrorCode is updated even when Pull throws, for
                // example TransferFailed after a FAIL reply.
                lastErrorCode = transfer.LastError;
            }
        }

        // 手机的 ls 是否认得 --color 选项
        private void EnsureColorSupport()
        {
            // Support is assumed unless the output contains "Unknown option"; a listing or any
            // other error text counts as supported.
            supportColor = !ADB.Shell(device.Serial, "ls --color=never /").Contains("Unknown option");
        }

        #region IDisposable 成员

        /// <summary>
        /// 释放对象
        /// </summary>
        public void Dispose()
        {
            // The cache is cleared and the instance let go, so the next phone gets its own.
            cache.Clear();
            manager = null;
        }

        #endregion
    }

    /// <summary>
    /// ADB文件传输
    /// </summary>
    internal class Transfer
    {
        internal Transfer(string serialNumber)
        {
            this.serialNumber = serialNumber;
        }

        #region "事件"

        /// <summary>
        /// 文件传输事件
        /// </summary>
        public event EventHandler<AndroidTransferEventArgs> Transfering;



        #endregion

        #region "字段"
        //文件同步路径
        private byte[] mBuffer;

        //设备ID
        private string serialNumber;

        //消息常量
        private byte[] ID_SEND = { (byte)'S', (byte)'E', (byte)'N', (byte)'D' };
        /// <summary>
        /// Four-byte request and reply ids of the ADB sync protocol.
        /// </summary>
        private byte[] ID_RECV = { (byte)'R', (byte)'E', (byte)'C', (byte)'V' };
        private byte[] ID_STAT = { (byte)'S', (byte)'T', (byte)'A', (byte)'T' };
        private byte[] ID_DATA = { (byte)'D', (byte)'A', (byte)'T', (byte)'A' };
        private byte[] ID_DONE = { (byte)'D', (byte)'O', (byte)'N', (byte)'E' };
        private byte[] ID_OKAY = { (byte)'O', (byte)'K', (byte)'A', (byte)'Y' };
        private byte[] ID_FAIL = { (byte)'F', (byte)'A', (byte)'I', (byte)'L' };

        /// <summary>
        /// 错误信息
        /// </summary>
        private string errorMessage;

        /// <summary>
        /// 错误代码
        /// </summary>
        static ErrorCode lastError = ErrorCode.Success;
        #endregion

        #region "属性"

        /// <summary>
        /// 获取错误信息
        /// </summary>
        internal string ErrorMessage { get { return errorMessage; } }
            
        /// <summary>
        /// 获取上次错误代码
        /// </summary>
        internal ErrorCode LastError { get { return lastError; } }
        #endregion

        /// <summary>
        /// 打开到手机的同步连接 (sync:)
        /// </summary>
        internal static Socket CreateSyncSocket(string serial)
        {
            // The request is ADB's four-hex-digit length, 0005 for the five characters of "sync:",
            // followed by the command. CheckOkay must see OKAY before any sync request is sent.
            Socket socket = ADB.Transport(serial);
            socket.Send(Encoding.ASCII.GetBytes("0005sync:"));
            ADB.CheckOkay(socket);
            return socket;
        }

        /// <summary>Sends one sync request: its id, the length of the path, the path.</summary>
        internal static void SendRequest(Socket socket, byte[] id, string path)
        {
            // The length is the UTF-8 byte count, not the character count, so a path with one
            // two-byte character is one byte longer than its character count. BitConverter writes
            // it in the machine's byte order.
            byte[] name = Encoding.UTF8.GetBytes(path);
            socket.Send(id);
            socket.Send(BitConverter.GetBytes(name.Length));
            socket.Send(name);
        }

        /// <summary>
        /// 下载文件: RECV, 然后 DATA 块直到 DONE, 或 FAIL 和原因
        /// </summary>
        internal void Pull(string remote, string local)
        {
            lastError = ErrorCode.Success;
            // The local file is created or truncated before RECV is sent, so it exists even when
            // the phone answers FAIL.
            using (Socket socket = CreateSyncSocket(serialNumber))
            using (FileStream file = File.Create(local))
            {
                SendRequest(socket, ID_RECV, remote);
                while (true)
                {
                    // Every reply chunk starts with a 4-byte id and a 4-byte length.
                    string id = Encoding.ASCII.GetString(ADB.Read(socket, 4));
                    int length = BitConverter.ToInt32(ADB.Read(socket, 4), 0);
                    // DONE ends the loop; its length field has already been read and is not used.
                    if (id == "DONE") break;
                    mBuffer = ADB.Read(socket, length);
                    // Anything other than DATA, FAIL for example, carries its reason as text; the
                    // error is recorded and then thrown.
                    if (id != "DATA")
                    {
                        lastError = ErrorCode.TransferFailed;
                        errorMessage = Encoding.UTF8.GetString(mBuffer);
                        throw new IOException(remote + ": " + errorMessage);
                    }
                    // DATA blocks are appended in the order they arrive.
                    file.Write(mBuffer, 0, length);
                }
            }
        }
    }

    /// <summary>
    /// 文件详细信息分析器
    /// </summary>
    internal class FileInfoAnalyzer
    {
        #region "静态方法"

        private static object syncObj = new object();
        #endregion

        public FileInfoAnalyzer()
        {
            analyzers = new List<IFileInfoAnalyzer>();
            //分析器按照分析难度，从小到大进行排列

            analyzers.Add(new FileInfoAnalyzer1());

            analyzers.Add(new FileInfoAnalyzer2());

            analyzers.Add(new FileInfoAnalyzer3());
        }

        #region "字段"
        //分析器
        private IFileInfoAnalyzer lastMatched = null;

        private List<IFileInfoAnalyzer> analyzers = null;
        #endregion

    }

    /// <summary>
    /// 文件状态
    /// </summary>
    internal partial class FileStat
    {
        #region "字段"

        /// <summary>
        /// The request id that SendRequest writes for a stat.
        /// </summary>
        private byte[] ID_STAT = { (byte)'S', (byte)'T', (byte)'A', (byte)'T' };


        /// <summary>
        /// All three values stay -1 until Stat has read a reply.
        /// </summary>
        private int mReadMode = -1;

        private int mSize = -1;

        private int mModified = -1;
        #endregion

        #region "属性"

        /// <summary>
        /// 获取文件读取方式
        /// </summary>
        internal int ReadMode
        { get { return mReadMode; } }
            
        /// <summary>
        /// 获取文件大小
        /// </summary>
        internal int Size
        { get { return mSize; } }
            
        /// <summary>
        /// 获取文件修改日期
        /// </summary>
        internal int Modified
        { get { return mModified; } }
        #endregion

        #region "构造函数"

        /// <summary>
        /// 初始化文件状态对象
        /// </summary>
        internal FileStat(string serialNumber,string remoteFile)
        {
            // This constructor owns its socket. It opens one, shuts it down after a successful
            // STAT, and closes it in finally, also when Stat throws.
            System.Net.Sockets.Socket socket = Transfer.CreateSyncSocket(serialNumber);
            try
            {
                this.Stat(socket, remoteFile);
                socket.Shutdown(System.Net.Sockets.SocketShutdown.Both);
            }
            finally
            {
                socket.Close();
            }
        }

        /// <summary>
        /// 初始化文件状态对象
        /// </summary>
        internal FileStat(System.Net.Sockets.Socket socket, string remoteFile)
        {
            // Uses the caller's open sync socket and leaves it open, so several STATs can share
            // one connection.
            this.Stat(socket, remoteFile);
        }
        #endregion

        // STAT 应答: STAT, 然后 mode, size, mtime (不存在时都为0)
        private void Stat(System.Net.Sockets.Socket socket, string remoteFile)
        {
            Transfer.SendRequest(socket, ID_STAT, remoteFile);
            // The reply has a fixed length of 16 bytes: 4 id bytes, then three 4-byte integers.
            byte[] reply = ADB.Read(socket, 16);
            // Offsets 4, 8 and 12 skip the id; BitConverter reads each value in the machine's byte
            // order.
            mReadMode = BitConverter.ToInt32(reply, 4);
            mSize = BitConverter.ToInt32(reply, 8);
            mModified = BitConverter.ToInt32(reply, 12);
        }
    }
}
