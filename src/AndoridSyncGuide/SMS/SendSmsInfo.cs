/*
 * Holds an SMS to send: its text, the target numbers and the ids of the sent messages. The success
 * flag can be changed only inside the class.
 */
using System.Collections.Generic;

namespace AndoridSyncGuide.SMS
{
    /// <summary>
    /// 发送短信信息
    /// </summary>
    internal class SendSmsInfo : IStreamData
    {
        private string context;
        private List<int> smsIdList;
        private List<string> numbers;
        private bool isSuccess;

        /// <summary>
        /// Both lists are created here and have no setters, so Numbers and SmsIdList are never null
        /// and callers add to them directly.
        /// </summary>
        public SendSmsInfo()
        {
            numbers = new List<string>();
            smsIdList = new List<int>();
        }

        public string Context
        {
            set { context = value; }
        }

        internal List<string> Numbers
        {
            get { return numbers; }
        }

        public bool IsSuccess
        {
            get { return isSuccess; }
        }

        public List<int> SmsIdList
        {
            get { return smsIdList; }
        }
    }
}
