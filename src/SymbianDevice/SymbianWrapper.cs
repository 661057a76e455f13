/*
 * Declares the native entry points of ConnAPI.dll: device-management calls that open a handle,
 * count and list devices and read their details, and file-system calls that open a per-device
 * handle and then install, list, copy, move, rename, delete and search files and folders. Every
 * declaration uses StdCall and returns a UInt32 status. Every declaration with a string parameter
 * uses CharSet.Unicode, so strings go across as UTF-16. Handles and results come back either
 * through ref IntPtr arguments or through plain IntPtr pointers into memory the caller supplies.
 */
using System;
using System.Runtime.InteropServices;

namespace SymbianDevice
{
    /// <summary>
    /// Internal, so only code in this assembly can make these native calls.
    /// </summary>
    internal class SymbianWrapper
    {
        #region Conn_API 定义

        #region 设备管理 API

        /// <summary>
        /// The device string is marshalled as UTF-16, and pdwParam is handed to the native side as
        /// a raw pointer.
        /// </summary>
        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAInitialize(UInt32 dwAPIVersion, String device, IntPtr pdwParam);

        /// <summary>
        /// Takes the same kind of raw parameter pointer that CONAInitialize receives.
        /// </summary>
        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAUninitialize(IntPtr pdwParam);

        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAGetConnAPIVersion();

        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CFAPI_Initialize(UInt32 dwAPIVersion, IntPtr pdwParam);

        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CFAPI_Terminate(IntPtr pdwParam);

        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 DMAPI_Initialize(UInt32 dwAPIVersion, IntPtr pdwParam);

        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 DMAPI_GetAPIVersion();

        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 DMAPI_Terminate(IntPtr pdwParam);

        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONACloseDM(IntPtr hDMHandle);

        /// <summary>
        /// The device-management handle is written back through the ref argument. CONACloseDM and
        /// the other DM calls then take it by value.
        /// </summary>
        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAOpenDM(ref IntPtr hDMHandle);

        /// <summary>
        /// pINotify is passed as a bare pointer, so the caller supplies the native interface
        /// address itself.
        /// </summary>
        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONARegisterDMNotifyIF(IntPtr hDMHandle,
        UInt32 dwState, IntPtr pINotify);

        /// <summary>
        /// Takes the device count and the same array pointer that CONAGetDevices filled.
        /// </summary>
        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAFreeDeviceStructure(UInt32 dwCount, IntPtr pDevices);

        /// <summary>
        /// pdwCount and pDevices are plain IntPtr values, so the native side writes into memory the
        /// caller has already allocated, for example with Marshal.AllocHGlobal.
        /// </summary>
        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAGetDevices(IntPtr hDMHandle,
        IntPtr pdwCount, IntPtr pDevices);

        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAGetDeviceCount(IntPtr hDMHandle, IntPtr pdwCount);

        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAFreeDeviceInfoStructure(UInt32 dwInfoType, IntPtr pInfo);

        /// <summary>
        /// The serial number selects the device, and dwInfoType chooses the structure returned
        /// through aParam. CONAFreeDeviceInfoStructure takes the same type and that pointer.
        /// </summary>
        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAGetDeviceInfo(IntPtr hDMHandle,
        string pstrSerialNumber, UInt32 dwInfoType, ref IntPtr aParam);

        /// <summary>
        /// Each result pointer must address caller-owned unmanaged memory large enough for the
        /// value written there.
        /// </summary>
        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAGetMemoryValues(IntPtr hDMHandle,
        String strVaule, IntPtr i1, IntPtr i2, IntPtr i3);

        #endregion

        #region FS_API 文件系统 API

        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 FSAPI_Initialize(UInt32 dwAPIVersion, IntPtr pdwParam);

        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 FSAPI_Terminate(IntPtr pdwParam);

        /// <summary>
        /// The serial number picks the device. The file-system handle is returned through
        /// phFSHandle, and media and device ID pass through raw pointers.
        /// </summary>
        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAOpenFS(
        String pstrSerialNumber, IntPtr pdwMedia, ref IntPtr phFSHandle, IntPtr pdwDeviceID);

        /// <summary>
        /// Takes the handle value itself, not its address.
        /// </summary>
        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONACloseFS(IntPtr phFSHandle);

        /// <summary>
        /// The callback is marshalled as a function pointer. The caller has to keep a reference to
        /// the delegate for as long as native code may call it, or the garbage collector can
        /// reclaim it.
        /// </summary>
        [DllImport("ConnAPI.dll",  CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONARegisterFSNotifyCallback(
        IntPtr phFSHandle, UInt32 dwState, PFN_CONA_FS_CALLBACK callback);/*PFN_CONA_FS_CALLBACK 是函数指针，需要另 行定义*/

        /// <summary>
        /// pApplicationStruct is a raw pointer, so the caller lays out and pins or allocates the
        /// structure itself. dwOptions is passed through unchanged.
        /// </summary>
        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAInstallApplication(
            IntPtr hFSHandle,
            UInt32 dwApplicationType,
            IntPtr pApplicationStruct,
            UInt32 dwOptions,
            String pstrSourcePath,
            String pstrTargetPath);

        /// <summary>
        /// The application list comes back through ppAppInfoStructures with its count behind
        /// pdwNumberOfAppInfoStructures; CONAFreeApplicationInfoStructures takes the count and the
        /// array pointer itself.
        /// </summary>
        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAListApplications(
            IntPtr hFSHandle,
            UInt32 dwOptions,
            IntPtr pdwNumberOfAppInfoStructures,
            ref IntPtr ppAppInfoStructures);

        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAFreeApplicationInfoStructures(UInt32 dwNumberOfAppInfoStructures, IntPtr pAppInfoStructures);

        /// <summary>
        /// The application is named by both its name and its UID string.
        /// </summary>
        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAUninstallApplication(
            IntPtr hFSHandle,
            UInt32 dwOptions,
            String pstrAppName,
            String pstrAppUID);

        /// <summary>
        /// The file name and both paths are UTF-16 strings, and dwOptions passes straight to the
        /// native call.
        /// </summary>
        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAMoveFile(
            IntPtr hFSHandle,
            UInt32 dwOptions,
            String pstrFileName,
            String pstrSourcePath,
            String pstrTargetPath);

        /// <summary>
        /// Same argument order as CONAMoveFile: handle, options, file name, source path, target
        /// path.
        /// </summary>
        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONACopyFile(
            IntPtr hFSHandle,
            UInt32 dwOptions,
            String pstrFileName,
            String pstrSourcePath,
            String pstrTargetPath);

        /// <summary>
        /// The notify interface is passed as a bare pointer, like CONARegisterDMNotifyIF.
        /// </summary>
        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONARegisterFSNotifyIF(
            IntPtr hFSHandle,
            UInt32 dwState,
            IntPtr pINotify);

        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONASetCurrentFolder(IntPtr hFSHandle, String pstrPath);

        /// <summary>
        /// dwDeleteOptions is handed over unchanged.
        /// </summary>
        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONADeleteFolder(
            IntPtr hFSHandle,
            String pstrFolderName,
            UInt32 dwDeleteOptions,
            String pstrTargetPath);

        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONADeleteFile(
            IntPtr hFSHandle,
            String pstrFileName,
            String pstrTargetPath);

        /// <summary>
        /// Takes the pointer that CONAGetFileInfo filled.
        /// </summary>
        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAFreeFileInfoStructure(IntPtr pFileInfo);

        /// <summary>
        /// pFileInfo must point to caller-owned memory that the native side fills.
        /// </summary>
        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAGetFileInfo(
            IntPtr hFSHandle,
            String pstrFileName,
            IntPtr pFileInfo,
            String pstrTargetPath);

        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONACreateFolder(
            IntPtr hFSHandle,
            String pstrFolderName,
            String pstrTargetPath);

        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAFindEnd(IntPtr hFSHandle);

        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAFreeFolderInfoStructure(IntPtr pFolderInfo);

        /// <summary>
        /// Fills the caller's pFolderInfo memory, which CONAFreeFolderInfoStructure later receives.
        /// </summary>
        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAFindNextFolder(IntPtr hFindHandle, IntPtr pFolderInfo);

        /// <summary>
        /// A search handle is written back through phFindHandle for the find-next calls that
        /// follow.
        /// </summary>
        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAFindBegin(
                IntPtr hFSHandle,
                UInt32 dwFindOptions,
                ref IntPtr phFindHandle,
                String pstrTargetPath);

        /// <summary>
        /// Fills the caller-supplied pFileInfo for the next file, in the same way as
        /// CONAFindNextFolder.
        /// </summary>
        [DllImport("ConnAPI.dll", CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAFindNextFile(IntPtr hFSHandle, IntPtr pFileInfo);

        /// <summary>
        /// Renames within pstrTargetPath, from pstrFileName to pstrNewFileName.
        /// </summary>
        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONARenameFile(
            IntPtr hFSHandle,
            String pstrFileName,
            String pstrNewFileName,
            String pstrTargetPath);

        /// <summary>
        /// pParam is passed as a raw pointer and not interpreted here.
        /// </summary>
        [DllImport("ConnAPI.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.StdCall)]
        public static extern UInt32 CONAMoveFolder(
            IntPtr hFSHandle,
            UInt32 dwOptions,
            String pstrSource,
            String pstrDestination,
            IntPtr pParam);

        #endregion

        #endregion
        /// <summary>
        /// Runs PriviZo.Startup() once per AppDomain, before any static member of this class is
        /// first used, so it always precedes the first native call made through these declarations.
        /// </summary>
        static SymbianWrapper()
        {
            PriviZo.Startup();
        }

    }
}
