using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using SymbianDevice.SMS;

namespace SymbianDevice
{
    public partial class Symbian
    {
        /// <summary>
        /// Runing is pinned to 0, and the later members count up from it in declaration order.
        /// Reordering them changes their numeric values.
        /// </summary>
        public enum ServerState
        {
            Runing = 0,
            NeedInstall,
            NeedUpdate,
            NeedStart
        }

        #region DLL常量
        /// <summary>
        /// Version numbers handed to the connectivity DLLs when they are initialised.
        /// </summary>
        const uint CONA_API_VERSION = 32;
        const uint DMAPI_VERSION_32 = 32;
        const uint FSAPI_VERSION_32 = 32;
        const uint CFAPI_VERSION_10 = 10;

        /// <summary>
        /// Register and unregister flags for the DLL notification calls.
        /// </summary>
        const uint API_REGISTER = 0x10;
        const uint API_UNREGISTER = 0x20;
        const uint API_MEDIA_ALL = 0x00000001;
        #endregion

        #region 类型常量
        /// <summary>
        /// Model names are separated by commas with no space after them. Any match against this
        /// list must split on ',' alone.
        /// </summary>
        const string StrMRDevice = "Nokia E50,Nokia E60,Nokia E61,Nokia E51,Nokia N71,Nokia N73,Nokia N90,Nokia N80,Nokia N93";
        const string StrFP1Device = "Nokia N81,Nokia N95,Nokia N82,Nokia 5300,Nokia 5700,Nokia 5500,Nokia 6110,Nokia 6120";
        const int AGNET_VERSION = 110;
        #endregion

        #region 常量
        /// <summary>
        /// Must stay equal to PCCSERRORS.ECONA_CANCELLED, because both constants describe the same
        /// cancel code.
        /// </summary>
        const uint ECONA_CANCELLED = 0x80100020; //cancel
        #endregion

        #region 内部变量
        /// <summary>
        /// Guards creation of the single shared instance.
        /// </summary>
        static object lockObj = new object();
        static Symbian instance;

        #region delegate
        OnDeviceAdded dleOnDeviceAdded;
        OnDeviceListUpdated dleOnDeviceListUpdated;
        OnDeviceRemoved dleOnDeviceRemoved;
        OnDeviceUpdated dleOnDeviceUpdated;
        #endregion

        #region event
        public event VoidCallDelegate CloseForm;
        public event ServerCheckCallDelegate ServerCheck;
        public event OnConnected Connect;
        public event EventHandler<SyncProgressEventArgs> ReportProgress;
        public event EventHandler Disconnect;
        public event ConnectingHandle Connecting;
        public event BoolHandle CheckIsCancel;
        #endregion

        /// <summary>
        /// Native handles start as IntPtr.Zero. Zero marks a handle that has not been opened.
        /// </summary>
        private IntPtr m_hDMHandle = IntPtr.Zero;
        private IntPtr m_hFSHandle = IntPtr.Zero;
        private IntPtr m_hListener = IntPtr.Zero;
        private string m_SN = string.Empty;
        private List<SymbianDeviceInfo> m_deviceList = new List<SymbianDeviceInfo>();
        private bool m_IsInitalized = false;
        private bool m_IsConnected = false;
        private string m_strPath = string.Empty;
        private bool m_cancel = false;
        DataTransfering m_transfer = null;
        #endregion

        #region 构造函数
        /// <summary>
        /// Any exception from InitDevice is discarded, so construction never throws. Callers should
        /// check IsInitalized instead.
        /// </summary>
        public Symbian()
        {
            try
            {
                InitDevice();
            }
            catch (Exception)
            {
            }
        }
        #endregion

        #region 属性
        public bool IsConnected
        {
            get { return m_IsConnected; }
        }

        public bool IsInitalized
        {
            get { return this.m_IsInitalized; }
        }
        #endregion

        #region 接口

        #region 单例模式入口
        public static Symbian Instance
        {
            get
            {
                // Double-checked locking. The outer test skips the lock once the instance exists.
                // The inner test stops two threads that both passed the outer test from each
                // creating an instance.
                if (instance == null)
                {
                    lock (lockObj)
                    {
                        if (instance == null)
                            instance = new Symbian();
                    }
                }

                return instance;
            }
        }
        #endregion

        /// <summary>
        /// Always returns false and leaves lpResult and response unchanged.
        /// </summary>
        public bool GetContactOtherDetail(uint oID, uint pimpr, ref byte[] lpResult, ref int response)
        {
            return false;
        }

        /// <summary>
        /// Always returns false and leaves response unchanged.
        /// </summary>
        public bool SetContactOtherDetail(uint oID,uint pimpr,string value, ref int response)
        {
            return false;
        }

        #endregion

        #region 处理DLL回调
        private void OnDeviceChanged(string pstrSN)
        {
           
        }
        #endregion

        #region 设备管理
        /// <summary>
        /// Opens ConnAPI's device manager and registers for its notifications of phones coming
        /// and going.
        /// </summary>
        private void InitDevice()
        {
            if (SymbianWrapper.DMAPI_Initialize(DMAPI_VERSION_32, IntPtr.Zero) != 0 ||
                SymbianWrapper.FSAPI_Initialize(FSAPI_VERSION_32, IntPtr.Zero) != 0 ||
                SymbianWrapper.CONAOpenDM(ref m_hDMHandle) != 0)
            {
                return;
            }
            dleOnDeviceListUpdated = new OnDeviceListUpdated(DeviceListUpdatedHandler);
            dleOnDeviceAdded = new OnDeviceAdded(delegate(string pstrSN, uint dwStatus) { OnDeviceChanged(pstrSN); });
            dleOnDeviceRemoved = new OnDeviceRemoved(DeviceRemovedHandler);
            dleOnDeviceUpdated = new OnDeviceUpdated(DeviceUpdatedHandler);
            IDMAPIDeviceNotify notify = new IDMAPIDeviceNotify();
            notify.pfnOnDeviceListUpdated = Marshal.GetFunctionPointerForDelegate(dleOnDeviceListUpdated);
            notify.pfnOnDeviceAdded = Marshal.GetFunctionPointerForDelegate(dleOnDeviceAdded);
            notify.pfnOnDeviceRemoved = Marshal.GetFunctionPointerForDelegate(dleOnDeviceRemoved);
            notify.pfnOnDeviceUpdated = Marshal.GetFunctionPointerForDelegate(dleOnDeviceUpdated);
            m_hListener = Marshal.AllocHGlobal(Marshal.SizeOf(notify));
            Marshal.StructureToPtr(notify, m_hListener, false);
            m_IsInitalized = SymbianWrapper.CONARegisterDMNotifyIF(m_hDMHandle, API_REGISTER, m_hListener) == 0;
        }

        private void OnDeviceDisconnected(string pstrSN)
        {
            m_deviceList.RemoveAll(d => d.SerialNumber == pstrSN);
            if (m_IsConnected && pstrSN == m_SN)
            {
                m_IsConnected = false;
                m_SN = string.Empty;
                if (Disconnect != null)
                {
                    Disconnect(this, EventArgs.Empty);
                }
            }
        }
        #endregion

        #region 自定义事件Handle
        private void DeviceListUpdatedHandler()
        {
           
        }

        /// <summary>
        /// A removal callback is passed on with only its serial number. dwStatus is not used.
        /// </summary>
        private void DeviceRemovedHandler(string pstrSN, uint dwStatus)
        {
            OnDeviceDisconnected(pstrSN);
        }

        private void DeviceUpdatedHandler(string pstrSN, uint dwStatus)
        {
			
        }
        #endregion
    }
}
