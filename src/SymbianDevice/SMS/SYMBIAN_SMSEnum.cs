/*
 * Enums for SMS message flag bits, item kinds and default folders.
 */
namespace SymbianDevice.SMS
{
    public enum ReadFlags
    {
        /// <summary>
        /// Each flag is a single bit, so a read message with an attachment is MSGFLAG_READ |
        /// MSGFLAG_HASATTACH = 0x11.
        /// </summary>
        MSGFLAG_READ = 0x00000001,
        MSGFLAG_UNMODIFIED = 0x00000002,
        MSGFLAG_SUBMIT = 0x00000004,
        MSGFLAG_UNSENT = 0x00000008,
        MSGFLAG_HASATTACH = 0x00000010,
        MSGFLAG_FROMME = 0x00000020,
        MSGFLAG_ASSOCIATED = 0x00000040,
        MSGFLAG_RESEND = 0x00000080,
        MSGFLAG_RN_PENDING = 0x00000100,
        MSGFLAG_NRN_PENDING = 0x00000200
    }

    /*Enumration declaration*/
    public enum SMSType:int
    {
        Directory=1, File=2
    }

    public enum SMSDefaultFolderType
    {
        /// <summary>
        /// These are sequential codes 1–5, with 0 for any other folder, so compare them with ==
        /// rather than masking.
        /// </summary>
        SmsFolderMask_Drafts = 0x00000001,
        SmsFolderMask_OutBox = 0x00000002,
        SmsFolderMask_Inbox = 0x00000003,
        SmsFolderMask_SentMail = 0x00000004,
        SmsFolderMask_Wastebasket = 0x00000005,
        OtherSmsFolder = 0
    }
}
