/*
 * Defines the abstract device model that concrete connection types implement. Connection control,
 * identity and state flags are abstract, while the base constructor attaches an iPhoneCommonPath
 * to the instance and the daemon check is routed through IsDaemonInstalled. It also declares two
 * native cipher imports and internal delete events.
 */
using System;
using System.Text;
using System.Security.Cryptography;
using System.Runtime.InteropServices;

namespace PriviZo.Mobile.iPhone
{
    public abstract partial class iDevice : IEquatable<iDevice>
    {
        private bool m_daemonInstalled = false;
        private iPhoneCommonPath m_commonPath;

        private string DaemonCypher;
        private byte[] DaemonCypherBytes;
        /// <summary>
        /// szPlain is marshalled as an ANSI string, and both byte arrays are passed as pointers to
        /// their first elements, so pCryptBuf must already be large enough for the native output.
        /// </summary>
        [DllImport("ndCrEnDll.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.Cdecl)]
        private static extern void Encrypt([MarshalAs(UnmanagedType.LPStr)] string szPlain, [MarshalAs(UnmanagedType.LPArray)]byte[] key, [MarshalAs(UnmanagedType.LPArray)]byte[] pCryptBuf);

        /// <summary>
        /// outPtr is filled in place, and the marshaller gives native code only as much room as the
        /// StringBuilder's capacity, so callers must set that capacity first.
        /// </summary>
        [DllImport("ndCrEnDll.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.Cdecl)]
        private static extern void Decrypt([MarshalAs(UnmanagedType.LPArray)]byte[] key, [MarshalAs(UnmanagedType.LPArray)]byte[] pCryptBuf, StringBuilder outPtr);

        private bool TurnCypher = true;

        public abstract bool ConnectToPhone();
        public abstract void DisconnectFromPhone();

        public abstract ConnectMode ConnectMode { get; }

        public abstract bool IsConnected { get; }

        public abstract bool IsJailbreaked { get; }

        public abstract bool IsActivated { get; }

        
        public abstract string UUID { get; }
        public abstract string DeviceType { get; }
        public abstract string DeviceName { get; }
        public abstract string SerialNumber { get; }
        public abstract int VersionNumber { get; }
        public abstract string Version { get; }

        public iDevice()
        {
            // This runs before any derived constructor body, so if iPhoneCommonPath reads abstract
            // members here, derived fields are still at their defaults.
            this.m_commonPath = new iPhoneCommonPath(this);
        }

        internal event EventHandler<iPhoneDirectoryOrFileDeletingEventArgs> iPhoneDirectoryOrFileDeleting;

        internal event EventHandler<iPhoneDirectoryOrFileDeletedEventArgs> iPhoneDirectoryOrFileDeleted;

        public virtual bool CheckDaemonInstralled
        {
            get
            {
                // Resolves through PhoneDaemonIsStillRunning to the subclass's IsDaemonInstalled;
                // because the property is virtual, a subclass may replace the check entirely.
                return PhoneDaemonIsStillRunning();
            }
        }

        public abstract bool IsDaemonInstalled { get; }

        // An installed daemon is started by the phone itself, so it runs whenever it is installed.
        private bool PhoneDaemonIsStillRunning()
        {
            return IsDaemonInstalled;
        }

        public string DaemonVersion { get; }

        public string CultureInfo { get; }

        public string CurrentLangLproj { get; }

        public string DeviceTypeText { get; }

        public string DeviceModelName { get; }

        public iPhoneCommonPath CommonPath
        {
            get { return m_commonPath; }
        }

        public abstract bool Equals(iDevice obj);

        public abstract override string ToString();
    }

}
