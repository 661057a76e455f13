/*
 * Pulls the phone's calendar SQLite database into a local cache file and reads calendars and their
 * events out of that copy. CalendarDB is one shared object per process. GetInstance creates it on
 * the first call and rebinds it to the given phone on every call. DownFile copies the remote
 * database to localFile, and LoadCalendars then queries that file, so it only sees what the last
 * successful pull brought down. Each calendar row becomes a CalendarEntity whose Events list is
 * filled by a second query for that calendar, and Reminders carries four integers through the byte
 * stream in a fixed order.
 */
using System;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Collections.Generic;
using System.Data.SQLite;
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
            get { return displayName; }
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
            get { return events; }
            set { events = value; }
        }
        /// <summary>
        /// Writes nothing, so a calendar sent over the stream carries no data.
        /// </summary>
        public void ToStream(ByteWriter writer)
        {
        }

        /// <summary>
        /// Reads nothing, as ToStream writes nothing.
        /// </summary>
        public void FromStream(ByteReader reader)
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
        static string localFile = System.IO.Path.Combine(Application.StartupPath, "userData", "cache", "calendar.db");
        /// <summary>
        /// Path of the database on the phone.
        /// </summary>
        static string remoteFile = @"/data/data/com.android.providers.calendar/databases/calendar.db";

        /// <summary>
        /// Set on every GetInstance call; DownFile uses it, so a null passed to GetInstance makes
        /// DownFile throw.
        /// </summary>
        private AndroidInterface adb =null;

        private static CalendarDB instance = null;
	    /// <summary>
	    /// Lock for building the single instance.
	    /// </summary>
	    private static readonly Object locker = new Object();

        /// <summary>
        /// Cleared at the start of DownFile and set again only after Pull returns, so a pull that
        /// throws leaves it false.
        /// </summary>
        private bool downFileSuccess = false;
        public bool DownFileSuccess
        {
            set { downFileSuccess = value; }
        }

        private CalendarDB()
        {
        }

        /// <summary>
        /// 日历数据库 (全局一个), 经当前的手机读取
        /// </summary>
        public static CalendarDB GetInstance(AndroidInterface adb)
        {
            // Creation and rebinding share one lock; because every call replaces adb, all holders
            // of the instance end up using the phone from the most recent call.
            lock (locker)
            {
                if (instance == null) instance = new CalendarDB();
                instance.adb = adb;
                return instance;
            }
        }

        /// <summary>
        /// 从手机下载日历数据库到本地缓存
        /// </summary>
        public void DownFile()
        {
            downFileSuccess = false;
            // Creates userData/cache under the startup folder when it is missing, since the pull
            // writes localFile into it; an existing folder is left as it is.
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(localFile));
            adb.FileManager.Pull(remoteFile, localFile);
            downFileSuccess = true;
        }

        /// <summary>
        /// 读取已下载的日历及其日程 (未删除的, 按开始时间)
        /// </summary>
        public List<CalendarEntity> LoadCalendars()
        {
            List<CalendarEntity> calendars = new List<CalendarEntity>();
            // Outer query: one CalendarEntity per Calendars row, in _id order, with 0 or the empty
            // string passed to Common.GetValue as each column's fallback.
            SQLiteClass.ReadRows(localFile, "SELECT _id, name, displayName, color, timezone FROM Calendars ORDER BY _id", row =>
            {
                CalendarEntity calendar = new CalendarEntity();
                calendar.ID = Common.GetValue(row["_id"], 0);
                calendar.Name = Common.GetValue(row["name"], string.Empty);
                calendar.DisplayName = Common.GetValue(row["displayName"], string.Empty);
                calendar.Color = Common.GetValue(row["color"], 0);
                calendar.Timezone = Common.GetValue(row["timezone"], string.Empty);
                // Runs one Events query per calendar, bound to that calendar's _id, skipping rows
                // whose deleted column is set and ordering by dtstart; three calendars therefore
                // cost four queries in all.
                SQLiteClass.ReadRows(localFile, "SELECT _id, title, eventLocation, description, dtstart, dtend, allDay FROM Events WHERE calendar_id = @calendar AND deleted = 0 ORDER BY dtstart", e =>
                {
                    CalendarEventEntity item = new CalendarEventEntity();
                    item.ID = Common.GetValue(e["_id"], 0);
                    // Taken from the outer row, so it always matches the @calendar value the query
                    // was filtered by.
                    item.CalendarID = Common.GetValue(row["_id"], 0);
                    item.Name = Common.GetValue(e["title"], string.Empty);
                    item.Location = Common.GetValue(e["eventLocation"], string.Empty);
                    item.Description = Common.GetValue(e["description"], string.Empty);
                    // Only an allDay value of exactly 1 marks an all-day event; 0, the fallback,
                    // and any other number are treated as timed.
                    bool allDay = Common.GetValue(e["allDay"], 0) == 1;
                    item.IsAllDay = allDay;
                    item.Start = ToDate(Common.GetValue(e["dtstart"], 0L), allDay);
                    item.End = ToDate(Common.GetValue(e["dtend"], 0L), allDay);
                    calendar.Events.Add(item);
                }, new SQLiteParameter("@calendar", row["_id"]));
                calendars.Add(calendar);
            });
            return calendars;
        }

        // 全天日程的时间是当天 0 点 (UTC)
        private static DateTime ToDate(long milliseconds, bool allDay)
        {
            // All-day values are read as plain UTC so midnight stays midnight: 86,400,000 ms gives
            // 00:00 on the day after the epoch in every local time zone, while timed events go
            // through the phone time conversion instead.
            return allDay ? DateTimeOffset.FromUnixTimeMilliseconds(milliseconds).UtcDateTime : AndroidSyncBase.FromPhoneTime(milliseconds);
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
        /// <summary>
        /// Used when a reminder is built without arguments; the field initializers leave method at
        /// 1 and eventId, minutes and id at 0.
        /// </summary>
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

        /// <summary>
        /// Writes id, eventId, minutes and method as four Int32 values; FromStream reads them back
        /// in the same order, so the two methods must change together.
        /// </summary>
        public void ToStream(ByteWriter writer)
        {
            writer.Write(id);
            writer.Write(eventId);
            writer.Write(minutes);
            writer.Write(method);
        }

        public void FromStream(ByteReader reader)
        {
            id = reader.ReadInt32();
            eventId = reader.ReadInt32();
            minutes = reader.ReadInt32();
            method = reader.ReadInt32();
        }

        public object Clone()
        {
            // A shallow copy, but every field is an int, so the clone shares nothing with the
            // original.
            return MemberwiseClone();
        }
    }
}
