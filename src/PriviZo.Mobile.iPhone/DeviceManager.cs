/*
 * Keeps the process-wide list of connected iPhones and which one is current. The list is fed by
 * connect and disconnect callbacks that are registered with IPhoneService when the single instance
 * is first created. Each callback updates the list and the current device under one lock, then
 * raises the serial-number events and a NotificationMessage event outside that lock. Wi-Fi
 * reconnects restore the current device by serial from the same list, and readers get copies
 * rather than the list itself.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using System.IO;
using System.Timers;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.Win32;
using System.ServiceProcess;



namespace PriviZo.Mobile.iPhone
{
    public class DeviceManager
    {
        #region Members
        
        /// <summary>
        /// Created lazily by Instance, and creating it subscribes to device notifications, so no
        /// callback runs before the first Instance access.
        /// </summary>
        private static DeviceManager _instance;
        private bool m_evnInited = false;
        private bool m_inited = false;
        /// <summary>
        /// Guarded by m_objDeviceListLock and kept in connection order, which decides the fallback
        /// current device on disconnect.
        /// </summary>
        private List<iDevice> m_deviceList = new List<iDevice>();
        private iTunesVersionType m_itunesType = iTunesVersionType.Unknow;
        /// <summary>
        /// Null when no device is current; it is written under the list lock by the callbacks, and
        /// directly through CurrentDevice and SetDisconnectIsNotAllowBack.
        /// </summary>
        private iDevice m_currentDevice;
        private object m_objDeviceListLock = new object();
        private object m_objInitLock = new object();
        private Thread m_threadRegCallback;

        internal event EventHandler<NotificationMessage> DeviceConnectionChangedEvent;

        public delegate void DeviceConnectedNotify(string device);
        public event DeviceConnectedNotify DeviceConnectedNotifyEvent;

        public delegate void DeviceDisconnectedNotify(string device);
        public event DeviceDisconnectedNotify DeviceDisconnectedNotifyEvent;

        #endregion

        #region DFUID
        private void OnDfuDeviceConnected(System.IntPtr device)
        {
        }

        private void OnDfuDeviceDisconnected(System.IntPtr device)
        {
        }
        #endregion
        #region Properties

        public static DeviceManager Instance
        {
            get
            {
                if (_instance == null)
                {
                    _instance = new DeviceManager();
                }
                return _instance;
            }
        }

        public static string PCSuitePath
        {
            get { return Application.StartupPath; }
        }
        public static string PCSuiteTempPath
        {
            get { return Path.Combine(Application.StartupPath, "Temp"); }
        }

        public iTunesVersionType ITunesType
        {
            get { return m_itunesType; }
        }

        public iDevice CurrentDevice
        {
            get { return m_currentDevice; }
            set { m_currentDevice = value; }
        }

        public iDevice[] Devices
        {
            // Returns a copy taken under the lock, so callers can enumerate it while devices come
            // and go; later changes do not show up in it.
            get { lock (m_objDeviceListLock) { return m_deviceList.ToArray(); } }
        }

        public ConnectMode CurrentConnMode
        {
            get { return m_currentDevice == null ? ConnectMode.UnKnown : m_currentDevice.ConnectMode; }
        }
        #endregion

        #region Registration

        private DeviceManager()
        {
            // Runs once, because the constructor is only reached from Instance; the two handlers
            // then run on whichever thread the service raises them.
            IPhoneService.API.Notifications.Subscribe(OnDeviceConnected, OnDeviceDisconnected);
        }

        /// <summary>
        /// A phone plugged in becomes the current device; when another was current, the device changed.
        /// </summary>
        private void OnDeviceConnected(iDevice device)
        {
            ConnectNotificationMessage msg;
            lock (m_objDeviceListLock)
            {
                m_deviceList.Add(device);
                // Example: A arrives with nothing current, giving Connected; B then arrives,
                // giving DeviceChanged, and B becomes current while A stays listed.
                msg = m_currentDevice == null ? ConnectNotificationMessage.Connected : ConnectNotificationMessage.DeviceChanged;
                m_currentDevice = device;
            }
            // Events are raised after the lock is released, so a slow handler does not hold up
            // other threads that need the list.
            if (DeviceConnectedNotifyEvent != null)
            {
                DeviceConnectedNotifyEvent(device.SerialNumber);
            }
            if (DeviceConnectionChangedEvent != null)
            {
                DeviceConnectionChangedEvent(this, new NotificationMessage(device.ConnectMode, msg));
            }
        }

        /// <summary>
        /// A phone pulled out leaves the list; the last one still plugged in becomes current.
        /// </summary>
        private void OnDeviceDisconnected(iDevice device)
        {
            lock (m_objDeviceListLock)
            {
                m_deviceList.Remove(device);
                if (device.Equals(m_currentDevice))
                {
                    // Example: with list [A, B] and B current, B leaving makes A current; if A
                    // leaves instead, B stays current; an emptied list leaves current null.
                    m_currentDevice = m_deviceList.Count > 0 ? m_deviceList[m_deviceList.Count - 1] : null;
                }
            }
            if (DeviceDisconnectedNotifyEvent != null)
            {
                DeviceDisconnectedNotifyEvent(device.SerialNumber);
            }
            if (DeviceConnectionChangedEvent != null)
            {
                DeviceConnectionChangedEvent(this, new NotificationMessage(device.ConnectMode, ConnectNotificationMessage.Disconnected));
            }
        }

        /// <summary>
        /// A Wi-Fi phone that connects again is taken from the list by its serial.
        /// </summary>
        internal void ConnecteWithCache(string serial)
        {
            lock (m_objDeviceListLock)
            {
                // Find returns the first device with that serial; with no match the current device
                // is left as it was.
                iDevice device = m_deviceList.Find(d => d.SerialNumber == serial);
                if (device != null)
                {
                    m_currentDevice = device;
                }
            }
        }

        /// <summary>
        /// After a Wi-Fi disconnect the phone is no longer the current device.
        /// </summary>
        internal void SetDisconnectIsNotAllowBack()
        {
            // Only the current pointer is cleared; the device stays in the list so that
            // ConnecteWithCache can restore it by serial.
            m_currentDevice = null;
        }
        #endregion

        #region APIS

        [DllImport("Kernel32.dll", EntryPoint = "GetLastError", CharSet = CharSet.Ansi)]
        private static extern uint GetLastError();

        /// <summary>
        /// Win32 convention: a call with a zero buffer size fails and writes the required byte
        /// count to pcbBytesNeeded, so a buffer of that size can be allocated for a second call.
        /// </summary>
        [DllImport("Advapi32.dll", EntryPoint = "QueryServiceConfigW", CharSet = CharSet.Unicode)]
        private static extern Int32 QueryServiceConfigW(SafeHandle hService, IntPtr lpServiceConfig, Int32 cbBufSize, ref Int32 pcbBytesNeeded);

        [DllImport("Advapi32.dll", EntryPoint = "ChangeServiceConfigW", CharSet = CharSet.Unicode)]
        private static extern Int32 ChangeServiceConfigW(SafeHandle hService, UInt32 dwServiceType, UInt32 dwStartType, UInt32 dwErrorControl, IntPtr lpBinaryPathName, IntPtr lpLoadOrderGroup, IntPtr lpdwTagId, IntPtr lpDependencies, IntPtr lpServiceStartName, IntPtr lpPassword, IntPtr lpDisplayName);


        /// <summary>
        /// Laid out sequentially to match the native structure; its pointer fields refer to strings
        /// inside the buffer the query filled, so that buffer must stay allocated while they are
        /// read.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Size = 36)]
        class QUERY_SERVICE_CONFIG
        {
            // Fields
            public UInt32 dwServiceType;
            public UInt32 dwStartType;
            public UInt32 dwErrorControl;
            public IntPtr lpBinaryPathName;
            public IntPtr lpLoadOrderGroup;
            public UInt32 dwTagId;
            public IntPtr lpDependencies;
            public IntPtr lpServiceStartName;
            public IntPtr lpDisplayName;
        }
        #endregion
    }
}
