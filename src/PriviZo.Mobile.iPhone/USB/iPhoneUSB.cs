/*
 * Represents one USB-connected iPhone. It wraps a native MobileDevice handle, retained on
 * construction, and exposes the device's identity, hardware, firmware, baseband and state values
 * through read-only properties backed by private fields. Further fields hold AFC handles and
 * sockets, service clients, install polling settings and progress counters. Two static lock
 * objects are shared by every instance. Nested types carry a disk-usage snapshot and install
 * callback settings, and the connect mode is always USB.
 */
using System;
using System.Timers;
using PriviZo.Mobile.iPhone.Properties;

namespace PriviZo.Mobile.iPhone.USB
{
    public partial class iPhoneUSB : iDevice, IiDeviceInfo, IDisposable
    {
        #region Fileds

        /// <summary>
        /// String fields start as empty strings, so the identity getters return "" rather than null
        /// until the fields are filled.
        /// </summary>
        private string m_deviceName = "";
        private string m_deviceSerialNumber = "";
        private string m_deviceIdentifier = "";
        /// <summary>
        /// Numeric identifiers start at 0, which the ECID and baseband certificate getters return
        /// until they are set.
        /// </summary>
        private long m_deviceECID = 0;
        private long m_deviceCapablity = 0;

        private string m_deviceType = "";
        private string m_deviceClass = "";

        private string m_deviceFWVersion = "";
        private string m_deviceProductVersion = "";
        private string m_deviceBuildVersion = "";

        private string m_deviceIMEI = "";
        private string m_deviceIMSI = "";
        private string m_deviceICCID = "";
        private string m_devicePhoneNumber = "";

        private string m_deviceBTMac = "";
        private string m_deviceWiFiMac = "";

        private string m_deviceHWModel = "";//USB使用
        private string m_deviceModelNumber = "";
        private string m_deviceRegionInfo = "";

        private string m_deviceBBVersion = "";
        private string m_deviceBBSerialNumber = "";
        private long m_deviceBBGoldCerID = 0;

        private string m_deviceCPUArch = "";
        private string m_deviceColor = "";
        /// <summary>
        /// These flags read false until set, so a fresh object reports not activated, not
        /// jailbroken and not connected.
        /// </summary>
        private bool m_deviceActivated = false;
        private bool m_isJailBreaked = false;   //设备是否越狱
        private bool m_isConnected = false;     //设备是否处于连接状态
        private bool m_sessionStarted = false;    //对设备操作的Session是否已经开始
        /// <summary>
        /// Static, so a single lock is shared by every iPhoneUSB instance rather than one per
        /// device.
        /// </summary>
        static object m_objSessionLock = new object();
        /// <summary>
        /// AFC handles and sockets start as IntPtr.Zero; the afc2 pair and the plain pair are
        /// separate slots.
        /// </summary>
        private IntPtr m_afc2Handle = IntPtr.Zero;
        private IntPtr m_afc2Socket = IntPtr.Zero;
        private IntPtr m_afcHandle = IntPtr.Zero;
        private IntPtr m_afcSocket = IntPtr.Zero;
        private bool m_daemonInstalled = false;
        private IntPtr m_device;
        private System.Timers.Timer WaitInstrallingTime = null;
        private int WaitInstrallTime = 5 * 1000;              //每次查询安装情况间隔时间
        private int WaitInstrallMaxTime = 240;              //超时时间240秒 
        private StoryRuningProgressHandler m_AppCallBack = null;
        private StoryRuningProgressEventArgs m_installArgs = null;
        /// <summary>
        /// TransferNum and TransferNumEd start at 0; a ratio built from them, such as 3 of 12
        /// giving 25 percent, needs TransferNum to be nonzero.
        /// </summary>
        private int TransferNum = 0;                        //进度总量
        private int TransferNumEd = 0;                      //已安装进度

        private InstallationProxyClient installationProxyClient;
        /// <summary>
        /// Also static, shared by all instances alongside m_objSessionLock.
        /// </summary>
        private static object lockObject = new object();
        private AFCFileSystemBase mediaFileSystem;
        private AFCFileSystemBase rootFileSystem;
        private AFCApplicationFileSystem applicationFilesystem;
        private SpringBoardClient sbc;
        #endregion

        #region Constructor

        /// <summary>
        /// A non-zero handle is retained so the native device stays valid while this object holds
        /// it; IntPtr.Zero is stored without a retain.
        /// </summary>
        public iPhoneUSB(IntPtr device)
        {
            m_device = device;
            if (device != IntPtr.Zero)
            {
                MobileDevice.AMDeviceRetain(m_device);
            }

        }

        #endregion
        #region Properties
        public override bool CheckDaemonInstralled
        { get; }

        /// <summary>
        /// Fixed to USB whatever the connection state; DeviceManager.CurrentConnMode and its
        /// notification messages read this value.
        /// </summary>
        public override ConnectMode ConnectMode
        {
            get { return ConnectMode.USB; }
        }
        public override bool IsConnected
        {
            get { return m_isConnected; }
        }

        public override bool IsJailbreaked
        {
            get { return m_isJailBreaked; }
        }

        public override bool IsActivated
        {
            get { return m_deviceActivated; }
        }

        /// <summary>
        /// Returns m_deviceIdentifier, so UUID and the identifier field are one value.
        /// </summary>
        public override string UUID
        {
            get { return m_deviceIdentifier; }
        }


        public override string DeviceType
        {
            get { return m_deviceType; }
        }

        public override string DeviceName
        {
            get { return m_deviceName; }
        }

        public override int VersionNumber { get; }

        /// <summary>
        /// Returns the product version field, not FirmwareVersion or BuildVersion.
        /// </summary>
        public override string Version
        {
            get { return m_deviceProductVersion; }
        }

        /// <summary>
        /// DeviceManager passes this value in its connect and disconnect events and matches on it
        /// in ConnecteWithCache, so a device still holding the initial empty string is announced
        /// and looked up as "".
        /// </summary>
        public override string SerialNumber
        {
            get { return m_deviceSerialNumber; }
        }

        public string FirmwareVersion
        {
            get { return m_deviceFWVersion; }
        }

        public string BuildVersion
        {
            get { return m_deviceBuildVersion; }
        }

        public string HardwareModel
        {
            get { return m_deviceHWModel; }
        }

        public string ModelNumber
        {
            get { return m_deviceModelNumber; }
        }

        public string RegionInfo
        {
            get { return m_deviceRegionInfo; }
        }

        public string BluetoothMAC
        {
            get { return m_deviceBTMac; }
        }

        public string WifiMac
        {
            get { return m_deviceWiFiMac; }
        }
        public long ECID
        {
            get { return m_deviceECID; }
        }

        public string IMEI
        {
            get { return m_deviceIMEI; }
        }

        public string IMSI
        {
            get { return m_deviceIMSI; }
        }
        public string ICCID
        {
            get { return m_deviceICCID; }
        }
        public string PhoneNumber
        {
            get { return m_devicePhoneNumber; }
        }
        public string BasebandVersion
        {
            get { return m_deviceBBVersion; }
        }

        public string BasebandSerialNumber
        {
            get { return m_deviceBBSerialNumber; }
        }
        public long BasebandGoldCertId
        {
            get { return m_deviceBBGoldCerID; }
        }
        public string CPUArch
        {
            get { return m_deviceCPUArch; }
        }
        public string DeviceColor
        {
            get { return m_deviceColor; }
        }
        /// <summary>
        /// AFC服务句柄，主要用于查询信息
        /// </summary>
        public IntPtr AFCHandle
        {
            set { m_afc2Handle = value; }
        }


        /// <summary>
        /// AFC Service Socket,用于在USB挂载日再后仍能保持和设备的通信
        /// </summary>
        internal IntPtr AFCSocketPtr
        {
            get { return m_afcSocket; }
        }

        /// <summary>
        /// This is the handle passed to the constructor, which was retained there when it was
        /// non-zero.
        /// </summary>
        internal IntPtr DeviceHandle
        {
            get { return m_device; }
        }

        /// <summary>
        /// USB加载Battary状态
        /// </summary>
        public string BetteryState { get; }

        public string DiskUsage { get; }  //设备已经被使用的空间里大小

        private long AudioUsage { get; }   //设备中Audio已使用的空间大小

        private long VideoUsage { get; }   //设备中Video已使用的空间大小

        private long CamaraUsage { get; }   //设备中Camara已使用的空间大小

        private long PhotoUsage { get; }    //iPhone_Photo目录下已使用的空间大小

        private long BookUsage { get; }     //iTunes_Control目录下已使用的空间大小

        #endregion
        #region Session Methods
        /// <summary>
        /// 获取已消耗存储空间字节数
        /// </summary>       
        private long DirectorySizeStatistic(string strPath)
        {
            return DirectorySizeStatistic(strPath, null);
        }

        public override InstallationProxyClient InstallationProxyClient
        {
            get;
        }

        public override IDeviceFileSystem MediaFileSystem
        {
            get;
        }

        public override IDeviceFileSystem RootFileSystem
        {
            get;
        }

        public override AFCApplicationFileSystem AppVendFolder
        {
            get;
        }

        public override SpringBoardClient SpringBoardClient
        {
            get;
        }

        /// <summary>
        /// 某一刻已消耗的存储空间
        /// </summary>
        public class CoreDiskUsage
        {
            public long TotalDiskCapacity;
            public long TotalSystemCapacity;
            /// <summary>
            /// 空闲系统空间
            /// </summary>
            public long TotalSystemAvailable;
            /// <summary>
            /// 用于存储Media的磁盘空间大小
            /// </summary>
            public long TotalDataCapacity;
            /// <summary>
            /// 用于存储Media的磁盘空闲大小
            /// </summary>
            public long TotalDataAvailable;
            /// <summary>
            /// 预留存储空间
            /// </summary>
            public long AmountDataReserved;
            /// <summary>
            /// 可再用存储空间
            /// </summary>
            public long AmountDataAvailable;
            /// <summary>
            /// 已用应用存储空间
            /// </summary>
            public long MobileApplicationUsage;
        }
        #endregion
        #region Device Backup Methods
        private bool IsPaired { get; }
        #endregion

        #region INstallApp
        /// <summary>
        /// Captures a progress callback with start, end and maximum values and a text at
        /// construction; the fields are private and no member of the class changes them afterwards.
        /// </summary>
        public class InatallCallBackClass
        {
            private StoryRuningProgressHandler callBack;
            private int StarValue = 0;
            private int EndValue = 0;
            private int m_maxValue = 0;
            private string m_strinfo = string.Empty;


            public InatallCallBackClass(StoryRuningProgressHandler m_callback, int mStarValue, int mEndValue, int maxValue, string strInfo)
            {
                this.callBack = m_callback;
                this.StarValue = mStarValue;

                this.EndValue = mEndValue;
                this.m_maxValue = maxValue;
                this.m_strinfo = strInfo;
            }
        }

        #endregion
        private int WaitInstrallTimed = 0;                  //累计等待安装时间
        private int lastTransferNumEd = 0;                  //上一次的进度

        /// <summary>
        /// Reads false until m_daemonInstalled is set.
        /// </summary>
        public override bool IsDaemonInstalled
        {
            get { return m_daemonInstalled; }
        }
        /// <summary>
        /// Null until an install callback object is assigned.
        /// </summary>
        private InatallCallBackClass InatallCallBack = null;
    }
}
