/*
 * Event data for the end of a run: a text, whether the run was cancelled, and the exception that
 * stopped it, if any. All three can be set after construction.
 */
using System;

namespace S40ExportSyncGuide
{
    /// <summary>
    /// 进度完成时触发事件的参数
    /// </summary>
    public class SyncCompletedEventArgs : EventArgs
    {
        /// <summary>
        /// 进度完成时触发事件的参数--进度描述
        /// </summary>
        private string text;
        public string Text
        {
            get { return text; }
            set { text = value; }
        }
        /// <summary>
        /// 进度完成时触发事件的参数--是否取消
        /// </summary>
        private bool isCancel;
        public bool IsCancel
        {
            get { return isCancel; }
            set { isCancel = value; }
        }
        /// <summary>
        /// 进度完成时触发事件的参数--导出异常
        /// </summary>
        private Exception lastErr;
        public Exception LastErr
        {
            get { return lastErr; }
            set { lastErr = value; }
        }
        /// <summary>
        /// Not cancelled, with empty text and no error.
        /// </summary>
        public SyncCompletedEventArgs()
            : this(false)
        { }
        /// <summary>
        /// Text only, with IsCancel false and LastErr null.
        /// </summary>
        public SyncCompletedEventArgs(string text)
            : this(text, false, null)
        { }
        /// <summary>
        /// Text is string.Empty rather than null, so handlers can show it without a null check.
        /// </summary>
        public SyncCompletedEventArgs(bool cancel)
            : this(string.Empty, cancel, null)
        { }
        public SyncCompletedEventArgs(string text, bool cancel, Exception ex)
        {
            this.text = text;
            this.isCancel = cancel;
            this.lastErr = ex;
        }
    }
}
