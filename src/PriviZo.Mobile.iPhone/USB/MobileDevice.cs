/*
 * Declares the native entry points the library calls: device, session, service, file and
 * application functions in iTunesMobileDevice.dll, plus a few Winsock functions from ws2_32.dll.
 * Handles travel as nint, paths as UTF-8 byte arrays, and most calls return an int status while
 * writing handles through ref parameters. Device imports use Cdecl and Winsock imports use
 * StdCall; a mismatched convention would unbalance the stack in 32-bit processes.
 */
using System;
using System.Text;
using System.Net.Sockets;
using System.Runtime.InteropServices;

namespace PriviZo.Mobile.iPhone.USB
{
    internal partial class MobileDevice
    {
        #region iTunesMobileDevice.dll中的常用函数

        /// <summary>
        /// Each AMDevice import takes the native device handle as a plain nint; the marshaller does
        /// not track its lifetime, so the handle must stay valid on the native side across every
        /// call that uses it.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceRetain(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceRelease(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceConnect(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceIsPaired(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceValidatePairing(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDevicePair(nint hDevice);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceUnpair(nint hDevice);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceDisconnect(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceStopSession(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceStartSession(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceGetConnectionID(nint device);

        /// <summary>
        /// Returns a native pointer rather than a .NET string, so callers have to convert it
        /// themselves.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern nint AMDeviceCopyDeviceIdentifier(nint device);

        /// <summary>
        /// The service name is passed as a native pointer, not a .NET string, and the service
        /// handle comes back through handle, so callers pass a variable and read it after checking
        /// the int result.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceStartService(nint device, nint cfstr_service_name, ref nint handle, nint unknown);

        /// <summary>
        /// Key and value are native object pointers for both reading and writing, so callers must
        /// build and convert them outside the marshaller.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern nint AMDeviceCopyValue(nint device, nint unknown, nint cfstring);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceSetValue(nint device, nint unknown, nint cfkey, nint cfValue);

        /// <summary>
        /// A delegate passed as callback becomes a native function pointer; the caller must keep
        /// the delegate referenced while native code can still invoke it, or the garbage collector
        /// may reclaim it.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceTransferApplication(nint sockAFC, nint cfStrPath, nint cfDictUnknow, PackDataTransferEventHandler callback, nint unknow);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceInstallApplication(nint sockInstallProxy, nint cfStrPath, nint opts, PackInstallApplicationEventHandler callback, nint unknow);

        /// <summary>
        /// Unlike its neighbors, this import takes the callback as a raw nint, so no delegate is
        /// marshalled and none has to be kept alive.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceUninstallApplication(nint sock, nint cfAppName, nint opts, nint callback, nint ukn);

        /// <summary>
        /// The three unused arguments cross as uint and the subscription pointer is written through
        /// the ref argument; if native code calls back after this returns, the delegate must still
        /// be referenced then.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceNotificationSubscribe(DeviceNotificationCallback callback, uint unused1, uint unused2, uint unused3, ref nint am_device_notification_ptr);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceLookupApplications(nint device, nint optsDict, ref nint outApps);

        #endregion

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMRestoreModeDeviceCreate(uint unknown0, int connection_id, uint unknown1);

        #region AFC(Apple File Coonection APlle文件连接协议)文件操作相关API

        /// <summary>
        /// A byte[] marked LPArray is pinned and passed as a pointer to its first byte for the
        /// call; paths are UTF-8 bytes such as StringToUTF8Bytes produces, and the opened handle is
        /// written to hAFDirHandle.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCDirectoryOpen(nint conn, [MarshalAs(UnmanagedType.LPArray)]byte[] utf8_path, ref nint hAFDirHandle);

        /// <summary>
        /// Takes a directory handle of the kind AFCDirectoryOpen writes and writes an entry pointer
        /// into dirent through ref.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCDirectoryRead(nint conn, nint hAFDirHandle, ref nint dirent);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCDirectoryClose(nint conn, nint dir);

        /// <summary>
        /// All four callbacks share one delegate type, and each passed delegate must stay
        /// referenced while native code may call it.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMRestoreRegisterForDeviceNotifications(DeviceRestoreNotificationCallback dfu_connect,
                                                                            DeviceRestoreNotificationCallback recovery_connect,
                                                                            DeviceRestoreNotificationCallback dfu_disconnect,
                                                                            DeviceRestoreNotificationCallback recovery_disconnect,
                                                                            uint unknown0, nint user_info);

        /// <summary>
        /// The connection written to conn is the kind of value the other AFC imports take as their
        /// conn argument; the timeout crosses as uint.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCConnectionOpen(nint handle, uint io_timeout, ref nint conn);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCConnectionClose(nint conn);

        /// <summary>
        /// Both buffer and length come back through ref, so the result is a native pointer plus a
        /// length rather than a managed array.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCGetFileInfo(nint conn, [MarshalAs(UnmanagedType.LPArray)]byte[] utf8_path, ref nint buffer, ref uint length);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCFileInfoOpen(nint conn, [MarshalAs(UnmanagedType.LPArray)]byte[] utf8_path, ref nint info);

        /// <summary>
        /// Key and value come back as native pointers through ref; dict is the kind of handle
        /// AFCFileInfoOpen writes, and AFCKeyValueClose takes it back.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCKeyValueRead(nint dict, ref nint key, ref nint value);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCKeyValueClose(nint dict);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCRemovePath(nint conn, [MarshalAs(UnmanagedType.LPArray)]byte[] utf8_path);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCRenamePath(nint conn, [MarshalAs(UnmanagedType.LPArray)]byte[] old_utf8_path, [MarshalAs(UnmanagedType.LPArray)]byte[] new_utf8_path);

        /// <summary>
        /// File handles in this family are Int64 rather than nint, which is why iDeviceFileStream
        /// stores mHandle as Int64 even in 32-bit processes.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCFileRefOpen(nint conn, [MarshalAs(UnmanagedType.LPArray)]byte[] utf8_path, Int64 mode, ref Int64 handle);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCFileRefClose(nint conn, Int64 handle);

        /// <summary>
        /// len is passed by reference so the native call can change it; buffer must be at least as
        /// long as the length passed in.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCFileRefRead(nint conn, Int64 handle, byte[] buffer, ref uint len);

        /// <summary>
        /// Here len is passed by value and must not exceed buffer.Length, since the native side
        /// sees only a pointer and this count.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCFileRefWrite(nint conn, Int64 handle, byte[] buffer, uint len);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCFlushData(nint conn, Int64 handle);

        /// <summary>
        /// Offsets are uint, so positions above 4,294,967,295 and negative offsets cannot be
        /// expressed; the same 32-bit limit applies to Tell and SetFileSize.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCFileRefSeek(nint conn, Int64 handle, uint pos, uint origin);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCFileRefTell(nint conn, Int64 handle, ref uint position);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCFileRefSetFileSize(nint conn, Int64 handle, uint size);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AFCDirectoryCreate(nint conn, [MarshalAs(UnmanagedType.LPArray)]byte[] path);

        #endregion AFC

        #region
        //Winsock API
        [DllImport("ws2_32.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int closesocket(nint sock);

        /// <summary>
        /// Standard Winsock receive: it returns the number of bytes read, 0 when the peer has
        /// closed the connection, or -1 (SOCKET_ERROR) on failure, and count must not exceed
        /// buffer.Length.
        /// </summary>
        [DllImport("ws2_32.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int recv(nint socketHandle, byte[] buffer, int count, SocketFlags socketFlags);

        /// <summary>
        /// The buffer is a raw pointer here, not a byte[], so the caller must supply memory that
        /// stays fixed and valid for the whole call.
        /// </summary>
        [DllImport("ws2_32.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern int send(nint socketHandle, nint buffer, int count, SocketFlags socketFlags);

        /// <summary>
        /// Converts a 32-bit value to big-endian network order; on a little-endian x86 host
        /// htonl(1) returns 0x01000000, and ntohl reverses it.
        /// </summary>
        [DllImport("ws2_32.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern uint htonl(int hostlong);

        [DllImport("ws2_32.dll", CallingConvention = CallingConvention.StdCall)]
        internal static extern uint ntohl(uint netlong);

        #endregion

        #region DFU Recovery Mode API
        /// <summary>
        /// The first six recovery-mode queries return nint even for identifiers, so callers decide
        /// whether a result is a pointer or a number.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern nint AMRecoveryModeDeviceCopyIMEI(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern nint AMRecoveryModeDeviceCopySerialNumber(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern nint AMRecoveryModeDeviceGetLocationID(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern nint AMRecoveryModeDeviceGetProductID(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern nint AMRecoveryModeDeviceGetProductType(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern nint AMRecoveryModeGetSoftwareBuildVersion(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMRecoveryModeDeviceGetTypeID(nint device);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMRecoveryModeDeviceSetAutoBoot(nint dev, byte flag);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMRecoveryModeDeviceReboot(nint dev);
        #endregion

        #region 应用管理


        /// <summary>
        /// These imports share one callback delegate type, and each passed delegate must outlive
        /// any native call back into it; identifiers and package paths are passed as nint.
        /// </summary>
        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceArchiveApplication(nint sockInstallProxy, nint cfIdentifier, nint opts, PackInstallApplicationEventHandler callback, nint unknow);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceRemoveApplicationArchive(nint sockInstallProxy, nint cfIdentifier, nint opts, PackInstallApplicationEventHandler callback, nint unknow);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceRestoreApplication(nint sockInstallProxy, nint cfIdentifier, nint opts, PackInstallApplicationEventHandler callback, nint unknow);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceUpgradeApplication(nint sockInstallProxy, nint cfPackagePath, nint opts, PackInstallApplicationEventHandler callback, nint unknow);

        [DllImport("iTunesMobileDevice.dll", CallingConvention = CallingConvention.Cdecl)]
        internal static extern int AMDeviceTransferPath(nint devicePtr, nint cfPackagePath, nint opts, PackInstallApplicationEventHandler callback, nint unknow);

        #endregion 应用管理

        public static byte[] StringToUTF8Bytes(string s)
        {
            // UTF-8 can use several bytes per character: "é" becomes 0xC3 0xA9, and a null string
            // makes GetBytes throw ArgumentNullException.
            return System.Text.Encoding.UTF8.GetBytes(s);
        }
    }
}
