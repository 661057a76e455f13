/*
 * Declares managed mirrors of native structures for a device record and a folder tree, plus public
 * enums for export choices and progress states. The structs keep C#'s default sequential layout.
 * Each string field marshals as a pointer to a UTF-16 string. Array pointers stay raw IntPtr
 * values next to a uint count, and callers walk them themselves.
 */
using System;
using System.Runtime.InteropServices;
namespace SymbianDevice
{
    struct CONAPI_DEVICE
    {
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrSerialNumber;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrFriendlyName;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrModel;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrManufacturer;
        public uint dwNumberOfItems;
        /// <summary>
        /// pItems stays an IntPtr, so reading its dwNumberOfItems entries takes Marshal calls that
        /// step by the element size. A count of 0 leaves nothing to read.
        /// </summary>
        public IntPtr pItems;
    }

    #region CONAPI_FOLDER_CONTENT
    struct CONAPI_FOLDER_CONTENT
    {
        public uint dwSize;
        public IntPtr pFolderInfo;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrPath;
        public uint dwNumberOfFileInfo;
        public IntPtr pFileInfo;
        public uint dwNumberOfSubFolderContent;
        public IntPtr pSubFolderContent;
        public IntPtr pParentFolder;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrValue;
    }
    struct CONAPI_FOLDER_INFO
    {
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrName;
        public uint dwAttributes;
        public FILETIME tFolderTime;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrLabel;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrMemoryType;
    }

    struct CONAPI_FILE_INFO
    {
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrName;
        public uint dwAttributes;
        public FILETIME tFileTime;
        public uint dwFileSize;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrMIMEType;
    }

    /// <summary>
    /// Values are distinct powers of two, so options combine with |: AddressBook | SMS | Calendar
    /// is 1 + 2 + 32 = 35. Without [Flags], ToString() of 35 prints "35".
    /// </summary>
    public enum ExportOption
    {
        AddressBook = 1,
        SMS = 2,
        CallHistory = 4,
        eBook = 8,
        Application = 16,
        Calendar = 32,
        Note = 64,

    }
    #endregion


    #region DeviceState Monitor These use for Thread
    public enum DownLoadState
    {
        Prepare,
        DownLoading,
        Timeout,
        Error,
        Finished,
        Cancel
    }

    public enum ServerCheckState
    {
        /// <summary>
        /// Disconected is -1, so default(ServerCheckState) is Checking (0), not Disconected.
        /// </summary>
        Disconected = -1, Checking, Installing, NeedStart, Runing, NeedUserCheck, TimeOut, Discompatibility
    }

    public enum DownloadStates
    {
        /// <summary>
        /// For the same reason, default(DownloadStates) is Waitting (0), not Unknow.
        /// </summary>
        Unknow = -1,
        Waitting, Downloading, Failed, Successful, Cancelled
    }

    public enum HandleState
    {
        Reading,
        Saveing,
        Ready
    }
    #endregion


}
