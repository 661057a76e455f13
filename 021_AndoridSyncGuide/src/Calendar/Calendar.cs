using System;
using System.Windows.Forms;
using Microsoft.Win32;

using ndPDI;
namespace AndoridSyncGuide.Calendar
{
    /// <summary>
    /// Calendar with its events; the events list is never null unless it is set to null.
    /// </summary>
    [Serializable]
    public class CalendarEntity : IStreamData
    {
        /// <summary>
        /// Row id starts at 1.
        /// </summary>
        private int rowid = 1;
        private string _sync_account = null;
        private string name;
        private string displayName;
        private int selected;
        private int color;
        private string timezone;
        private bool hidden = false;

        StreamDataList<CalendarEventEntity> events = new StreamDataList<CalendarEventEntity>();

        public int ID
        {
            set { rowid = value; }
        }
        public String Sync_account
        {
            set { _sync_account = value; }
        }
        public String Name
        {
            set { name = value; }
        }
        public String DisplayName
        {
            set { displayName = value; }
        }
        public int Selected
        {
            set { selected = value; }
        }
        public bool Hidden
        {
            set { hidden = value; }
        }
        public int Color
        {
            set { color = value; }
        }
        public String Timezone
        {
            set { timezone = value; }
        }

        public StreamDataList<CalendarEventEntity> Events
        {
            set { events = value; }
        }
        /// <summary>
        /// Writes nothing, so a calendar sent over the stream carries no data.
        /// </summary>
        public void ToStream(ByteWriter writer)
        {
        }
    }

   

    public class CalendarDB
    {
        private System.Data.Common.DbConnection calendarConn;

        private string strErrorMessage;

        /// <summary>
        /// Local cache of the phone's calendar database.
        /// </summary>
        static string localFile = Application.StartupPath + @"\userData\cache\calendar.db";
        /// <summary>
        /// Path of the database on the phone.
        /// </summary>
        static string remoteFile = @"/data/data/com.android.providers.calendar/databases/calendar.db";

        private AndroidInterface adb =null;

        private static CalendarDB instance = null;
	    /// <summary>
	    /// Lock for building the single instance.
	    /// </summary>
	    private static readonly Object locker = new Object();

        private bool downFileSuccess = false;
        public bool DownFileSuccess
        {
            set { downFileSuccess = value; }
        }
    }

    /// <summary>
    /// Event reminder; method defaults to 1 in every constructor.
    /// </summary>
    [Serializable]
    public class Reminders : IStreamData,ICloneable
    {
        private int eventId;
        private int minutes;
        private int id;
        private int method = 1;

        public Reminders(int eventId, int minutes){
            this.eventId = eventId;
            this.minutes = minutes;
            this.method = 1;
        }
        /// <summary>
        /// Reminder without an event; eventId stays 0.
        /// </summary>
        public Reminders(int minutes)
        {
            this.minutes = minutes;
            this.method = 1;
        }
        public Reminders(){

        }
        public int EventId
        {
            set { eventId = value; }
        }
        public int Minutes
        {
            set { minutes = value; }
        }
        public int Method
        {
            set { method = value; }
        }
        public int ID
        {
            set { id = value; }
        }

    }
}
