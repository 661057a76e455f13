using System;
using System.Collections.Generic;

namespace AndoridSyncGuide.SMS
{
    /// <summary>
    /// Conversations keyed by phone number; NumberDicName maps a number to a contact name.
    /// </summary>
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
        /// <summary>
        /// Stays false until it is set.
        /// </summary>
        private bool isSuccess = false;

        public bool IsSuccess
        {
            get { return isSuccess; }
            set { isSuccess = value; }
        }

        /// <summary>
        /// Operation code passed along with the list.
        /// </summary>
        public int Action
        {
            get { return action; }
            set { action = value; }
        }
    }
}
