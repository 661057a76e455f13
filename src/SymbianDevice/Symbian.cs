/*
 * Wraps the ConnAPI native device and file-system calls into one shared phone connection and a
 * file-based command channel to an agent program on the phone. Construction initializes the device
 * manager and registers callbacks. A device-added callback leads to ConnectPhone, which opens the
 * file system of the first Series 60 phone listed, and a removal callback clears the connection.
 * SendCommand writes a request file on the PC, copies it into the agent's folder, polls for the
 * agent's response file, copies it back and checks its header. Query wraps SendCommand for integer
 * parameters, and m_deviceList also serves as the lock for connection state.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Threading;
using SymbianDevice.SMS;
using SymbianDevice.Utils;

namespace SymbianDevice
{
    public partial class Symbian
    {
        public enum ServerState
        {
            Runing = 0,
            NeedInstall,
            NeedUpdate,
            NeedStart
        }

        #region DLL常量
        const uint CONA_API_VERSION = 32;
        const uint DMAPI_VERSION_32 = 32;
        const uint FSAPI_VERSION_32 = 32;
        const uint CFAPI_VERSION_10 = 10;

        const uint API_REGISTER = 0x10;
        const uint API_UNREGISTER = 0x20;
        const uint API_MEDIA_ALL = 0x00000001;
        #endregion

        #region 类型常量
        const string StrMRDevice = "Nokia E50,Nokia E60,Nokia E61,Nokia E51,Nokia N71,Nokia N73,Nokia N90,Nokia N80,Nokia N93";
        const string StrFP1Device = "Nokia N81,Nokia N95,Nokia N82,Nokia 5300,Nokia 5700,Nokia 5500,Nokia 6110,Nokia 6120";
        const int AGNET_VERSION = 110;
        #endregion

        #region 常量
        /// <summary>
        /// Same value as PCCSERRORS.ECONA_CANCELLED. WaitForResponse reports it when the user
        /// cancels.
        /// </summary>
        const uint ECONA_CANCELLED = 0x80100020; //cancel
        #endregion

        #region 内部变量
        /// <summary>
        /// lockObj guards only the first creation of instance in Instance.
        /// </summary>
        static object lockObj = new object();
        static Symbian instance;

        #region delegate
        /// <summary>
        /// The callback delegates live in fields so the garbage collector keeps them while native
        /// code holds the function pointers InitDevice makes from them. As locals they could be
        /// collected, and ConnAPI would then call into freed thunks.
        /// </summary>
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
        /// m_hDMHandle is the device-manager handle. m_hFSHandle is the connected phone's
        /// file-system handle and is zero while none is open. m_hListener is the unmanaged block
        /// holding the notification table given to ConnAPI.
        /// </summary>
        private IntPtr m_hDMHandle = IntPtr.Zero;
        private IntPtr m_hFSHandle = IntPtr.Zero;
        private IntPtr m_hListener = IntPtr.Zero;
        /// <summary>
        /// Serial number of the connected phone. OnDeviceDisconnected compares removals against it.
        /// </summary>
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
        /// Any exception from InitDevice is swallowed, so a failed setup shows only as IsInitalized
        /// staying false.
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
        /// <summary>
        /// Double-checked creation. The outer test skips the lock once the instance exists, and the
        /// inner test stops two threads that both saw null from each building one.
        /// </summary>
        public static Symbian Instance
        {
            get
            {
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

        public bool GetContactOtherDetail(uint oID, uint pimpr, ref byte[] lpResult, ref int response)
        {
            return false;
        }

        public bool SetContactOtherDetail(uint oID,uint pimpr,string value, ref int response)
        {
            return false;
        }

        #endregion

        #region 处理DLL回调
        /// <summary>
        /// A phone plugged in while none is connected is connected to, if it is an S60 one.
        /// </summary>
        private void OnDeviceChanged(string pstrSN)
        {
            // Holding m_deviceList makes the connected check and the connect one step against
            // other callbacks. ConnectPhone takes the same lock again, which Monitor allows on the
            // same thread.
            lock (m_deviceList)
            {
                if (!m_IsConnected)
                {
                    ConnectPhone();
                }
            }
        }
        #endregion

        #region 设备管理
        /// <summary>
        /// Opens ConnAPI's device manager and registers for its notifications of phones coming
        /// and going.
        /// </summary>
        private void InitDevice()
        {
            // Each call runs only if the one before returned 0, because || short-circuits. On any
            // failure the method returns with m_IsInitalized false and no callbacks registered.
            if (SymbianWrapper.DMAPI_Initialize(DMAPI_VERSION_32, IntPtr.Zero) != 0 ||
                SymbianWrapper.FSAPI_Initialize(FSAPI_VERSION_32, IntPtr.Zero) != 0 ||
                SymbianWrapper.CONAOpenDM(ref m_hDMHandle) != 0)
            {
                return;
            }
            dleOnDeviceListUpdated = new OnDeviceListUpdated(DeviceListUpdatedHandler);
            // The added callback ignores dwStatus and only tries to connect.
            dleOnDeviceAdded = new OnDeviceAdded(delegate(string pstrSN, uint dwStatus) { OnDeviceChanged(pstrSN); });
            dleOnDeviceRemoved = new OnDeviceRemoved(DeviceRemovedHandler);
            dleOnDeviceUpdated = new OnDeviceUpdated(DeviceUpdatedHandler);
            IDMAPIDeviceNotify notify = new IDMAPIDeviceNotify();
            notify.pfnOnDeviceListUpdated = Marshal.GetFunctionPointerForDelegate(dleOnDeviceListUpdated);
            notify.pfnOnDeviceAdded = Marshal.GetFunctionPointerForDelegate(dleOnDeviceAdded);
            notify.pfnOnDeviceRemoved = Marshal.GetFunctionPointerForDelegate(dleOnDeviceRemoved);
            notify.pfnOnDeviceUpdated = Marshal.GetFunctionPointerForDelegate(dleOnDeviceUpdated);
            // The notification table is copied into unmanaged memory that ConnAPI can keep using,
            // and m_hListener holds that block.
            m_hListener = Marshal.AllocHGlobal(Marshal.SizeOf(notify));
            Marshal.StructureToPtr(notify, m_hListener, false);
            // The object counts as initialized only if the registration call itself returns 0.
            m_IsInitalized = SymbianWrapper.CONARegisterDMNotifyIF(m_hDMHandle, API_REGISTER, m_hListener) == 0;
        }

        /// <summary>
        /// Reads the phones ConnAPI lists now into m_deviceList.
        /// </summary>
        private void RefreshDevices()
        {
            m_deviceList.Clear();
            // The count goes through unmanaged memory because the native call writes it there.
            // Starting it at 0 means a failed count call leaves 0.
            IntPtr pCount = Marshal.AllocHGlobal(4);
            Marshal.WriteInt32(pCount, 0);
            int size = Marshal.SizeOf(typeof(CONAPI_DEVICE));
            SymbianWrapper.CONAGetDeviceCount(m_hDMHandle, pCount);
            // At least one slot is allocated, so a count of 0 still gives a one-structure buffer.
            // CONAGetDevices may update pCount, which is read again on success.
            IntPtr pDevices = Marshal.AllocHGlobal(size * Math.Max(1, Marshal.ReadInt32(pCount)));
            if (SymbianWrapper.CONAGetDevices(m_hDMHandle, pCount, pDevices) == PCCSERRORS.CONA_OK)
            {
                uint count = (uint)Marshal.ReadInt32(pCount);
                for (int i = 0; i < count; i++)
                {
                    // Structure i is read at base + i*size. Only the first connection entry of
                    // each device, at pItems, is read.
                    CONAPI_DEVICE device = (CONAPI_DEVICE)Marshal.PtrToStructure(new IntPtr(pDevices.ToInt64() + i * size), typeof(CONAPI_DEVICE));
                    SymbianDeviceInfo info = new SymbianDeviceInfo();
                    info.SerialNumber = device.pstrSerialNumber;
                    info.FriendlyName = device.pstrFriendlyName;
                    info.Mode = device.pstrModel;
                    info.Manufacturer = device.pstrManufacturer;
                    info.NumberOfItems = device.dwNumberOfItems;
                    if (device.dwNumberOfItems > 0)
                    {
                        CONAPI_CONNECTION_INFO connection = (CONAPI_CONNECTION_INFO)Marshal.PtrToStructure(device.pItems, typeof(CONAPI_CONNECTION_INFO));
                        info.DeviceID = connection.dwDeviceID;
                        info.Media = connection.dwMedia;
                        info.DeviceName = connection.pstrDeviceName;
                        info.Address = connection.pstrAddress;
                        info.State = connection.dwState;
                    }
                    m_deviceList.Add(info);
                }
                // The structures go back to ConnAPI only after every entry has been read into
                // m_deviceList. The outer buffer is this method's own and is freed below whether
                // or not the call succeeded.
                SymbianWrapper.CONAFreeDeviceStructure(count, pDevices);
            }
            Marshal.FreeHGlobal(pDevices);
            Marshal.FreeHGlobal(pCount);
        }

        /// <summary>
        /// Whether the phone is a Series 60 (2nd or 3rd edition) one, the kind the agent runs on.
        /// </summary>
        private bool IsSeries60(string pstrSN)
        {
            IntPtr pInfo = IntPtr.Zero;
            // Any failure to get the info counts as not Series 60, so ConnectFirstPhone passes
            // over such a phone.
            if (SymbianWrapper.CONAGetDeviceInfo(m_hDMHandle, pstrSN, (uint)CONAGetDeviceInfo_ENUM.CONAPI_DEVICE_GENERAL_INFO, ref pInfo) != PCCSERRORS.CONA_OK)
            {
                return false;
            }
            CONAPI_DEVICE_GEN_INFO info = (CONAPI_DEVICE_GEN_INFO)Marshal.PtrToStructure(pInfo, typeof(CONAPI_DEVICE_GEN_INFO));
            // The structure is read into info before the native block is freed, and only info is
            // used afterwards.
            SymbianWrapper.CONAFreeDeviceInfoStructure((uint)CONAGetDeviceInfo_ENUM.CONAPI_DEVICE_GENERAL_INFO, pInfo);
            return info.dwType == (uint)Device_types.CONAPI_SERIES60_2ED_DEVICE || info.dwType == (uint)Device_types.CONAPI_SERIES60_3ED_DEVICE;
        }

        /// <summary>
        /// Opens the file system of the first S60 phone ConnAPI lists, and the agent's folder on
        /// it; raises Connect with the outcome.
        /// </summary>
        public bool ConnectPhone()
        {
            // Connect receives the outcome, true or false, on every call.
            lock (m_deviceList)
            {
                ConnectFirstPhone();
            }
            if (Connect != null)
            {
                Connect(m_IsConnected);
            }
            return m_IsConnected;
        }

        private void ConnectFirstPhone()
        {
            // Any earlier file-system session is closed first, so the state reads disconnected
            // until the new open succeeds.
            if (m_hFSHandle != IntPtr.Zero)
            {
                SymbianWrapper.CONACloseFS(m_hFSHandle);
                m_hFSHandle = IntPtr.Zero;
            }
            m_IsConnected = false;
            if (m_IsInitalized)
            {
                RefreshDevices();
                // Only the first phone in list order that passes IsSeries60 is used, and each
                // check queries ConnAPI for that device.
                SymbianDeviceInfo phone = m_deviceList.Find(d => IsSeries60(d.SerialNumber));
                IntPtr pMedia = Marshal.AllocHGlobal(4);
                IntPtr pDeviceID = Marshal.AllocHGlobal(4);
                // pMedia asks CONAOpenFS for any media. pDeviceID receives a value that is not
                // read here.
                Marshal.WriteInt32(pMedia, (int)API_MEDIA_ALL);
                if (phone != null && SymbianWrapper.CONAOpenFS(phone.SerialNumber, pMedia, ref m_hFSHandle, pDeviceID) == PCCSERRORS.CONA_OK)
                {
                    m_SN = phone.SerialNumber;
                    m_IsConnected = true;
                    // Creates the agent folder on the phone: PhoneName(AgentFolder) is its last
                    // part and PhoneFolder(AgentFolder) its parent. The result is ignored, so an
                    // existing folder does not stop the connect.
                    SymbianWrapper.CONACreateFolder(m_hFSHandle, PhoneName(AgentFolder), PhoneFolder(AgentFolder));
                }
                Marshal.FreeHGlobal(pMedia);
                Marshal.FreeHGlobal(pDeviceID);
            }
        }
        #endregion

        #region 与手机代理的命令交换
        /// <summary>
        /// The agent's folder on the phone, \\c:\Data\NDSuite.
        /// </summary>
        private static readonly string AgentFolder = PhoneFolder(CommonPath.STR_REQUEST_PATH);

        /// <summary>
        /// How long, in tenths of a second, the agent may take to answer.
        /// </summary>
        private const int ResponseWait = 600;

        /// <summary>
        /// Incremented before each command, so the first session id is 1. As a ushort it wraps to 0
        /// after 65535.
        /// </summary>
        private ushort m_sessionID = 0;

        /// <summary>
        /// Returns everything before the last backslash, so a\b\c gives a\b. A path with no
        /// backslash makes LastIndexOf return -1 and Substring throw.
        /// </summary>
        private static string PhoneFolder(string phonePath)
        {
            return phonePath.Substring(0, phonePath.LastIndexOf('\\'));
        }

        /// <summary>
        /// Returns everything after the last backslash, so a\b\c gives c. With no backslash it
        /// returns the whole string.
        /// </summary>
        private static string PhoneName(string phonePath)
        {
            return phonePath.Substring(phonePath.LastIndexOf('\\') + 1);
        }

        /// <summary>
        /// One exchange with the phone's agent: the command goes to the phone as Request.nd, and the
        /// agent's Response.nd comes back into result, whose callback is then called. False when the
        /// phone is gone, the user cancelled (CheckIsCancel), or the agent did not answer the
        /// command or failed it (result.Response is not 0). stubs/README.md gives the layout.
        /// </summary>
        public bool SendCommand(NDCOMMAND command, byte[] parameter, CommandResult result)
        {
            if (!m_IsConnected)
            {
                return false;
            }
            // A new id for each command lets the header check below reject a leftover response
            // from an earlier exchange.
            ushort sessionID = ++m_sessionID;
            result.SessionID = sessionID;
            Win32ByteWriter request = new Win32ByteWriter();
            // Request layout: command type uint, command uint, session ushort, parameter length
            // int, then the parameter bytes. A null parameter goes out as length 0 with no bytes.
            request.Write((uint)NDCOMMANDTYPE.RCommandType_Command);
            request.Write((uint)command);
            request.Write(sessionID);
            request.Write(parameter == null ? 0 : parameter.Length);
            request.WriteBytes(parameter ?? new byte[0]);
            // The request is staged as a local file because CONACopyFile copies a named file from
            // one folder to another.
            File.WriteAllBytes(CommonPath.STR_LOCAL_REQUEST_PATH, request.ToArray());

            string responseName = PhoneName(CommonPath.STR_RESPONSE_PATH);
            // A short-circuit chain: copy the request to the phone, overwriting, then poll for the
            // response, then copy the response back, overwriting. A failure at any step returns
            // false and skips the rest.
            if (SymbianWrapper.CONACopyFile(m_hFSHandle, (uint)(CONACopyFile_ENUM.CONA_DIRECT_PC_TO_PHONE | CONACopyFile_ENUM.CONA_OVERWRITE),
                    PhoneName(CommonPath.STR_REQUEST_PATH), CommonPath.STR_LOCAL_REQUEST_FOLDER, AgentFolder) != PCCSERRORS.CONA_OK ||
                !WaitForResponse(responseName, result) ||
                SymbianWrapper.CONACopyFile(m_hFSHandle, (uint)(CONACopyFile_ENUM.CONA_DIRECT_PHONE_TO_PC | CONACopyFile_ENUM.CONA_OVERWRITE),
                    responseName, AgentFolder, CommonPath.STR_LOCAL_REQUEST_FOLDER) != PCCSERRORS.CONA_OK)
            {
                return false;
            }
            // The phone's copy is deleted so the next poll does not find this answer. The delete's
            // result is ignored.
            SymbianWrapper.CONADeleteFile(m_hFSHandle, responseName, AgentFolder);

            byte[] data = File.ReadAllBytes(Path.Combine(CommonPath.STR_LOCAL_REQUEST_FOLDER, responseName));
            Win32ByteReader response = new Win32ByteReader(ref data);
            // The header must mirror the request: the response type, the same command and the same
            // session id. Otherwise the method returns false without reading Response.
            if (response.ReadUInt32() != (uint)NDCOMMANDTYPE.RCommandType_Response || response.ReadUInt32() != (uint)command ||
                response.ReadUInt16() != sessionID)
            {
                return false;
            }
            // A nonzero code stays in result.Response for the caller even though false is
            // returned.
            result.Response = response.ReadInt32();
            if (result.Response != 0)
            {
                return false;
            }
            // The payload is an int length followed by that many bytes, handed to result.Complete.
            // A length past the end of the data throws from ReadBytes.
            result.Complete(response.ReadBytes(response.ReadInt32()));
            return true;
        }

        /// <summary>
        /// Sends a command whose parameters are numbers; the agent's result to read, or null when
        /// it did not answer.
        /// </summary>
        public Win32ByteReader Query(NDCOMMAND command, params int[] parameters)
        {
            // Parameters are written one after another in call order, with nothing between them.
            Win32ByteWriter writer = new Win32ByteWriter();
            foreach (int parameter in parameters)
            {
                writer.Write(parameter);
            }
            CommandResult result = new CommandResult(null, 0);
            if (!SendCommand(command, writer.ToArray(), result))
            {
                return null;
            }
            // Result is what SendCommand handed to Complete, and the new reader starts at its
            // beginning.
            byte[] data = result.Result;
            return new Win32ByteReader(ref data);
        }

        private bool WaitForResponse(string name, CommandResult result)
        {
            // One buffer serves every poll and is freed in finally, however the loop ends.
            IntPtr pFileInfo = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(CONAPI_FILE_INFO)));
            try
            {
                // Up to 600 polls 100 ms apart, which is about 60 seconds plus the time the calls
                // themselves take.
                for (int i = 0; i < ResponseWait; i++)
                {
                    // Cancel is checked before each poll. It marks result with the cancelled code,
                    // while a timeout leaves Response unchanged, so a caller can tell the two
                    // apart.
                    if (CheckIsCancel != null && CheckIsCancel())
                    {
                        result.Response = unchecked((int)ECONA_CANCELLED);
                        return false;
                    }
                    // Finding the response file counts as the answer arriving, and its info is
                    // handed back at once.
                    if (SymbianWrapper.CONAGetFileInfo(m_hFSHandle, name, pFileInfo, AgentFolder) == PCCSERRORS.CONA_OK)
                    {
                        SymbianWrapper.CONAFreeFileInfoStructure(pFileInfo);
                        return true;
                    }
                    Thread.Sleep(100);
                }
                return false;
            }
            finally
            {
                Marshal.FreeHGlobal(pFileInfo);
            }
        }
        #endregion

        #region 设备断开
        /// <summary>
        /// The removed phone leaves the list. Only when it is the connected phone is the state
        /// cleared and Disconnect raised, after the lock is released.
        /// </summary>
        private void OnDeviceDisconnected(string pstrSN)
        {
            bool lost;
            lock (m_deviceList)
            {
                m_deviceList.RemoveAll(d => d.SerialNumber == pstrSN);
                lost = m_IsConnected && pstrSN == m_SN;
                if (lost)
                {
                    m_IsConnected = false;
                    m_SN = string.Empty;
                }
            }
            if (lost && Disconnect != null)
            {
                Disconnect(this, EventArgs.Empty);
            }
        }
        #endregion

        #region 自定义事件Handle
        private void DeviceListUpdatedHandler()
        {
           
        }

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
