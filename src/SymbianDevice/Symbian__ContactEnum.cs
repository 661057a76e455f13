/*
 * Holds a shared numeric vocabulary for device work. It has two mirrored contact-field enums, a
 * device-side field-id enum, command and command-type codes, and many native option and capability
 * bit sets. It also has the date, time, folder, connection, property, icon and application
 * structures used with P/Invoke. The structs have no StructLayout attribute, so C#'s default
 * sequential layout fixes their offsets and field order must not change. Every string-typed field
 * marshals as a UTF-16 pointer. Where a field is a raw IntPtr, callers read it with Marshal
 * themselves.
 */
using System;
using System.Runtime.InteropServices;

namespace SymbianDevice
{
    /// <summary>
    /// Represents the unique identifier for each contact field in the CONTACT GLOBAL DICTIONARY
    /// </summary>
    /// <remarks>(Field_name_type or Field_name_GUID)</remarks>

    public enum EContactField
    {
        /// <summary>
        /// Field codes start at 1 after OID (0) and skip values such as 5, 8, 9 and 0xB, which have
        /// no member. A skipped value cast to EContactField prints as its number.
        /// </summary>
        OID = 0,
        FirstName = 0x00000001, 
        MiddleName = 0x00000002,
        LastName = 0x00000003,
        Suffix = 0x00000004,
        Title = 0x00000006,
        FileAs = 0x00000007,
        CompanyName = 0x0000000A,
        Department = 0x0000000C,
        JobTitle = 0x0000000D,
        MobileTelephoneNumber = 0x0000000E,
        BusinessTelephoneNumber = 0x0000000F,
        Business2TelephoneNumber = 0x00000010,
        HomeTelephoneNumber = 0x00000011,
        Home2TelephoneNumber = 0x00000012,
        BusinessFaxNumber = 0x00000013,
        HomeFaxNumber = 0x00000015,
        CarTelephoneNumber = 0x00000016,
        IM1Address = 0x00000017,
        IM2Address = 0x00000018,
        IM3Address = 0x00000019,
        Email1Address = 0x0000001A,
        Email2Address = 0x0000001B,
        Email3Address = 0x0000001C,
        PagerNumber = 0x0000001D,
        AssistantTelephoneNumber = 0x0000001F,
        RadioTelephoneNumber = 0x00000023,
        OfficeLocation = 0x00000024,

        /// <summary>
        /// Address parts use consecutive codes per group: home 0x27–0x2B, other 0x2E–0x31, business
        /// 0x34–0x38.
        /// </summary>
        HomeAddressStreet = 0x00000027,
        HomeAddressCity = 0x00000028,
        HomeAddressState = 0x00000029,
        HomeAddressPostalCode = 0x0000002A,
        HomeAddressCountry = 0x0000002B,


        OtherAddressStreet = 0x0000002E,
        OtherAddressCity = 0x0000002F,
        OtherAddressState = 0x00000030,
        OtherAddressPostalCode = 0x00000031,

        BusinessAddressStreet = 0x00000034,
        BusinessAddressCity = 0x00000035,
        BusinessAddressState = 0x00000036,
        BusinessAddressPostalCode = 0x00000037,
        BusinessAddressCountry = 0x00000038,


        Children = 0x00000039,
        Spouse = 0x0000003A,
        AssistantName = 0x0000003B,
        Birthday = 0x0000003C,
        Anniversary = 0x0000003D,
        Categories = 0x0000003E,
        WebPage = 0x0000003F,
        ContactBody = 0x00000046,

        /// <summary>
        /// Picture (100) and Unknown (101) sit well above the highest field code, ContactBody (0x46
        /// = 70), so a range test up to ContactBody leaves them out.
        /// </summary>
        Picture=100,
        Unknown=101
    }

    /// <summary>
    /// Every member repeats the name and value of its EContactField counterpart, so
    /// (ContactField)(int)e converts by value, e.g. EContactField.JobTitle (0xD) becomes
    /// ContactField.JobTitle.
    /// </summary>
    [Flags]
    public enum ContactField
    {
        OID = 0,
        FirstName = 0x00000001,
        MiddleName = 0x00000002,
        LastName = 0x00000003,
        Suffix = 0x00000004,
        Title = 0x00000006,
        FileAs = 0x00000007,
        CompanyName = 0x0000000A,
        Department = 0x0000000C,
        JobTitle = 0x0000000D,
        MobileTelephoneNumber = 0x0000000E,
        BusinessTelephoneNumber = 0x0000000F,
        Business2TelephoneNumber = 0x00000010,
        HomeTelephoneNumber = 0x00000011,
        Home2TelephoneNumber = 0x00000012,
        BusinessFaxNumber = 0x00000013,
        HomeFaxNumber = 0x00000015,
        CarTelephoneNumber = 0x00000016,
        IM1Address = 0x00000017,
        IM2Address = 0x00000018,
        IM3Address = 0x00000019,
        Email1Address = 0x0000001A,
        Email2Address = 0x0000001B,
        Email3Address = 0x0000001C,
        PagerNumber = 0x0000001D,
        AssistantTelephoneNumber = 0x0000001F,
        RadioTelephoneNumber = 0x00000023,
        OfficeLocation = 0x00000024,

        HomeAddressStreet = 0x00000027,
        HomeAddressCity = 0x00000028,
        HomeAddressState = 0x00000029,
        HomeAddressPostalCode = 0x0000002A,
        HomeAddressCountry = 0x0000002B,

        OtherAddressStreet = 0x0000002E,
        OtherAddressCity = 0x0000002F,
        OtherAddressState = 0x00000030,
        OtherAddressPostalCode = 0x00000031,

        BusinessAddressStreet = 0x00000034,
        BusinessAddressCity = 0x00000035,
        BusinessAddressState = 0x00000036,
        BusinessAddressPostalCode = 0x00000037,
        BusinessAddressCountry = 0x00000038,

        Children = 0x00000039,
        Spouse = 0x0000003A,
        AssistantName = 0x0000003B,
        Birthday = 0x0000003C,
        Anniversary = 0x0000003D,
        Categories = 0x0000003E,
        WebPage = 0x0000003F,
        ContactBody = 0x00000046,

        Picture=100,
        Unknown=101
    }

    /*
     * 自定义的ESymbianContact 字段表示方法
     * */
    public enum ESymbianContactField
    {
        /// <summary>
        /// Device-side field ids run without gaps from 0 to 52, with one value shared by two names.
        /// They are numbered apart from EContactField, e.g. LastName is 1 here but 3 there, so
        /// convert by name, not by cast.
        /// </summary>
        EPbkFieldIdNone = 0,
        EPbkFieldIdLastName = 1,
        EPbkFieldIdFirstName = 2,		
        EPbkFieldIdPhoneNumberGeneral = 3,	//3，	电话号码，	可以被SIM支持	
        /// <summary>
        /// PhoneNumberStandard repeats 3, so it equals PhoneNumberGeneral. ToString() of 3 may give
        /// either name, and a switch cannot list both as separate case labels.
        /// </summary>
        EPbkFieldIdPhoneNumberStandard = 3,
        EPbkFieldIdPhoneNumberHome = 4,		//4，	住宅电话号码，	可以被SIM支持	
        EPbkFieldIdPhoneNumberWork = 5,		//5，	工作电话号码，	可以被SIM支持	
        EPbkFieldIdPhoneNumberMobile = 6,	//6，	移动电话号码，	可以被SIM支持	
        EPbkFieldIdFaxNumber = 7, //7，	传真号码，	可以被SIM支持	
        EPbkFieldIdPagerNumber = 8,  //8，	寻呼机号码，	可以被SIM支持	
        EPbkFieldIdEmailAddress = 9, //9，	电子邮件地址	后来加入
        EPbkFieldIdPostalAddress = 10, //10，	邮政地址		
        EPbkFieldIdURL = 11, //11，	Url		
        EPbkFieldIdJobTitle = 12, //12，	职务		
        EPbkFieldIdCompanyName = 13, //13，	公司名称		
        EPbkFieldIdCompanyAddress = 14, //14，	公司地址		
        EPbkFieldIdDTMFString = 15, //15，	电话号码，	可以被SIM支持	
        EPbkFieldIdDate = 16, //16，	日期		
        EPbkFieldIdNote = 17, //17，	常规备注的数据		
        EPbkFieldIdPicture = 18, //18，	图片字段		
        EPbkFieldIdThumbnailImage = 19, //19，	一个较小的图片	这个较小的图片会随着Picture一起保存
        EPbkFieldIdVoiceTagIndication = 20, // 20， 是否存有声音捕捉信息
        EPbkFieldIdSpeedDialIndication = 21, //21，	是否存有快速呼叫信息		
        EPbkFieldIdPersonalRingingToneIndication = 22, // 22，	是否存有铃声等级信息		
        EPbkFieldIdPOBox = 23, //23，	邮政信箱	无xml对应
        EPbkFieldIdExtendedAddress = 24, //24		 
        EPbkFieldIdStreetAddress = 25, //25，	街道地址	无xml对应
        EPbkFieldIdPostalCode = 26, // 26，	邮编号码	无xml对应
        EPbkFieldIdCity = 27, //27，	城市名	无xml对应
        EPbkFieldIdState = 28, // 28，	州名	无xml对应
        EPbkFieldIdCountry = 29, // 29，	国家	无xml对应
        EPbkFieldIdWVID = 30, //30，	WV 的ID		
        EPbkFieldIdSecondName = 31, //31，	第二个Name	对应 MiddleName
        EPbkFieldIdPhoneNumberVideo = 32, // 32，	视频电话号码	
        EPbkFieldIdLastNameReading = 33, //33，	LastName的发音		
        EPbkFieldIdFirstNameReading = 34, // 34，	FirstName的发音		
        EPbkFieldIdLocationIdIndication = 35, //35，	位置信息		
        EPbkFieldIdVOIP = 36, //36，	VOIP		
        EPbkFieldIdPushToTalk = 37, //37，	PushToTalk		
        EPbkFieldIdShareView = 38, // 38，	ShareView		
        EPbkFieldIdSIPID = 39, //39，	SIPID	无xml对应
        EPbkFieldIdCodTextID = 40, // 40		这个就是Category
        EPbkFieldIdCodImageID = 41, // 41		
        /// <summary>
        /// EPbkFieldIdMiddleName (42) is a different id from EPbkFieldIdSecondName (31); code
        /// matching middle names by id must list each id it accepts.
        /// </summary>
        EPbkFieldIdMiddleName = 42,
        EPbkFieldIdAssistantName = 43,
        EPbkFieldIdAssistantNumber = 44,
        EPbkFieldIdAnniversary = 45,
        EPbkFieldIdSpouse = 46,
        EPbkFieldIdChildren = 47,
        EPbkFieldIdPrefix = 48,
        EPbkFieldIdSuffix = 49,
        EPbkFieldIdSyncronization = 50,
        EPbkFieldIdDepartment = 51,
        EPbkFieldIdCarNumber=52

    }
    /// <summary>
    /// Command codes are grouped by area: call log 1–3, SMS 4–10, contacts 11–16, files 18–25,
    /// calendar 40–44. Numbers such as 7 and 17 are unused. Because the enum is uint, a cast such
    /// as (NDCOMMAND)7 compiles but names no member.
    /// </summary>
    public enum NDCOMMAND : uint
    {
        RGetCallLog = 1,
        RDeleteCallLog = 2,
        RAddCallLog = 3,
        RGetAllSMSFolder = 4,
        RGetAllSMSByFolder = 5,
        RDeleteSMS = 6,
        RSendSmsMessage = 8,
        RRecvSmsMessage = 9,
        RSetSmsFlags = 10,
        RGetAllContact = 11,
        RGETContactDetail = 12,
        RDeleteContact = 13,
        REditContact = 14,
        RAddContact = 15,
        RGetAllContactDetail = 16,
        RGetFileList = 18,
        RDeleteAFile = 19,
        RGetFileProperty = 20,
        RRenameAFile = 21,
        RMakeADir = 22,
        RDownloadFile = 23,
        RUploadFile = 24,
        RMoveFile = 25,
        RGetSystemVer = 30,
        RReboot = 31,
        RPowerOff = 32,
        RGetIEFavoritesFolder = 33,
        RGetAllTask = 34,
        REditTask = 35,
        RAddTask = 36,
        RGetTaskDetail = 37,
        RDeleteTask = 38,
        RUninstallApplication = 39,
        RGetAllCalendar = 40,
        REditCalendar = 41,
        RAddCalendar = 42,
        RGetCalendarDetail = 43,
        RDeleteCalendar = 44,
        RProcessTmail = 45,
        RQueryApplicationList = 46,
        RQueryProcess = 47,
        RQueryWindows = 48,
        RKillProcess = 49,
        RKillWindows = 50,
        RShowWindows = 51,
        RCutScreen = 75,
        RMouseEvent = 76,
        RKeyEvent = 77,
        RGetPhoneIMEI = 90,
        RShellExecute = 100,
        RMakePhoneCall = 110,
        RHandUpPhoneCall = 111,
        RGetMobileInfo = 120,
        RGetContactOtherDetail = 130,
        RSetContactOtherDetail = 131,
        RSetBackLight = 140,
        RGetCurrentTheme = 147,
        RGetAllTheme = 148,
        RSetTheme = 149,
        RSetWallPaper = 150,
        RCreateMessageInFolder = 151,
        RCreateSMSFolder = 155,
        RSetRingTone = 160,
        RSIMReadContact = 170,
        RSIMWriteContact = 171,
        RSIMDeleteContact = 172,    
        RGetCalendarByDay = 180,
        /// <summary>
        /// RUnKnown (10009) lies far above the largest other code, RGetCalendarByDay (180), so it
        /// cannot collide with a command.
        /// </summary>
        RUnKnown = 10009,
    };
    /// <summary>
    /// Message kinds 0–3; default(NDCOMMANDTYPE) is RCommandType_Command, so an unset field reads
    /// as a command.
    /// </summary>
    public enum NDCOMMANDTYPE : uint
    {
        RCommandType_Command = 0,
        RCommandType_Data = 1,
        RCommandType_DataFinish = 2,
        RCommandType_Response = 3
    };


    /// <summary>
    /// NOT_SUPPORTED is 0 and the rest are bits, so support for both SA_DS and CI_DS reads 0x11;
    /// test the bits with &amp;.
    /// </summary>
    enum Synchronication_support : uint
    {
        CONAPI_SYNC_NOT_SUPPORTED = 0x00000000,
        CONAPI_SYNC_SA_DS = 0x00000001,
        CONAPI_SYNC_SA_DM = 0x00000002,
        CONAPI_SYNC_CI_DS = 0x00000010
    }

    /// <summary>
    /// These are whole codes, not independent bits: 0x03000004 equals 0x01000004 | 0x02000004, and
    /// 0x00300004 equals 0x00100004 | 0x00200004, so compare with ==.
    /// </summary>
    enum OBEX_Capability_ENUM : uint
    {
        CONAPI_DEVICE_GET_CURRENT_NETWORK = 0x01000004,
        CONAPI_DEVICE_GET_COUNTRY_CODE = 0x02000004,
        CONAPI_DEVICE_GET_NETWORK_ID = 0x03000004,
        CONAPI_DEVICE_GET_VERSION = 0x00100004,
        CONAPI_DEVICE_GET_UUID = 0x00200004,
        CONAPI_DEVICE_GET_OBJTYPE = 0x00300004,
        CONAPI_DEVICE_GET_FILEPATH = 0x00400004,
        CONAPI_DEVICE_GET_FOLDERPATH = 0x00500004,
        CONAPI_DEVICE_GET_FOLDERMEMTYPE = 0x00600004,
        CONAPI_DEVICE_GET_FOLDEREXCLUDE = 0x00700004,
        CONAPI_DEVICE_GET_ALL_VALUES = 0x00800004
    }

    /// <summary>
    /// Two single bits, 0x1 and 0x2, so both requests together are 0x3.
    /// </summary>
    enum CONAPI_DEVICE_INFO_PROPERTIES_ENUM : uint
    {
        CONAPI_DEVICE_GET_PROPERTY = 0x00000001,
        CONAPI_DEVICE_IS_APP_SUPPORTED = 0x00000002
    }

    /// <summary>
    /// NOT_FUNCTIONAL is 0, which &amp; can never detect, so test it with ==. The others are bits,
    /// e.g. PAIRED | PCSUITE_TRUSTED = 0x6.
    /// </summary>
    enum CONAPI_DEVICE_swState : uint
    {
        CONAPI_DEVICE_NOT_FUNCTIONAL = 0x00000000,
        CONAPI_DEVICE_UNPAIRED = 0x00000001,
        CONAPI_DEVICE_PAIRED = 0x00000002,
        CONAPI_DEVICE_PCSUITE_TRUSTED = 0x00000004,
        CONAPI_DEVICE_WRONG_MODE = 0x00000008
    }

    /// <summary>
    /// Types share high parts, e.g. 0x02000010 and 0x02000020 both contain 0x02000000, so match a
    /// type by its whole value.
    /// </summary>
    enum Device_types : uint
    {
        CONAPI_UNKNOWN_DEVICE = 0x00000000,
        CONAPI_SERIES40_DEVICE = 0x01000001,
        CONAPI_SERIES60_2ED_DEVICE = 0x02000010,
        CONAPI_SERIES60_3ED_DEVICE = 0x02000020,
        CONAPI_SERIES80_DEVICE = 0x02000100,
        CONAPI_NOKIA7710_DEVICE = 0x02001000
    }

    /// <summary>
    /// Single bits 0x100–0x800; pairing and trusting in one value is 0x100 | 0x400 = 0x500.
    /// </summary>
    enum CONAChangeDeviceTrustedState_ENUM : uint
    {
        CONAPI_PAIR_DEVICE = 0x00000100,
        CONAPI_UNPAIR_DEVICE = 0x00000200,
        CONAPI_SET_PCSUITE_TRUSTED = 0x00000400,
        CONAPI_SET_PCSUITE_UNTRUSTED = 0x00000800
    }
    /// <summary>
    /// Single bits; ALLOW_TO_USE_CACHE | GET_ALL_PHONES is 0x3000.
    /// </summary>
    enum CONASearchDevices_ENUM : uint
    {
        CONAPI_ALLOW_TO_USE_CACHE = 0x00001000,
        CONAPI_GET_ALL_PHONES = 0x00002000,
        CONAPI_GET_PAIRED_PHONES = 0x00004000,
        CONAPI_GET_TRUSTED_PHONES = 0x00008000
    }
    enum CONAGetDeviceInfo_ENUM : uint
    {
        CONAPI_DEVICE_GENERAL_INFO = 0x00010000,
        CONAPI_DEVICE_PRODUCT_INFO = 0x00100000,
        CONAPI_DEVICE_PROPERTIES_INFO = 0x01000000,
        /// <summary>
        /// The nine-digit literal 0x010000000 equals 0x10000000, four bits above 0x01000000, so all
        /// four members are single bits.
        /// </summary>
        CONAPI_DEVICE_ICON_INFO = 0x010000000
    }
    /// <summary>
    /// Permission bits combine, e.g. a readable, writable folder is 0x100 | 0x200 | 0x800 = 0xB00.
    /// </summary>
    enum Foder_File_Attribute : int
    {
        CONA_FPERM_READ = 0x00000100,
        CONA_FPERM_WRITE = 0x00000200,
        CONA_FPERM_DELETE = 0x00000400,
        CONA_FPERM_FOLDER = 0x00000800,
        CONA_FPERM_DRIVE = 0x00001000,
        CONA_FPERM_HIDDEN = 0x00002000,
        CONA_FPERM_ROOT = 0x00004000
    }
    /// <summary>
    /// These are bits; asking for a folder's info and its content is 0x1 | 0x2 = 0x3.
    /// </summary>
    enum CONAGetFolderInfo_Options : int
    {
        CONA_GET_FOLDER_INFO = 0x00001,
        CONA_GET_FOLDER_CONTENT = 0x00002,
        CONA_GET_FOLDER_AND_SUB_FOLDERS_CONTENT = 0x00004,
        CONA_COMPARE_AND_UPDATE_IF_NEEDED = 0x00000100,
        CONA_DEFAULT_FOLDER = 0x00010000,
        CONA_INFORM_IF_USER_ACTION_NEEDED = 0x00020000,
        CONA_WAIT_THAT_USER_ACTION_IS_DONE = 0x00040000,
        CONA_USE_IF_NOTICATION = 0x01000000,
        CONA_USE_CB_NOTICATION = 0x02000000,
        CONA_NOT_SET_FILE_DETAILS = 0x04000000,
        CONA_ALL_DATA_SENT = 0x08000000
    }
    enum CONACopyFile_ENUM : int
    {
        /// <summary>
        /// One direction bit combines with the handling bits, e.g. PC_TO_PHONE | OVERWRITE = 0x14.
        /// </summary>
        CONA_DIRECT_PHONE_TO_PC = 0x00000002,
        CONA_DIRECT_PC_TO_PHONE = 0x00000004,
        CONA_DIRECT_PHONE_TO_PHONE = 0x00000008,
        CONA_OVERWRITE = 0x00000010,
        CONA_RENAME = 0x00000020,
        CONA_TRANSFER_ALL = 0x00000040
    }
    enum CONADeleteFolder_ENUM : int
    {
        /// <summary>
        /// EMPTY is 0, so it can't be tested with &amp;; check that bit 0x1 is clear instead.
        /// </summary>
        CONA_DELETE_FOLDER_EMPTY = 0x00000000,
        CONA_DELETE_FOLDER_WITH_FILES = 0x00000001
    }
    enum CONAFindBegin : int
    {
        CONA_FIND_USE_CACHE = 0x00000080,
    }


    /// <summary>
    /// Default sequential layout pads one byte after bSecond, so lTimeZoneBias starts at offset 12
    /// and Marshal.SizeOf gives 20 bytes.
    /// </summary>
    struct API_DATE_TIME
    {
        public UInt32 dwSize;
        public UInt16 wYear;
        public Byte bMonth;
        public Byte bDay;
        public Byte bHour;
        public Byte bMinute;
        public Byte bSecond;
        public Int32 lTimeZoneBias;
        public Int32 lDaylightBias;
    }

    /// <summary>
    /// This is the Win32 FILETIME layout. The 64-bit value is ((ulong)dwHighDateTime &lt;&lt; 32) |
    /// dwLowDateTime, which DateTime.FromFileTimeUtc accepts as a long.
    /// </summary>
    struct FILETIME {
        public uint dwLowDateTime;
        public uint dwHighDateTime;
    }

    /// <summary>
    /// Eight UInt16 fields, 16 bytes, in Win32 SYSTEMTIME order with wDayOfWeek between wMonth and
    /// wDay. Moving a field shifts every later one.
    /// </summary>
    struct SYSTEMTIME {
        public UInt16 wYear;
        public UInt16 wMonth;
        public UInt16 wDayOfWeek;
        public UInt16 wDay;
        public UInt16 wHour;
        public UInt16 wMinute;
        public UInt16 wSecond;
        public UInt16 wMilliseconds;
    }

    struct CONAPI_FOLDER_INFO2
    {
        public uint dwSize;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrName;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrLocation;
        public uint dwAttributes;
        public FILETIME tFolderTime;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrLabel;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrMemoryType;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrID;
        /// <summary>
        /// The memory and size fields are C# long, always 64-bit, so the native fields must be
        /// 64-bit too or every later offset shifts.
        /// </summary>
        public long dlFreeMemory;
        public long dlTotalMemory;
        public long dlUsedMemory;
        public uint dwContainFiles;
        public uint dwContainFolders;
        public long dlTotalSize;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrValue;
    }

    struct CONAPI_CONNECTION_INFO
    {
        public uint dwDeviceID;
        public uint dwMedia;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrDeviceName;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrAddress;
        public uint dwState;
    }

    /// <summary>
    /// pstrProductCode is a raw IntPtr, so its text is read with a Marshal.PtrToString call, which
    /// returns null for IntPtr.Zero.
    /// </summary>
    struct CONAPI_DEVICE_INFO_PRODUCT
    {
        public uint dwSize;
        public IntPtr pstrProductCode;
    }


    struct CONAPI_DEVICE_GEN_INFO
    {
        public uint dwSize;
        public uint dwType;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrTypeName;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrSWVersion;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrUsedLanguage;
        public uint dwSyncSupport;
        public uint dwFileSystemSupport;
    }

    /* Custom properties & Functionality requests */
    /* Request these from the device with CONAPI_GetProperty-function */
    struct CONAPI_GET_PROPERTY
    {
        public uint dwSize;
        public uint dwTargetPropertyType;
        /// <summary>
        /// Unlike most structs here, the name and value strings are raw IntPtr fields, so callers
        /// marshal them by hand in both directions.
        /// </summary>
        public IntPtr pstrPropertyName;
        public uint dwResult;
        public IntPtr pstrPropertyValue;
    }
    /// <summary>
    /// Read as an array, entry i is at pGetPropertyInfoStructs + i *
    /// Marshal.SizeOf(typeof(CONAPI_GET_PROPERTY)). That size is 20 bytes in a 32-bit process and
    /// 32 in a 64-bit one: three 4-byte fields, 4 bytes of padding after dwResult, and two 8-byte
    /// pointers.
    /// </summary>
    struct CONAPI_DEVICE_INFO_PROPERTIES
    {
        public uint dwSize;
        public uint dwNumberOfStructs;
        // pGetPropertyInfoStructs contains structs defined as CONAPI_GET_PROPERTY
        public IntPtr pGetPropertyInfoStructs;
    }


    struct CONAPI_DEVICE_INFO_ICON
    {
        public uint dwSize;
        public uint dwParam;
        public IntPtr pstrTarget;
        /// <summary>
        /// A dwDataLength of 0 means nothing to copy; otherwise Marshal.Copy(pData, buffer, 0,
        /// (int)dwDataLength) fills a managed array.
        /// </summary>
        public uint dwDataLength;
        /// <summary>
        /// The icon's dwDataLength bytes, binary.
        /// </summary>
        public IntPtr pData;
    }



    /* Application installation related structures */
    struct CONAPI_APPLICATION_FILE
    {
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrFileName;
        public uint dwOptions;
    }


    /// <summary>
    /// A Java install names two paths, the .jad descriptor and the .jar archive, each marshalled as
    /// a UTF-16 pointer.
    /// </summary>
    struct CONAPI_APPLICATION_JAVA
    {

        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrFileNameJad;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrFileNameJar;
    }

    struct CONAPI_APPLICATION_SIS
    {

        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrFileNameSis;
    };

    struct CONAPI_CONVERT_FILE_TYPE
    {
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrFileExtension;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrFileMIMEType;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrOutputFileExtension;
    }

    struct CONAPI_APPLICATION_INFO
    {
        public uint dwSize;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrName;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrDescription;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrVendor;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrVersion;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrParentAppNam;
        public uint dwApplicationSize;
        public uint dwApplicationType;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrUID;
        public uint dwOptions;
        [MarshalAs(UnmanagedType.LPWStr)]
        public string pstrValue;
    }
}
