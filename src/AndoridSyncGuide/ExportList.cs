/*
 * Turns an ExportOption flag set into one read-only boolean per export item, fixed once at
 * construction.
 */
namespace AndoridSyncGuide
{
    /// <summary>
    /// 需要显示的导出项
    /// </summary>
    internal class ExportList
    {
        private bool _showAdressBook;
        private bool _showMsg;
        private bool _showCallHistory;
        private bool _showeBook;
        private bool _showApplication;
        private bool _showCalendar;
        private bool _showNote;

        /// <summary>
        /// The enum is passed by value, so later changes to the caller's option do not affect an
        /// existing instance.
        /// </summary>
        public ExportList(ExportOption option)
        {
            // Each test masks option with one flag and compares the result to that flag, so a flag
            // made of several bits counts only when all its bits are set; for example AddressBook
            // | Calendar makes only ShowAddressBook and ShowCalendar true.
            _showAdressBook = (option & ExportOption.AddressBook) == ExportOption.AddressBook;
            _showMsg = (option & ExportOption.MSG) == ExportOption.MSG;
            _showCallHistory = (option & ExportOption.CallHistory) == ExportOption.CallHistory;
            _showeBook = (option & ExportOption.eBook) == ExportOption.eBook;
            _showApplication = (option & ExportOption.Application) == ExportOption.Application;
            _showCalendar = (option & ExportOption.Calendar) == ExportOption.Calendar;
            _showNote = (option & ExportOption.Note) == ExportOption.Note;
        }

        public bool ShowAddressBook { get { return _showAdressBook; } }
        public bool ShowMsg { get { return _showMsg; } }
        public bool ShowCallHistory { get { return _showCallHistory; } }
        public bool ShowEbook { get { return _showeBook; } }
        public bool ShowApplication { get { return _showApplication; } }
        public bool ShowCalendar { get { return _showCalendar; } }
        public bool ShowNote { get { return _showNote; } }
    }
}
