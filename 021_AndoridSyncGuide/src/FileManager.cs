using System;
using System.Collections.Generic;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 文件管理类
    /// </summary>
    public partial class FileManager : IFileManager, IDisposable
    {
        #region "静态方法"

        /// <summary>
        /// One shared instance per process, whichever device first calls Create.
        /// </summary>
        private static FileManager manager = null;

        private static object syncObj = new object();

        /// <summary>
        /// 获取文件管理对象
        /// </summary>
        /// <param name="device">Android设备</param>
        /// <returns>文件管理对象</returns>
        public static FileManager Create(AndroidDevice device)
        {
            // Double-checked locking: the unlocked test skips the lock once the instance exists,
            // and the second test stops two threads from both building one.
            if (manager == null)
            {
                lock (syncObj)
                {
                    if (manager == null)
                    {
                        manager = new FileManager(device);
                    }
                }
            }
            // Later calls return the first instance even when they pass another device.
            return manager;
        }
        #endregion

        #region "构造函数"


        private AndroidDevice device = null;

        /// <summary>
        /// File info cache keyed by string.
        /// </summary>
        private Dictionary<string, AndroidFileInfo> cache = null;

        private FileInfoAnalyzer analyzer = null;

        /// <summary>
        /// Null until color support has been checked.
        /// </summary>
        private bool? supportColor = null;
        
        private FileManager(AndroidDevice device)
        {
            this.device = device;
            cache = new Dictionary<string, AndroidFileInfo>();
            analyzer = new FileInfoAnalyzer();
            // Color support is checked once, when the single instance is built.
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

        #region IDisposable 成员

        /// <summary>
        /// 释放对象
        /// </summary>
        public void Dispose()
        {
            // Only the cache is cleared; the static instance stays, so Create still returns this
            // object.
            cache.Clear();
        }

        #endregion
    }

    /// <summary>
    /// ADB文件传输
    /// </summary>
    internal class Transfer
    {
        /// <summary>
        /// All transfers on this object go to the device with this serial number.
        /// </summary>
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
        /// Each sync request and reply id is four ASCII bytes.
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

            IFileInfoAnalyzer analyzer = new FileInfoAnalyzer1();
            analyzers.Add(analyzer);

            analyzer = new FileInfoAnalyzer2();
            analyzers.Add(analyzer);

            analyzer = new FileInfoAnalyzer3();
            analyzers.Add(analyzer);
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
        /// Same four-byte request id as the transfer class uses.
        /// </summary>
        private byte[] ID_STAT = { (byte)'S', (byte)'T', (byte)'A', (byte)'T' };


        /// <summary>
        /// -1 means the stat request has not filled the field.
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
            // Opens its own sync connection and always closes it, even though only one stat is
            // sent on it.
            System.Net.Sockets.Socket socket = Transfer.CreateSyncSocket(serialNumber);
            this.Stat(socket, remoteFile);
            socket.Shutdown(System.Net.Sockets.SocketShutdown.Both);
            socket.Close();
        }

        /// <summary>
        /// 初始化文件状态对象
        /// </summary>
        internal FileStat(System.Net.Sockets.Socket socket, string remoteFile)
        {
            // The caller owns this socket; it is left open for further requests.
            this.Stat(socket, remoteFile);
        }
        #endregion
    }
}
