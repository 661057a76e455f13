/*
 * Declares the constants, structures and P/Invoke entry points for listing device interfaces
 * through SetupAPI and for working with a device handle through kernel32. The SetupAPI calls fit
 * together in the usual sequence. SetupDiGetClassDevs yields a device information set.
 * SetupDiEnumDeviceInterfaces walks its members by index until it returns false.
 * SetupDiGetDeviceInterfaceDetail gives each member's path, and SetupDiDestroyDeviceInfoList frees
 * the set. CreateFile opens a path, DeviceIoControl sends control codes to the handle, and
 * CloseHandle releases it.
 */
using System;
using System.Runtime.InteropServices;

namespace AndoridSyncGuide
{
    /// <summary>
    /// AdbWinApi 封装了操作Windows API的函数
    /// </summary>
    internal class AdbWinApi
    {
        #region "常量"

        /// <summary>
        /// Flags for SetupDiGetClassDevs that select all classes, device interfaces and present
        /// devices only. They are combined with bitwise OR.
        /// </summary>
        private const int DIGCF_ALLCLASSES = 0x00000004;
        private const int DIGCF_DEVICEINTERFACE = 0x00000010;
        private const int DIGCF_PRESENT = 0x00000002;
        /// <summary>
        /// SetupDiGetClassDevs and CreateFile return this value on failure, so the returned IntPtr
        /// is compared against it.
        /// </summary>
        private const int INVALID_HANDLE_VALUE = -1;
        private const int MAX_DEV_LEN = 1000;

        private static string ANDROID_GUID = "{f72fe0d4-cbcb-407d-8814-9ed673d0dd6b}";

        private static int ADB_LOCAL_TRANSPORT_PORT = 5555;

        private static int ADB_LOCAL_TRANSPORT_MAX = 16;

        /// <summary>
        /// Prefix that adb puts in front of emulator serial numbers.
        /// </summary>
        private static string LOCAL_CLIENT_PREFIX = "emulator-";


        #endregion

        #region "枚举"

        /// <summary>
        /// Property codes for SetupDiGetDeviceRegistryProperty, named as in SetupAPI.
        /// </summary>
        private enum SPDRP_ : int
        {
            SPDRP_DEVICEDESC = 0x00000000,
            SPDRP_HARDWAREID = 0x00000001,
            SPDRP_SERVICE = 0x00000004,
            SPDRP_CLASS = 0x00000007,
            SPDRP_CLASSGUID = 0x00000008,
            SPDRP_DRIVER = 0x00000009,
            SPDRP_CONFIGFLAGS = 0x0000000A,
            SPDRP_MFG = 0x0000000B,
            SPDRP_FRIENDLYNAME = 0x0000000C,
            SPDRP_PHYSICAL_DEVICE_OBJECT_NAME = 0x0000000E,
            SPDRP_CAPABILITIES = 0x0000000F,
            SPDRP_REMOVAL_POLICY_HW_DEFAULT = 0x00000020,
            SPDRP_INSTALL_STATE = 0x00000022,
            SPDRP_ENUMERATOR_NAME = 0x00000016
        }

        #endregion

        #region "结构"
        /// <summary>
        /// cbSize must hold the struct's marshaled size before the first
        /// SetupDiEnumDeviceInterfaces call, or the call fails.
        /// </summary>
        public struct SP_DEVICE_INTERFACE_DATA
        {
            public Int32 cbSize;
            public System.Guid interfaceClassGuid;
            public Int32 flags;
            public IntPtr reserved;
        }

        /// <summary>
        /// The device path goes into a fixed ANSI buffer of 256 characters, so a longer path does
        /// not fit.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Ansi)]
        private struct SP_DEVICE_INTERFACE_DETAIL_DATA
        {
            public UInt32 cbSize;
            [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 256)]
            public string DevicePath;
        }

        #endregion




        #region "方法"


        [DllImport("setupapi.dll", CharSet = CharSet.Ansi, SetLastError = true)]
        private static extern IntPtr SetupDiGetClassDevs([In] ref Guid gClass,
             [MarshalAs(UnmanagedType.LPStr)] String szEnumerator, IntPtr hParent, UInt32 nFlags);

        /// <summary>
        /// Without SetLastError, Marshal.GetLastWin32Error does not report this call's failure.
        /// DeviceInfoData is an int, so the only value that can be passed is 0, which applies no
        /// device filter.
        /// </summary>
        [DllImport("setupapi.dll")]

        static extern bool SetupDiEnumDeviceInterfaces(IntPtr DeviceInfoSet,
            Int32 DeviceInfoData, ref Guid InterfaceClassGuid, Int32 MemberIndex, ref SP_DEVICE_INTERFACE_DATA
            DeviceInterfaceData);

        /// <summary>
        /// Frees a set that SetupDiGetClassDevs returned; each set must be freed once.
        /// </summary>
        [DllImport("setupapi.dll", SetLastError = true)]
        private static extern Boolean SetupDiDestroyDeviceInfoList(IntPtr lpInfoSet);

        /// <summary>
        /// 创建文件连接
        /// </summary>
        /// <param name="lpfileName"></param>
        /// <param name="dwDesiredAccess"></param>
        /// <param name="dwShareMode"></param>
        /// <param name="lpSecurityAttributes"></param>
        /// <param name="dwCreationDisposition"></param>
        /// <param name="dwFlagsAndAttributes"></param>
        /// <param name="hTemplateFile"></param>
        /// <returns></returns>
        [DllImport("kernel32.dll", SetLastError = true)]
        private static extern IntPtr CreateFile(String lpFileName,
            UInt32 dwDesiredAccess, UInt32 dwShareMode,
            UInt32 lpSecurityAttributes, UInt32 dwCreationDisposition,
            UInt32 dwFlagsAndAttributes, UInt32 hTemplateFile);

        /// <summary>
        /// Returns nonzero on success; lpbytesReturned receives the number of bytes written to the
        /// output buffer.
        /// </summary>
        [DllImport("kernel32.dll")]
        private static extern Int32 DeviceIoControl(IntPtr hDevice, UInt32 dwIoControlCode,
            IntPtr lpInBuffer, Int32 nInBufferSize, IntPtr lpOutBuffer, Int32 nOutBufferSize,
            ref UInt32 lpbytesReturned, IntPtr lpOverlapped);

        /// <summary>
        /// Public, so code outside this class can close handles from CreateFile with it.
        /// </summary>
        [DllImport("kernel32.dll")]
        public static extern Int32 CloseHandle(IntPtr hObject);

        /// <summary>
        /// Fills the detail struct with the device path, and requiredSize reports how large a
        /// buffer SetupAPI needs.
        /// </summary>
        [DllImport("setupapi.dll", CharSet = CharSet.Ansi, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.Bool)]
        private static extern bool SetupDiGetDeviceInterfaceDetail(
        IntPtr deviceInfoSet,
        ref SP_DEVICE_INTERFACE_DATA deviceInterfaceData,
        ref SP_DEVICE_INTERFACE_DETAIL_DATA deviceInterfaceDetailData,
        int deviceInterfaceDetailDataSize,
        [In, Out] ref int requiredSize,
        IntPtr deviceInfoData);

        #endregion

    }
}
