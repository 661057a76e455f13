/*
 * Supplies the shared base for one sync item that writes phone data to files in a temporary
 * folder. A subclass overrides Export or Import, reports progress through ReportProgress and
 * finishes through Completed, which raise SyncProgress and SyncCompleted with the item name as
 * text. WriteLines writes output into the temporary folder and FromPhoneTime converts phone
 * timestamps. The two event-args classes carry step counts with cancel and interrupt flags, and
 * the outcome with any exception.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace AndoridSyncGuide
{
    public class SyncProgressEventArgs : EventArgs
    {
        private int step;
        private int total;
        private bool cancel;
        private string text;
        private bool interrupt;

        /// <summary>
        /// Defaults: step and total 0, empty text, not cancelled, not interrupted.
        /// </summary>
        public SyncProgressEventArgs()
            : this(0, 0, string.Empty)
        {
        }

        public SyncProgressEventArgs(int step, int total, string text)
            : this(step, total, text, false)
        {
        }

        public SyncProgressEventArgs(int step, int total, string text, bool interrupt)
        {
            this.step = step;
            this.total = total;
            this.text = text;
            cancel = false;
            this.interrupt = interrupt;
        }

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
            get { return text; }
            set { text = value; }
        }

        public bool Interrupt
        {
            set { interrupt = value; }
        }
    }

    public class SyncCompletedEventArgs : EventArgs
    {
        private string text;
        private bool isCancel;
        private Exception lastErr;

        public SyncCompletedEventArgs()
            : this(false)
        {
        }

        public SyncCompletedEventArgs(string text)
            : this(text, false, null)
        {
        }

        /// <summary>
        /// Empty text and no exception; through this constructor the parameterless one also means
        /// not cancelled.
        /// </summary>
        public SyncCompletedEventArgs(bool cancel)
            : this(string.Empty, cancel, null)
        {
        }

        public SyncCompletedEventArgs(string text, bool cancel, Exception ex)
        {
            this.text = text;
            isCancel = cancel;
            lastErr = ex;
        }

        public string Text
        {
            get { return text; }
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
    }

    public class AndroidSyncBase : SyncInterface
    {
        private string m_SyncItemName;
        private AndroidDeviceHelper _androidHelper;
        internal AndroidInterface m_android = null;
        protected string m_tmpFolder = string.Empty;

        public AndroidSyncBase(AndroidDeviceHelper androidHelper, AndroidInterface adb, string tmpFolder, string SyncName)
        {
            _androidHelper = androidHelper;
            m_SyncItemName = SyncName;
            m_android = adb;
            m_tmpFolder = tmpFolder;
        }

        public event EventHandler<SyncProgressEventArgs> SyncProgress;
        public event EventHandler<SyncCompletedEventArgs> SyncCompleted;

        public virtual bool Export()
        {
            // The base item reports a NotSupportedException through SyncCompleted and returns
            // false, so an item without an override shows as failed.
            return Completed(new NotSupportedException());
        }

        /// <summary>
        /// 报告本项的进度
        /// </summary>
        protected void ReportProgress(int step, int total)
        {
            // The text is always the item name; a call with 3 and 10 means three of ten steps
            // done.
            if (SyncProgress != null) SyncProgress(this, new SyncProgressEventArgs(step, total, m_SyncItemName));
        }

        /// <summary>
        /// 报告本项完成; error 为 null 表示成功
        /// </summary>
        protected bool Completed(Exception error)
        {
            // IsCancel is always false here; handlers run on the calling thread before the result
            // is returned, and the result is true only when error is null.
            if (SyncCompleted != null) SyncCompleted(this, new SyncCompletedEventArgs(m_SyncItemName, false, error));
            return error == null;
        }

        /// <summary>
        /// 写出导出文件, 每条记录一行
        /// </summary>
        protected void WriteLines(string fileName, IEnumerable<string> lines)
        {
            // Creates or overwrites the file in the temporary folder; UTF8Encoding(false) writes
            // no byte-order mark.
            File.WriteAllLines(Path.Combine(m_tmpFolder, fileName), lines, new UTF8Encoding(false));
        }

        /// <summary>
        /// The phone keeps times as milliseconds since 1970 (UTC).
        /// </summary>
        internal static DateTime FromPhoneTime(long milliseconds)
        {
            // Example: 90000 ms is one and a half minutes after the Unix epoch, shown in this
            // machine's time zone; values outside DateTimeOffset's range throw.
            return DateTimeOffset.FromUnixTimeMilliseconds(milliseconds).LocalDateTime;
        }

        public virtual bool Import()
        {
            // Unlike Export, the base Import raises no event.
            return false;
        }

        public string SyncItemName
        {
            get { return m_SyncItemName; }
        }
    }
}
