/*
 * Export categories as power-of-two long values, so several can be combined bitwise.
 */
namespace S40ExportSyncGuide
{
    public enum ExportOption : long
    {
        AddressBook = 1,
        MSG = 2,
        CallHistory = 4,
        Calendar = 8,
        Note = 16,
        AppShare = 32,
        Audio = 64,
        /// <summary>
        /// These aliases reuse their base option's value, adding no new bits.
        /// </summary>
        Contacts = AddressBook,
        Contact = AddressBook,
        Messages = MSG,
        Message = MSG,
        CallLog = CallHistory
    }
}
