/*
 * Event-argument types for sync operations. SyncProgressEventArgs carries a step out of a total, a
 * text, a cancel flag and an interrupt flag, and SMSSync raises it with step i+1 of its item
 * count. SyncCompletedEventArgs carries a completion text, whether the work was cancelled, and the
 * exception that ended it. Text and Interrupt can be set but not read back.
 */
using System;
using SymbianDevice.SMS;

namespace SymbianDevice
{
    public class SyncProgressEventArgs : EventArgs
    {
        /// <summary>
        /// Gives step 0 of total 0 with empty text. It goes through the three-argument constructor,
        /// which passes interrupt as false.
        /// </summary>
        public SyncProgressEventArgs()
            : this(0,0, string.Empty) 
        {
        }

        public SyncProgressEventArgs(int step, int total, string text):
            this(step, total, text, false)
        {
        }

        public SyncProgressEventArgs(int step, int total, string text, bool interrupt)
        {
            this.step = step;
            this.total = total;
            this.text = text;
            // Cancel starts false after every constructor, so only a handler setting the property
            // turns it on.
            this.cancel = false;
            this.interrupt = interrupt;
        }

        #region 属性
        private int step;
        private int total;
        private bool cancel;
        private string text;
        private bool interrupt;

        public int Step
        {
            get { return step; }
            set { step = value; }
        }

        public int Total
        {
            get { return total; }
            set { total = value; }
        }

        public bool Cancel
        {
            get { return cancel; }
            set { cancel = value; }
        }

        public string Text
        {
            set { text = value; }
        }

        public bool Interrupt
        {
            set { interrupt = value; }
        }
        #endregion
    }

    public class SyncCompletedEventArgs : EventArgs
    {
        public SyncCompletedEventArgs()
            : this(false)
        {
        }

        public SyncCompletedEventArgs(string text)
            : this(text, false, null)
        {
        }

        public SyncCompletedEventArgs(bool cancel)
            : this(string.Empty, cancel, null)
        {
        }

        /// <summary>
        /// Every shorter constructor ends here. The parameterless one gives empty text, not
        /// cancelled and no exception. The text-only one gives not cancelled and a null exception.
        /// </summary>
        public SyncCompletedEventArgs(string text, bool cancel, Exception ex)
        {
            this.text = text;
            this.isCancel = cancel;
            this.lastErr = ex;
        }

        #region 属性
        private string text;
        private bool isCancel;
        private Exception lastErr;

        public string Text
        {
            set { text = value; }
        }

        public bool IsCancel
        {
            get { return isCancel; }
            set { isCancel = value; }
        }

        public Exception LastErr
        {
            get { return lastErr; }
            set { lastErr = value; }
        }
        #endregion
    }
}
