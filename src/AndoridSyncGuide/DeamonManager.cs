/*
 * Keeps one manager per device for the helper service on the phone, and the ndServer that starts
 * the service and holds the client connection. Create returns the shared instance and builds a new
 * one when there is none or the serial differs. Start must run before Client is read. It forwards
 * the port through ADB, registers it with ClientPool, then has ndServer broadcast the start
 * command and create the client. Dispose clears the shared instance and, through ndServer.Release,
 * disposes the client and broadcasts the stop command.
 */
using System;

namespace AndoridSyncGuide
{
    public class DeamonManager:IDisposable
    {
        #region "常量"
        public const string DEAMON_NAME = "com.nd.assistance";
        /// <summary>
        /// NeedUpdate compares against this as a plain string. Any other value counts as needing an
        /// update, null included, whether it is older or newer.
        /// </summary>
        public const string REQUIRE_VERSION = "1.3.26";
        #endregion

        #region "静态方法"
        /// <summary>
        /// 设置通讯端口
        /// </summary>
        public static int Port
        {
            // Static and write-only. Only Start calls made after a change use the new port.
            set { port = value; }
        }

        /// <summary>
        /// Double-checked lock so that one instance is built for the device that asks, and kept
        /// while the same device asks again.
        /// </summary>
        public static DeamonManager Create(AndroidDevice device)
        {
            // The unlocked test lets the common case return without taking the lock. The test is
            // repeated under the lock so that two threads asking at once build only one instance.
            // A different serial replaces the shared instance; no instance is kept per device.
            if (manager == null || manager.device.Serial != device.Serial)
            {
                lock (syncObj)
                {
                    if (manager == null || manager.device.Serial != device.Serial)
                    {
                        manager = new DeamonManager(device);
                    }
                }
            }
            return manager;
        }
        #endregion

        #region "字段"
        /// <summary>
        /// Shared across the process; Dispose sets it back to null.
        /// </summary>
        private static DeamonManager manager = null;

        private static object syncObj = new object();
        private AndroidDevice device = null;

        private ndServer server = null;

        private static int port = 28129;

        //应用服务中维护的二进制文件的版本号
        private string mDeamonVersion;

        //安装状态
        private bool mInstalled = false;

        //是否已经释放资源
        private bool mIsDisposed = false;
        #endregion

        #region "构造函数"
        private DeamonManager(AndroidDevice device)
        {
            this.device = device;
        }
        #endregion

        #region "属性"

        /// <summary>
        /// 获取应用是否已经安装
        /// </summary>
        public bool Installed
        { get { return mInstalled; } }
            

        /// <summary>
        /// 获取或设置应用版本
        /// </summary>
        public string DeamonVersion
        {
            get { return mDeamonVersion; }
            // Set only from inside the assembly; until then it is null, which NeedUpdate treats as
            // needing an update.
            internal set { mDeamonVersion = value; }
        }

        /// <summary>
        /// 检查是否要进行升级
        /// </summary>
        public bool NeedUpdate
        { get { return this.mDeamonVersion != DeamonManager.REQUIRE_VERSION; } }

        /// <summary>
        /// 获取释放状态
        /// </summary>
        public bool IsDisposed
        { get { return mIsDisposed; } }

        /// <summary>
        /// 与手机服务的连接
        /// </summary>
        internal ndClient Client
        {
            // Throws NullReferenceException before Start has run and after Dispose, because server
            // is null then.
            get { return server.Client; }
        }

        /// <summary>
        /// 转发通讯端口, 启动手机服务并连接
        /// </summary>
        internal void Start()
        {
            // Port forwarding and the ClientPool registration both come before ndServer.Create,
            // which creates the client.
            ADB.Forward(device.Serial, port);
            ClientPool.ForwardPort(port);
            server = ndServer.Create(device);
        }

        public void Dispose()
        {
            // Clearing the shared instance makes the next Create build a fresh manager.
            mIsDisposed = true;
            manager = null;
            if (server != null)
            {
                // Disposing the server releases it, which disposes its client and sends the stop
                // broadcast.
                server.Dispose();
                server = null;
            }
        }
            
        #endregion


    }


    /// <summary>
    /// 服务对象
    /// </summary>
    public partial class ndServer : IDisposable
    {
        #region "委托"

        /// <summary>
        /// 增加服务消息事件
        /// </summary>
        public event ServerMessageDelegate ServerMessage;

        #endregion
        #region "静态方法"

        /// <summary>
        /// The server built last; Create overwrites it and StopDeamon clears it.
        /// </summary>
        private static ndServer server = null;
        #endregion

        #region "指令常量"

        /// <summary>
        /// Shell broadcast sent when the server starts, before the client is created.
        /// </summary>
        protected const string StartCommand = "am broadcast -a android.intent.action.START_SOCKET_SERVER";

        /// <summary>
        /// Shell broadcast sent while releasing, after the client has been disposed.
        /// </summary>
        protected const string StopCommand = "am broadcast -a android.intent.action.RELEASE_SERVER_SERVICE";
        #endregion

        #region "字段"

        private ServerMessageDelegate dm = null;

        protected ndClient client = null;

        /// <summary>
        /// 设备管理
        /// </summary>
        protected AndroidDevice device = null;
        #endregion

        #region "构造函数"
        /// <summary>
        /// 构造对象
        /// </summary>
        /// <param name="device">设备对象</param>
        private ndServer(AndroidDevice device)
        {
            this.device = device;
        }
        #endregion

        #region "方法"
        /// <summary>
        /// 启动手机服务并连接
        /// </summary>
        internal static ndServer Create(AndroidDevice device)
        {
            // Each call builds a new server and starts it at once. The returned object already has
            // its client, and an exception from starting reaches the caller.
            server = new ndServer(device);
            server.StartDeamon();
            return server;
        }

        internal ndClient Client
        {
            get { return client; }
        }

        private void StartDeamon()
        {
            // The broadcast's shell output is passed to ServerMessage handlers before the client
            // is created.
            string message = ADB.Shell(device.Serial, StartCommand);
            if (ServerMessage != null) ServerMessage(message);
            client = ndClient.Create();
        }

        /// <summary>
        /// Virtual, so a subclass can add its own release steps; Dispose goes through it.
        /// </summary>
        internal virtual void Release()
        {
            this.StopDeamon();
        }

        // 释放与守护程序的连接
        private void StopDeamon()
        {
            // Only an open client leaves something to stop, so a second Release just clears the
            // static field.
            if (client != null)
            {
                client.Dispose();
                client = null;
                // Errors from the stop command are swallowed, because the phone may have been
                // unplugged and the client is already gone.
                try
                {
                    ADB.Shell(device.Serial, StopCommand);
                }
                catch (Exception)
                {
                    // 手机已拔出
                }
            }
            server = null;
        }
        #endregion

        #region IDispose成员
        /// <summary>
        /// 释放资源
        /// </summary>
        public void Dispose()
        {
            this.Release();
        }
        #endregion
    }
}
