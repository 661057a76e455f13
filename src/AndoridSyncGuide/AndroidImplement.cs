/*
 * Wraps one Android phone reached through adb. Attach starts the adb server, takes the online
 * device with the given serial, starts the phone-side service, creates the file and channel
 * managers, marks the object ready and raises its events. Detach tears these down again and clears
 * the device. Dispose does the same once and then stops the adb server. The ready flag gates
 * FileManager and ChannelManager, which return null before a successful Attach and again after
 * Detach.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Globalization;

namespace AndoridSyncGuide
{
    public partial class AndroidImplement : AndroidInterface, IDeviceInfo, IDisposable
    {
        private static Object syncObj = new Object();

        private Dictionary<string, string> properties;
        private IApplication application;
        private AndroidDevice device;
        private DeamonManager deamonManager;
        private FileManager fileManager;
        private ChannelManager channelManager;
        private AndroidDeamonProcess mDeamonProcess;
        private string mIMEI;
        private string mIMSI;

        /// <summary>
        /// Stays empty when the IApplication constructor is used, because only the parameterless
        /// constructor fills it.
        /// </summary>
        private string m_tempFolder = string.Empty;

        private bool mIsDisposed = false;
        /// <summary>
        /// Becomes true only at the end of a successful Attach and false again at the start of
        /// Detach.
        /// </summary>
        private bool mIsReady = false;
        private ErrorCode mLastErrorCode = ErrorCode.Success;

        /// <summary>
        /// Calls Initalize, which the parameterless constructor does not call.
        /// </summary>
        public AndroidImplement(IApplication application)
        {
            this.application = application;
            this.properties = new Dictionary<string, string>();
            Initalize();
        }

        /// <summary>
        /// Creates a temporary folder under the user's temp path; CreateDirectory does nothing if
        /// the folder already exists.
        /// </summary>
        public AndroidImplement()
        {
            m_tempFolder = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "91 PC Suite", "Android");
            Directory.CreateDirectory(m_tempFolder);
            this.properties = new Dictionary<string, string>();
        }

        public event EventHandler DeviceReady;
        public event EventHandler Connect;
        public event EventHandler Disposing;
        public event EventHandler DeamonLoaded;

        public bool IsDisposed
        {
            get { return mIsDisposed; }
        }

        /// <summary>
        /// Returns the same flag as IsReady.
        /// </summary>
        public bool IsConnect
        {
            get { return mIsReady; }
        }

        public bool IsReady
        {
            get { return mIsReady; }
        }

        public AndroidDeamonProcess DeamonProcess
        {
            get { return mDeamonProcess; }
        }

        public IApplication Application
        {
            get { return application; }
        }

        public AndroidDevice Device
        {
            get { return device; }
        }

        /// <summary>
        /// The file and channel managers are there once the phone is ready; the others are
        /// always null, so callers must check for null.
        /// </summary>
        public IFileManager FileManager
        {
            get
            {
                return mIsReady ? fileManager : null;
            }
        }

        public IAPKManager APKManager
        {
            get
            {
                return null;
            }
        }

        public IProcessManager ProcessManager
        {
            get
            {
                return null;
            }
        }

        public IChannelManager ChannelManager
        {
            get
            {
                return mIsReady ? channelManager : null;
            }
        }

        public IAndroidDriver AndroidDriver
        {
            get
            {
                return null;
            }
        }

        public ErrorCode LastErrorCode
        {
            get { return mLastErrorCode; }
        }

        public string Version
        {
            get
            {
                return "2.1.3";
            }
        }

        public Platform Platform
        {
            get
            {
                return Platform.Android;
            }
        }

        public bool Cracked
        {
            get
            {
                return false;
            }
        }


        /// <summary>
        /// These properties throw if no device is set, unlike IsConnected and CultureInfo, which
        /// check for null first.
        /// </summary>
        public string DeviceName
        {
            get
            {
                return device.DeviceName;
            }
        }

        public string DeviceType
        {
            get
            {
                return device.DevicePlatform;
            }
        }

        public String ConnectMode
        {
            get
            {
                return device.DeviceMode;
            }
        }

        public bool IsConnected
        {
            get
            {
                return device == null ? false : device.IsConnected;
            }
        }

        /// <summary>
        /// The serial number that adb knows the phone by.
        /// </summary>
        public String Serial
        {
            get
            {
                return device.Serial;
            }
        }

        public string CultureInfo
        {
            get
            {
                // Uses the current PC culture when no device is attached.
                return device == null ? System.Globalization.CultureInfo.CurrentCulture.ToString() : device.DeviceCulture;
            }
        }

        public string IMEI
        {
            get { return mIMEI; }

        }

        public string IMSI
        {
            get { return mIMSI; }
        }

        // 设备与守护程序在连接之后才有
        private void Initalize()
        {
            // The device and the service exist only after a connection, so nothing else is set up
            // here.
            mIsDisposed = false;
            mIsReady = false;
        }

        /// <summary>
        /// 连接手机: 启动 adb, 找到序列号为 serial 的手机, 启动手机服务; 成功后手机就绪
        /// </summary>
        internal bool Attach(string serial)
        {
            try
            {
                // Any exception from here on, including one thrown while starting the phone-side
                // service, is caught below and undoes the partial setup.
                ADB.StartServer();
                // Only a device in the online state (adb status "device") with exactly this serial
                // is taken. An offline or unknown one leaves device null, and the attach fails
                // without throwing.
                device = ADB.GetDevices().Find(d => d.IsConnected && d.Serial == serial);
                if (device == null) return false;
                deamonManager = DeamonManager.Create(device);
                deamonManager.Start();
                fileManager = AndoridSyncGuide.FileManager.Create(device);
                // ChannelManager.Create hands back its shared instance when the serial matches,
                // and a new one otherwise.
                channelManager = AndoridSyncGuide.ChannelManager.Create(device);
            }
            catch (Exception e)
            {
                Logger.Instance.Log(this, "Connect " + serial + ": " + e.Message);
                // Detach disposes whichever managers were already created, so a failure partway
                // through does not leave them open.
                Detach();
                return false;
            }
            // Set only after all three managers exist, so the gated properties never expose a
            // half-built connection.
            mIsReady = true;
            // The three events fire in order (Connect, DeviceReady, DeamonLoaded), and handlers
            // already see IsReady as true.
            if (Connect != null) Connect(this, EventArgs.Empty);
            if (DeviceReady != null) DeviceReady(this, EventArgs.Empty);
            if (DeamonLoaded != null) DeamonLoaded(this, EventArgs.Empty);
            return true;
        }

        /// <summary>
        /// 手机已拔出: 释放与它的连接
        /// </summary>
        internal void Detach()
        {
            // Cleared first, so FileManager and ChannelManager return null while teardown is under
            // way.
            mIsReady = false;
            // Each manager is checked for null because Detach also runs after a failed Attach or
            // when nothing is attached.
            if (deamonManager != null) deamonManager.Dispose();
            deamonManager = null;
            if (fileManager != null) fileManager.Dispose();
            // ChannelManager.Dispose clears its static instance, so the next Attach gets a fresh
            // manager.
            if (channelManager != null) channelManager.Dispose();
            fileManager = null;
            channelManager = null;
            // From here until the next Attach, Serial, DeviceName, DeviceType and ConnectMode
            // throw, and IsConnected returns false.
            device = null;
        }

        public void Dispose()
        {
            // A second call returns at once, so Disposing fires once and the server is stopped
            // once.
            if (mIsDisposed) return;
            mIsDisposed = true;
            // Raised before teardown, so handlers can still reach the device and the managers.
            if (Disposing != null) Disposing(this, EventArgs.Empty);
            Detach();
            // Stops the adb server only after the phone-side connection has been released.
            ADB.KillServer();
        }
    }
}
