/*
 * Maps a phone number to its OneNumberSmsInfo and is filled from the phone's answer to an sms
 * query. The reply is a row count followed by the rows, each with its columns in the order of
 * COLUMNS. Rows are grouped by number, and each becomes an SmsContext under its number's entry.
 * ToStream writes the same layout back, one row per message.
 */
using System;
using System.Collections.Generic;

namespace AndoridSyncGuide.SMS
{
    public class SmsInfoDictionary : Dictionary<string, OneNumberSmsInfo>, IStreamData
    {
        private int action = 0;
        private Dictionary<string, string> numberDicName;
        internal event LoadNameCompletedEventHandler LoadNameCompletedEvent;

        public Dictionary<string, string> NumberDicName
        {
            get { return numberDicName; }
            set { numberDicName = value; }
        }
        private bool isSuccess = false;

        public bool IsSuccess
        {
            get { return isSuccess; }
            set { isSuccess = value; }
        }

        public int Action
        {
            get { return action; }
            set { action = value; }
        }

        /// <summary>
        /// The sms columns that a query asks for: first those of the number, then those of the message.
        /// </summary>
        internal static readonly string[] COLUMNS = { "thread_id", "address", "person", "_id", "date", "read", "type", "body" };

        /// <summary>
        /// 查询结果: 行数, 然后每行各列 (COLUMNS 的顺序), 按号码归入各自的会话
        /// </summary>
        public void FromStream(ByteReader reader)
        {
            this.Clear();
            // Example: rows for the numbers A, B, A give two entries, and A holds two messages
            // with MessageCount 2.
            for (int count = reader.ReadInt32(); count > 0; count--)
            {
                OneNumberSmsInfo row = new OneNumberSmsInfo();
                row.FromStream(reader);
                OneNumberSmsInfo info;
                // The first row for a number becomes the entry. Later rows for that number only
                // add a message, and their own thread id and person id are dropped.
                if (!this.TryGetValue(row.Number, out info))
                {
                    info = row;
                    this[row.Number] = info;
                }
                SmsContext sms = new SmsContext(info);
                sms.FromStream(reader);
                // Each message takes the number of the entry it is filed under.
                sms.Number = info.Number;
                info.SmsContexts.Add(sms);
                info.MessageCount = info.SmsContexts.Count;
            }
            // Set only after every row has been read, so an exception while reading leaves it as
            // it was.
            isSuccess = true;
        }

        public void ToStream(ByteWriter writer)
        {
            int count = 0;
            // The count written is the number of messages, not of numbers, because each message
            // goes out as its own row with the owner's fields repeated.
            foreach (OneNumberSmsInfo info in this.Values) count += info.SmsContexts.Count;
            writer.Write(count);
            foreach (OneNumberSmsInfo info in this.Values)
            {
                foreach (SmsContext sms in info.SmsContexts)
                {
                    info.ToStream(writer);
                    sms.ToStream(writer);
                }
            }
        }
    }
}
