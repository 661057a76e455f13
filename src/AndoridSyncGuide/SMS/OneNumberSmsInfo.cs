/*
 * Holds the SMS messages of one number and conversation, and a LoadSmsInfo request for the
 * messages of such a conversation. OneNumberSmsInfo serializes only the thread id, number and
 * person id, all as strings, and reads them back in the same order. Its messages sit in
 * SmsContexts, which both constructors create. LoadSmsInfo writes the owner's thread id as a
 * 64-bit integer, -1 when there is no owner, then the isMore flag.
 */
namespace AndoridSyncGuide.SMS
{
    public class OneNumberSmsInfo : IStreamData
    {
        private bool isSuccess;
        private State state;
        private int messageCount;
        private string number;
        private string personId;
        private string personName;
        private string location;
        private SmsContexts smsContexts;
        private bool isLoad;
        /// <summary>
        /// -1 stands for "no conversation" until a value is set or read.
        /// </summary>
        private long _threadId = -1;
        internal event DelNumberSmsInfoHander DelNumberSmsInfoEvent;
        public OneNumberSmsInfo()
        {
            smsContexts = new SmsContexts();
        }
        public OneNumberSmsInfo(string number) : this()
        {
            this.number = number;
        }
        #region Properties


        public bool IsLoaded
        {
            set { isLoad = value; }
           
        }
        public State State
        {
           set { state = value; }
        }
        public string Location
        {
          set { location = value; }
        }
        public SmsContexts SmsContexts
        {
            get { return smsContexts; }
        }

        public string PersonId
        {
            set { personId = value; }
        }

        public string PersonName
        {
            set { personName = value; }
        }
        public string Number
        {
            get { return number; }
            set { number = value; }
        }
        public long ThreadId
        {
           get { return _threadId; }
           set { _threadId = value; }
        }

        public int MessageCount
        {
            set { messageCount = value; }
        }
        #endregion

        // 每列以文本传送: 会话, 号码, 联系人
        public void FromStream(ByteReader reader)
        {
            // The thread id arrives as text, so "42" gives 42. -1 is the default handed to
            // Common.GetValue.
            _threadId = Common.GetValue(reader.ReadString(), -1L);
            number = reader.ReadString();
            personId = reader.ReadString();
        }

        /// <summary>
        /// Nulls go out as empty strings, so a round trip turns a null number or person id into an
        /// empty one. The thread id is written as text, "-1" when unset.
        /// </summary>
        public void ToStream(ByteWriter writer)
        {
            writer.Write(_threadId.ToString());
            writer.Write(number ?? string.Empty);
            writer.Write(personId ?? string.Empty);
        }
    }

    public class LoadSmsInfo : IStreamData
    {
        private OneNumberSmsInfo owner;
        private bool isMore;
        public LoadSmsInfo(OneNumberSmsInfo owner,bool isMore)
        {
            this.owner = owner;
            this.isMore = isMore;
        }

        public LoadSmsInfo()
        {
        }

        // 请求: 会话, 是否继续载入
        public void ToStream(ByteWriter writer)
        {
            // Unlike OneNumberSmsInfo, this class sends the thread id as a long, not as text.
            writer.Write(owner == null ? -1L : owner.ThreadId);
            writer.Write(isMore);
        }

        public void FromStream(ByteReader reader)
        {
            // The fresh owner carries only the thread id read back; its other fields stay at their
            // defaults.
            owner = new OneNumberSmsInfo();
            owner.ThreadId = reader.ReadInt64();
            isMore = reader.ReadBoolean();
        }
    }
}
