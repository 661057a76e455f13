/*
 * Turns an ExportOption flag combination into seven read-only booleans, one per kind of phone
 * data: address book, SMS, call history, eBook, applications, calendar and notes. They are fixed
 * when the object is built.
 */
namespace SymbianDevice
{
    public class ExportList
    {
        /// <summary>
        /// All seven fields start false and only the constructor writes them, so an instance does
        /// not change after it is created.
        /// </summary>
        private bool _showAdressBook = false;
        private bool _showMsg = false;
        private bool _showCallHistory = false;
        private bool _showeBook = false;
        private bool _showApplication = false;
        private bool _showCalendar = false;
        private bool _showNote = false;

        public bool ShowAddressBook
        {
            get { return this._showAdressBook; }
        }

        public bool ShowMsg
        {
            get { return this._showMsg; }
        }

        public bool ShowCallHistory
        {
            get { return this._showCallHistory; }
        }

        public bool ShowEbook
        {
            get { return this._showeBook; }
        }

        public bool ShowApplication
        {
            get { return this._showApplication; }
        }

        public bool ShowCalendar
        {
            get { return this._showCalendar; }
        }

        public bool ShowNote
        {
            get { return this._showNote; }
        }

        /// <summary>
        /// Each flag is tested on its own with a mask, so a combined option sets several
        /// properties. For example, if AddressBook and SMS are separate bits, AddressBook | SMS
        /// sets ShowAddressBook and ShowMsg and leaves the other five false.
        /// </summary>
        public ExportList(ExportOption option)
        {
            if ((option & ExportOption.AddressBook) == ExportOption.AddressBook)
                this._showAdressBook = true;
            if ((option & ExportOption.SMS) == ExportOption.SMS)
                this._showMsg = true;
            if ((option & ExportOption.CallHistory) == ExportOption.CallHistory)
                this._showCallHistory = true;
            if ((option & ExportOption.eBook) == ExportOption.eBook)
                this._showeBook = true;
            if ((option & ExportOption.Application) == ExportOption.Application)
                this._showApplication = true;
            if ((option & ExportOption.Calendar) == ExportOption.Calendar)
                this._showCalendar = true;
            if ((option & ExportOption.Note) == ExportOption.Note)
                this._showNote = true;
        }
    }
}
