/*
 * Result codes of the ConnAPI native calls, held as uint constants because the error values have
 * the top bit set and would not fit a positive int. Symbian compares the native results against
 * CONA_OK. Zero and the small values mean success or status, and every error begins with 0x80. The
 * next byte of an error code matches the group headings: 0x10 general, 0x20 connection and
 * pairing, 0x30 and 0x40 file server, 0x50 folders, 0x60 installer, 0x70 data sync, 0x80 versit
 * and database, 0x90 device.
 */
using System.Collections.Generic;

namespace SymbianDevice
{
    /// <summary>
    /// Internal and static, so the codes are used only as constants inside this assembly and no
    /// instance exists.
    /// </summary>
    internal static class PCCSERRORS
    {
        #region PCCS API error codes
        /// <summary>
        /// Zero is plain success. Symbian's checks treat any other returned value as failure,
        /// whether by testing != 0 or == CONA_OK.
        /// </summary>
        public const uint CONA_OK = 0x00000000;
        public const uint CONA_OK_UPDATED_MEMORY_VALUES = 0x00000001;
        public const uint CONA_OK_UPDATED_MEMORY_AND_FILES = 0x00000002;
        public const uint CONA_OK_UPDATED = 0x00000004;
        /// <summary>
        /// These status values are nonzero, so an equality test against CONA_OK, like the ones in
        /// Symbian, counts them as failures together with the CONA_OK_UPDATED codes above.
        /// </summary>
        public const uint CONA_OK_BUT_USER_ACTION_NEEDED = 0x00000100;
        public const uint CONA_WAIT_CONNECTION_IS_BUSY = 0x00000101;

        /* Otherwise general errors */
        public const uint ECONA_INIT_FAILED = 0x80100000;
        public const uint ECONA_INIT_FAILED_COM_INTERFACE = 0x80100002;
        public const uint ECONA_NOT_INITIALIZED = 0x80100004;
        public const uint ECONA_UNSUPPORTED_API_VERSION = 0x80100005;
        public const uint ECONA_NOT_SUPPORTED_MANUFACTURER = 0x80100006;
        public const uint ECONA_UNKNOWN_ERROR = 0x80100010;
        public const uint ECONA_UNKNOWN_ERROR_DEVICE = 0x80100011;
        public const uint ECONA_INVALID_POINTER = 0x80100012;
        public const uint ECONA_INVALID_PARAMETER = 0x80100013;
        public const uint ECONA_INVALID_HANDLE = 0x80100014;
        public const uint ECONA_NOT_ENOUGH_MEMORY = 0x80100015;
        public const uint ECONA_WRONG_THREAD = 0x80100016;
        public const uint ECONA_REGISTER_ALREADY_DONE = 0x80100017;
        /// <summary>
        /// Symbian keeps its own constant with this same value. WaitForResponse casts it unchecked
        /// to int and stores it in CommandResult.Response when the user cancels, where it reads as
        /// a negative number because of the top bit.
        /// </summary>
        public const uint ECONA_CANCELLED = 0x80100020;
        public const uint ECONA_NOTHING_TO_CANCEL = 0x80100021;
        public const uint ECONA_FAILED_TIMEOUT = 0x80100022;
        public const uint ECONA_NOT_SUPPORTED_DEVICE = 0x80100023;
        public const uint ECONA_NOT_SUPPORTED_PC = 0x80100024;
        public const uint ECONA_NOT_FOUND = 0x80100025;
        public const uint ECONA_FAILED = 0x80100026;
        public const uint ECONA_API_NOT_FOUND = 0x80100100;
        public const uint ECONA_API_FUNCTION_NOT_FOUND = 0x80100101;

        /* Connection related errors */
        public const uint ECONA_DEVICE_NOT_FOUND = 0x80200000;
        public const uint ECONA_NO_CONNECTION_VIA_MEDIA = 0x80200001;
        public const uint ECONA_NO_CONNECTION_VIA_DEVID = 0x80200002;
        public const uint ECONA_INVALID_CONNECTION_TYPE = 0x80200003;
        public const uint ECONA_NOT_SUPPORTED_CONNECTION_TYPE = 0x80200004;
        /// <summary>
        /// Connection-state errors run in order from 0x80200005 to 0x8020000E inside the connection
        /// group. The pairing errors below reuse that group under 0x100.
        /// </summary>
        public const uint ECONA_CONNECTION_BUSY = 0x80200005;
        public const uint ECONA_CONNECTION_LOST = 0x80200006;
        public const uint ECONA_CONNECTION_REMOVED = 0x80200007;
        public const uint ECONA_CONNECTION_FAILED = 0x80200008;
        public const uint ECONA_SUSPEND = 0x80200009;
        public const uint ECONA_NAME_ALREADY_EXISTS = 0x8020000A;
        public const uint ECONA_MEDIA_IS_NOT_WORKING = 0x8020000B;
        public const uint ECONA_CACHE_IS_NOT_AVAILABLE = 0x8020000C;
        public const uint ECONA_MEDIA_IS_NOT_ACTIVE = 0x8020000D;
        public const uint ECONA_PORT_OPEN_FAILED = 0x8020000E;

        /* Unpair Errors */
        public const uint ECONA_DEVICE_PAIRING_FAILED = 0x80200100;
        public const uint ECONA_DEVICE_PASSWORD_WRONG = 0x80200101;
        public const uint ECONA_DEVICE_PASSWORD_INVALID = 0x80200102;

        /* File Server General Errors */
        public const uint ECONA_ALL_LISTED = 0x80300000;
        public const uint ECONA_MEMORY_FULL = 0x80300001;

        /* File Server File Errors */
        public const uint ECONA_FILE_NAME_INVALID = 0x80400001;
        public const uint ECONA_FILE_NAME_TOO_LONG = 0x80400002;
        public const uint ECONA_FILE_ALREADY_EXIST = 0x80400003;
        public const uint ECONA_FILE_NOT_FOUND = 0x80400004;
        public const uint ECONA_FILE_NO_PERMISSION = 0x80400005;
        public const uint ECONA_FILE_COPYRIGHT_PROTECTED = 0x80400006;
        public const uint ECONA_FILE_BUSY = 0x80400007;
        public const uint ECONA_FILE_TOO_BIG_DEVICE = 0x80400008;
        public const uint ECONA_FILE_TYPE_NOT_SUPPORTED = 0x80400009;
        public const uint ECONA_FILE_NO_PERMISSION_ON_PC = 0x8040000A;
        public const uint ECONA_FILE_EXIST = 0x8040000B;
        public const uint ECONA_FILE_CONTENT_NOT_FOUND = 0x8040000C;
        public const uint ECONA_FILE_OLD_FORMAT = 0x8040000D;
        public const uint ECONA_FILE_INVALID_DATA = 0x8040000E;

        /* File Server Folder Errors */
        public const uint ECONA_INVALID_DATA_DEVICE = 0x80500000;
        public const uint ECONA_CURRENT_FOLDER_NOT_FOUND = 0x80500001;
        public const uint ECONA_FOLDER_PATH_TOO_LONG = 0x80500002;
        public const uint ECONA_FOLDER_NAME_INVALID = 0x80500003;
        public const uint ECONA_FOLDER_ALREADY_EXIST = 0x80500004;
        public const uint ECONA_FOLDER_NOT_FOUND = 0x80500005;
        public const uint ECONA_FOLDER_NO_PERMISSION = 0x80500006;
        public const uint ECONA_FOLDER_NOT_EMPTY = 0x80500007;
        public const uint ECONA_FOLDER_NO_PERMISSION_ON_PC = 0x80500008;

        /* Datasync and device installer errors */
        public const uint ECONA_DEVICE_INSTALLER_BUSY = 0x80600000;

        /* Data Sync Errors */
        public const uint ECONA_UI_NOT_IDLE_DEVICE = 0x80700000;
        public const uint ECONA_SYNC_CLIENT_BUSY_DEVICE = 0x80700001;
        public const uint ECONA_UNAUTHORIZED_DEVICE = 0x80700002;
        public const uint ECONA_DATABASE_LOCKED_DEVICE = 0x80700003;
        public const uint ECONA_SETTINGS_NOT_OK_DEVICE = 0x80700004;
        /// <summary>
        /// Sync item errors sit at 0x5xx inside the sync group, apart from the device-state codes
        /// at 0x0xx.
        /// </summary>
        public const uint ECONA_SYNC_ITEM_TOO_BIG = 0x80700501;
        public const uint ECONA_SYNC_ITEM_REJECT = 0x80700502;
        public const uint ECONA_SYNC_INSTALL_PLUGIN_FIRST = 0x80700506;

        /* Versit Errors */
        public const uint ECONA_VERSIT_INVALID_PARAM = 0x80800001;
        public const uint ECONA_VERSIT_UNKNOWN_TYPE = 0x80800002;
        public const uint ECONA_VERSIT_INVALID_VERSIT_OBJECT = 0x80800003;

        /* Database Error Codes */
        public const uint ECONA_DB_TRANSACTION_ALREADY_STARTED = 0x80800100;
        /// <summary>
        /// Database codes share the 0x8080 group with the versit codes and are told apart by the
        /// 0x100 part of the low bits.
        /// </summary>
        public const uint ECONA_DB_TRANSACTION_FAILED = 0x80800101;

        /* Device Errors */
        public const uint ECONA_DEVICE_BATTERY_LEVEL_TOO_LOW = 0x80900000;
        public const uint ECONA_DEVICE_BUSY = 0x80900001;

        #endregion

        static Dictionary<uint, string> mDict;

        static PCCSERRORS()
        {
        }

        public static void Output(uint value)
        { }
    }
}
