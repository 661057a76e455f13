/*
 * Holds one calendar event read from the phone; most properties are write-only setters that fill
 * private fields. Only a fixed subset is serialized: ToStream writes the id, calendar id, subject,
 * location, description, start, end, the all-day flag and then the reminders, and FromStream reads
 * them back in the same order, so the two methods must be changed together. ToString builds the
 * text line used for export, and Clone gives a shallow copy.
 */
using System;

namespace AndoridSyncGuide.Calendar
{
    [Serializable]
    public partial class CalendarEventEntity : IStreamData, ICloneable
    {
        /// <summary>
        /// Starts at 1 until the ID setter runs; it is the first value ToStream writes and
        /// FromStream reads.
        /// </summary>
        private int rowid = 1;
        private int calendarID;
        /// <summary>
        /// 实例ID
        /// </summary>
        private int instanceID;
        /// <summary>
        /// 日程ID
        /// </summary>
        public int ID { set { this.rowid = value; } }
        /// <summary>
        /// 主题
        /// </summary>
        private string summary;
        /// <summary>
        /// Name feeds the subject field, which ToString appends after the bar and ToStream writes;
        /// a null subject is written to the stream as an empty string.
        /// </summary>
        public string Name { set { this.summary = value; } }
        /// <summary>
        /// 位置
        /// </summary>
        private string location;
        public string Location { set { this.location = value; } }
        /// <summary>
        /// 一周开始时间
        /// 0,SUNDAY；1,MONDAY 5,FRIDAY
        /// </summary>
        private int weekStart = 1;
        /// <summary>
        /// 日期
        /// </summary>
        private System.DateTime start;
        /// <summary>
        /// 时间(结束)
        /// </summary>
        private System.DateTime end;
        /// <summary>
        /// 结束时间是否已改变
        /// </summary>
        private int endSecond;
        /// <summary>
        /// 起始时间是否已改变
        /// </summary>
        private int startSecond;
        /// <summary>
        /// 日程是否已改变：如未执行过删除、修改等相关操作就不必要执行后续的操作
        /// </summary>
        private bool _hasChange;

        private bool alert = false;

        //载入提前量,如果=-1就不提醒
        private int alertBefore = -1;

        /// <summary>
        /// 是否全天事件
        /// </summary>
        private bool all_day = false;

        /// <summary>
        /// 周期类型:"day""week""month""year"
        /// </summary>
        private string specifier;

        /// <summary>
        /// 重复次数
        /// </summary>
        private int repeatCount = 0;

        /// <summary>
        /// 提醒时间
        /// </summary>
        private long alarmTime;

        //原始日程ID
        private int orig_event_id = 0;

        //修改的时间
        private RepeatRlue repeatRlue = new RepeatRlue();
        //原始日程开始时间
        private long orig_start_date = 0;
        //月（');0~12')
        private int by_month_months = 0;
        //描述
        private string description;
        /// <summary>
        /// A null description is written to the stream as an empty string, so after FromStream it
        /// reads back as empty rather than null.
        /// </summary>
        public string Description { set { this.description=value; } }
        //dtend
        private DateTime eventdtend;
        public DateTime Eventdtend { set { this.eventdtend=value; } }
        //dtstart
        private DateTime eventdtstart;
        public DateTime Eventdrstart { set {this.eventdtstart=value;} }
        //原始日程时间
        private long originalInstanceTime;
        /// <summary>
        /// Defaults to GMT until TimeZone is set; like most fields here it is not part of ToStream,
        /// so it does not survive a stream round trip.
        /// </summary>
        private string timeZone = "GMT";
        //是否重复
        private bool repeatForever = true;
        //提醒列表
        private StreamDataList<Reminders> reminders = new StreamDataList<Reminders>();
        // 删除列表
        private StreamDataList<CalendarEventEntity> cancelEventList = new StreamDataList<CalendarEventEntity>();
        //修改增加
        private StreamDataList<CalendarEventEntity> updateSimples = new StreamDataList<CalendarEventEntity>();
        //lastdate
        private long lastDate;
        //RepeatFrequency
        private RepeatTypes repeatType;
        //重复结束日期
        private System.DateTime endRepeatDate;
        //origevent
        private string originalEvent;
        //同步ID
        private string sync_id;
        //eventstatus
        private int eventStatus;
        /// <summary>
        /// 载入提前量,如果=-1就不提醒
        /// </summary>
        private int reAlertBefore = -1;
        //重复规则
        private string duration;
        //实例开始时间
        private System.DateTime instaceBegin;
        //实例结束时间
        private System.DateTime instaceEnd;
        ///Lephone_Category
        private int lephone_Category;
        private string phone_Category;
        public DateTime InstaceBegin
        {
            set { this.instaceBegin = value; }
        }
        public DateTime InstaceEnd
        {
            set { this.instaceEnd = value; }
        }
        public long OriginalInstanceTime
        {
            set { this.originalInstanceTime = value; }
        }
        public long LastDate
        {
            set { this.lastDate = value; }
        }
  
      
        public string SyncID { set { sync_id = value; } }
        public string OriginalEvent { set { originalEvent = value; } }
        public string Duration { set { duration = value; } }

        /// <summary>
        /// 开始日期时间与结束日期时间
        /// </summary>
        public DateTime Start { set { start = value; } }
        public DateTime End { set { end = value; } }
        public string TimeZone { set { timeZone = value; } }

         /// <summary>
         /// Decides both the date format ToString uses and the boolean that ToStream writes after
         /// the two dates.
         /// </summary>
         public bool IsAllDay { set { this.all_day = value; } }
        /// <summary>
        /// 实例ID
        /// </summary>
        public int InstanceID { set { instanceID = value; } }
        /// <summary>
        /// 日历ID
        /// </summary>
        public int CalendarID { set { this.calendarID = value; } }

        /// <summary>
        /// 周期
        /// </summary>
        public RepeatTypes RepeatType { set { repeatType = value; } }
        /// <summary>
        /// 是否永久周期
        /// 否,结束日期
        /// </summary>
        public bool RepeatForever { set { repeatForever = value; } }
        public DateTime EndRepeatDate { set { endRepeatDate = value; } }
        /// <summary>
        /// 一周开始时间
        /// 0,SUNDAY；1,MONDAY 5,FRIDAY
        /// </summary>
        public int WeekStart { set { weekStart = value; } }
        /// <summary>
        /// 次数周期
        /// </summary>
        public int RepeatCount { set { repeatCount = value; } }

        /// <summary>
        /// 周期类型:"day""week""month""year"
        /// </summary>
        public string Specifier { set { specifier = value; } }
        public int By_month_months { set { by_month_months = value; } }

        #region Advance
        /// <summary>
        /// 是否提醒
        /// </summary>
        public bool Alert { set { alert = value; } }

        //提醒时间
        public int AlertBefore { set { alertBefore = value; } }
        public int ReAlertBefore { set { reAlertBefore = value; } }

        //eventstatus
        public int EventStatus { set { eventStatus = value; } }
        #endregion
        /// <summary>
        /// 提醒时间
        /// </summary>
        public long AlarmTime { set { this.alarmTime = value; } }

        /// <summary>
        /// 原始日程ID
        /// </summary>
        public int OrigEventID { set { this.orig_event_id = value; } }
        /// <summary>
        /// 原始日程开始时间
        /// </summary>
        public long OrigStartDate { set { this.orig_start_date = value; } }
       
        /// <summary>
        /// Replaces the list object itself; it must not be null, since ToStream and FromStream call
        /// methods on whatever list is held here.
        /// </summary>
        public StreamDataList<Reminders> Reminders { set { this.reminders = value; } }
        /// <summary>
        /// The cancel and update lists are not serialized and, after Clone, are shared between the
        /// copy and its source.
        /// </summary>
        public StreamDataList<CalendarEventEntity> CancelEvents { set { this.cancelEventList = value; } }
        public StreamDataList<CalendarEventEntity> UpdateSimples { set { this.updateSimples = value; } }
        public RepeatRlue RepeatObj { set { this.repeatRlue = value; } }
        //开始结束日期
        public int StartSecond { set { startSecond = value; } }
        public int EndSecond { set { endSecond = value; } }
        public bool Haschange { set { _hasChange = value; } }
        //画日历颜色的变量它就是一个图片下表
        public int Lephone_Category { set { lephone_Category = value; } }
        public string Phone_Category { set { phone_Category = value; } }
        public string Exdate { set { this.exdate = value; } }
        private string exdate;

        /// <summary>
        /// One line of Calendar.dat: the start (the day alone for an all-day event)|the subject.
        /// </summary>
        public override string ToString()
        {
            // For an all-day event only year, month and day are written; otherwise 24-hour hours
            // and minutes follow after a space, and the subject comes after a single bar, so a
            // timed meeting yields yyyy-MM-dd HH:mm|Meeting with the numbers filled in.
            return start.ToString(all_day ? "yyyy-MM-dd" : "yyyy-MM-dd HH:mm") + "|" + summary;
        }

        public void ToStream(ByteWriter writer)
        {
            // Each Write call picks its overload from the field's static type, so changing a
            // field's type, for example int to long, changes the stream layout and FromStream must
            // read the matching type.
            writer.Write(rowid);
            writer.Write(calendarID);
            writer.Write(summary ?? string.Empty);
            writer.Write(location ?? string.Empty);
            writer.Write(description ?? string.Empty);
            // ToBinary packs the ticks together with the DateTimeKind, and FromBinary on the
            // reading side restores both, so local, UTC and unspecified times keep their kind.
            writer.Write(start.ToBinary());
            writer.Write(end.ToBinary());
            writer.Write(all_day);
            reminders.ToStream(writer);
        }

        /// <summary>
        /// Only the serialized subset is overwritten; every other field, such as timeZone, alert or
        /// the repeat settings, keeps whatever this instance already held.
        /// </summary>
        public void FromStream(ByteReader reader)
        {
            rowid = reader.ReadInt32();
            calendarID = reader.ReadInt32();
            summary = reader.ReadString();
            location = reader.ReadString();
            description = reader.ReadString();
            start = DateTime.FromBinary(reader.ReadInt64());
            end = DateTime.FromBinary(reader.ReadInt64());
            all_day = reader.ReadBoolean();
            // The list instance already held here is filled from the stream, so it must be
            // non-null before this call.
            reminders.FromStream(reader);
        }

        public object Clone()
        {
            // MemberwiseClone copies field values only: strings and DateTime values behave as
            // independent, but the reminders, cancel, update and repeat-rule objects are the same
            // instances in both copies.
            return MemberwiseClone();
        }
    }
}
