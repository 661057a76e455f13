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
        private AndroidDeamonProcess mDeamonProcess;
        private string mIMEI;
        private string mIMSI;

        private string m_tempFolder = string.Empty;

        private bool mIsDisposed = false;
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
            m_tempFolder = System.IO.Path.GetTempPath() + "91 PC Suite\\Android\\";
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
        /// These managers always return null here, so callers must check for null.
        /// </summary>
        public IFileManager FileManager
        {
            get
            {
                return null;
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
                return null;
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
        /// Returns the device name, not the stored serial number.
        /// </summary>
        public String Serial
        {
            get
            {
                return device.DeviceName;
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
            mIsDisposed = false;
            mIsReady = false;
        }

        public void Dispose()
        {
            if (mIsDisposed) return;
            mIsDisposed = true;
            mIsReady = false;
            if (Disposing != null) Disposing(this, EventArgs.Empty);
            if (deamonManager != null) deamonManager.Dispose();
        }
    }
}
