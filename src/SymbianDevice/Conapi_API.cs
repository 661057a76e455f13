/*
 * Declares native constants as uint or int enums: service codes, device callback kinds,
 * file-system capability bits and install options. It also declares two structs of raw function
 * pointers for device and file-system notifications. Most values are single bits to combine with |
 * and test with &, but the service codes are whole values.
 */
using System;
using System.Windows.Forms;

namespace SymbianDevice
{
    #region 宏定义
    /// <summary>
    /// Services enumerations
    /// </summary>
    enum Services_ENUM : uint
    {
        /// <summary>
        /// Service codes step by 0x1000 and share bits (0x3000 is 0x1000 | 0x2000), so compare them
        /// with ==, not &amp;.
        /// </summary>
        CONAPI_DS_SERVICE = 0x00001000,
        CONAPI_DM_SERVICE = 0x00002000,
        CONAPI_NEF_SERVICE = 0x00003000,
        CONAPI_DS_SMS_SERVICE = 0x00004000,
        CONAPI_DS_MMS_SERVICE = 0x00005000,
        CONAPI_DS_BOOKMARKS_SERVICE = 0x00006000,
        CONAPI_FOLDER_BROWSING_SERVICE = 0x00007000,
        CONAPI_USER_DEFINED_SERVICE = 0x00008000,
    }

    /// <summary>
    /// For CB informating
    /// </summary>
    enum Device_callback_info : uint
    {
        CONAPI_CONNECTION_ADDED = 0x00000001,
        CONAPI_CONNECTION_REMOVED = 0x00000002,
        CONAPI_DEVICE_RENAMED = 0x00000004
    }

    /// <summary>
    /// For CB sattus information
    /// </summary>
    enum Device_callback_status : uint
    {
        /// <summary>
        /// CONAPI_DEVICE_LIST_UPDATED is 0, so status &amp; LIST_UPDATED is always 0; test it with
        /// ==.
        /// </summary>
        CONAPI_DEVICE_LIST_UPDATED = 0,
        CONAPI_DEVICE_ADDED = 1,
        CONAPI_DEVICE_REMOVED = 2,
        CONAPI_DEVICE_UPDATED = 4
    }

    /// <summary>
    /// Device services capability
    /// </summary>
    enum File_System_support : uint
    {
        /// <summary>
        /// CONAPI_FS_NOT_SUPPORTED is 0 and the rest are bits, e.g. SUPPORTED |
        /// INSTALL_SIS_APPLICATIONS is 0x21.
        /// </summary>
        CONAPI_FS_NOT_SUPPORTED = 0x00000000,
        CONAPI_FS_SUPPORTED = 0x00000001,
        CONAPI_FS_INSTALL_JAVA_APPLICATIONS = 0x00000010,
        CONAPI_FS_INSTALL_SIS_APPLICATIONS = 0x00000020,
        CONAPI_FS_INSTALL_SISX_APPLICATIONS = 0x00000040,
        CONAPI_FS_FILE_CONVERSION = 0x00000100,
        CONAPI_FS_LIST_APPLICATIONS = 0x00000200,
        CONAPI_FS_UNINSTALL_APPLICATIONS = 0x00000400,
        CONAPI_FS_EXTENDED_OPERATIONS = 0x00000800
    }
    /// <summary>
    /// For Applicaion installation
    /// </summary>
    enum Installation_ENUM : int
    {
        CONA_APPLICATION_TYPE_SIS = 0x00000001,
        CONA_APPLICATION_TYPE_JAVA = 0x00000002,
        CONA_APPLICATION_TYPE_THEMES = 0x00000004,
        CONA_APPLICATION_TYPE_UNKNOWN = 0x00000008,
        CONA_DEFAULT_UNINSTALLATION = 0x00000100,
        CONA_SILENT_UNINSTALLATION = 0x00000200,
        CONA_LIST_ALL_APPICATIONS = 0x00001000,
        CONA_LIST_JAVA_APPICATIONS = 0x00002000,
        CONA_LIST_THEMES_APPICATIONS = 0x00004000
    }
    #endregion
    #region 结构体
    
   /// <summary>
   /// callback structure
   /// </summary>
    struct IDMAPIDeviceNotify
    {
        /// <summary>
        /// Each member is a native function pointer. If they are filled from delegates with
        /// Marshal.GetFunctionPointerForDelegate, those delegates must stay referenced while native
        /// code may call them, or the garbage collector can free them.
        /// </summary>
        public IntPtr pfnOnDeviceListUpdated;
        public IntPtr pfnOnDeviceAdded;
        public IntPtr pfnOnDeviceRemoved;
        public IntPtr pfnOnDeviceUpdated;
    }

    /// <summary>
    /// CB structure
    /// </summary>
    struct IFSAPINotify
    {
        public IntPtr pfnOnFSOperationState;
        public IntPtr pfnOnFSConnectionLost;
        public IntPtr pfnOnFSUpdated;
    }
   
    #endregion
}
