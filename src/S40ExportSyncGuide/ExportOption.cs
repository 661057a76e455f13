namespace S40ExportSyncGuide
{
    /// <summary>
    /// Each value is a distinct bit, so several kinds can be combined in one long and tested with a
    /// bitwise AND.
    /// </summary>
    public enum ExportOption : long
    {
        AddressBook = (long)1,
        MSG = (long)2,
        CallHistory = (long)4,
        Calendar = (long)8,
        Note = (long)16,
        AppShare = (long)32,
        Audio = (long)64,
        Contacts = AddressBook,
        Contact = AddressBook,
        Messages = MSG,
        Message = MSG,
        CallLog = CallHistory
    }
}
