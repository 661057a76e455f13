/*
 * Represents one SMS message that travels over the phone channel as five text columns. FromStream
 * parses the id, date, read flag, type and body and derives DateDisplay from the date; ToStream
 * writes the same five values back in that order. The owner, number, member name and state are
 * filled through setters by whoever builds the message, and ToString turns the message into a
 * single text line.
 */
using System;

namespace AndoridSyncGuide.SMS
{
    /// <summary>
    /// One SMS; Date returns the raw long value, which no shown code sets.
    /// </summary>
    public class SmsContext : IStreamData
    {
        private int action = 0;
        private int id;
        private bool read = false;
        private State state;
        private SmsType smsType;
        private DateTime dateTime;
        private long date;
        private string body;
        private string number;
        private string memberName;
        private OneNumberSmsInfo _owner;
        internal event DelSmsContextHander DelSmsContextEvent;
        public SmsContext()
        {}
        /// <summary>
        /// Links the message to its conversation.
        /// </summary>
        public SmsContext(OneNumberSmsInfo owner):this()
        {
            _owner = owner;
        }
        #region Properties

        public int Action
        {
            set { action = value; }
        }
        public string MemberName
        {
           set { memberName = value; }
        }
        public string Number
        {
            set { number = value; }
        }

        public State State
        {
           set { state = value; }
        }
       
      
        public OneNumberSmsInfo Owner
        {
           set { _owner = value; }
        }
        public string Body
        {
            set { body = value; }
        }

        public long Date
        {
            get
            {
                return date;
            }
        }
        /// <summary>
        /// Separate from Date and set by callers.
        /// </summary>
        public DateTime DateDisplay { get; set; }
        public SmsType SmsType
        {
            set { smsType = value; }
        }

        public int Id
        {
            set { id = value; }
        }
        public bool Read
        {
            set { read = value; }
        }
        #endregion

        // 每列以文本传送: _id, date, read, type, body
        public void FromStream(ByteReader reader)
        {
            id = Common.GetValue(reader.ReadString(), 0);
            date = Common.GetValue(reader.ReadString(), 0L);
            DateDisplay = AndroidSyncBase.FromPhoneTime(date);
            // Only the exact text "1" counts as read; ToStream writes "1" or "0", so a written
            // message reads back unchanged.
            read = reader.ReadString() == "1";
            // The number is cast without a check, so a type not defined in SmsType is kept as that
            // raw value.
            smsType = (SmsType)Common.GetValue(reader.ReadString(), 0);
            body = reader.ReadString();
        }

        public void ToStream(ByteWriter writer)
        {
            writer.Write(id.ToString());
            writer.Write(date.ToString());
            writer.Write(read ? "1" : "0");
            writer.Write(((int)smsType).ToString());
            // A null body is written as an empty string, so it reads back as empty rather than
            // null.
            writer.Write(body ?? string.Empty);
        }

        /// <summary>
        /// One line of SMS.dat: date|number|in or out|text.
        /// </summary>
        public override string ToString()
        {
            // Carriage returns are dropped and line feeds turned into spaces so a multi-line body
            // stays on one line; every type other than Inbox is written as out.
            return DateDisplay.ToString("yyyy-MM-dd HH:mm") + "|" + number + "|" + (smsType == SmsType.Inbox ? "in" : "out") + "|" + (body ?? string.Empty).Replace("\r", "").Replace("\n", " ");
        }
        }
}
