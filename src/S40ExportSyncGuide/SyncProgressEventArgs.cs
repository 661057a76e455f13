/*
 * Event data for one progress update: a step out of a total, a text, an interrupt flag, and a
 * Cancel flag that every constructor clears. All five can be changed after construction.
 */
using System;

namespace S40ExportSyncGuide
{
    /// <summary>
    /// 更新进度时触发事件的参数
    /// </summary>
    public class SyncProgressEventArgs : EventArgs
    {
        /// <summary>
        /// 更新进度时触发事件的参数--进度序号
        /// </summary>
        private int step;
        public int Step
        {
            get { return step; }
            set { step = value; }
        }
        /// <summary>
        /// 更新进度时触发事件的参数--进度总数
        /// </summary>
        private int total;
        public int Total
        {
            get { return total; }
            set { total = value; }
        }
        private bool cancel;
        public bool Cancel
        {
            get { return cancel; }
            set { cancel = value; }
        }
        /// <summary>
        /// 更新进度时触发事件的参数--进度描述
        /// </summary>
        private string text;
        public string Text
        {
            get { return text; }
            set { text = value; }
        }
        /// <summary>
        /// 更新进度时触发事件的参数--是否中断
        /// </summary>
        private bool interrupt;
        public bool Interrupt
        {
            get { return interrupt; }
            set { interrupt = value; }
        }

        /// <summary>
        /// This gives step 0 of total 0, so a percentage such as Step * 100 / Total needs a guard
        /// against a Total of 0; with 3 of 12 it is 25.
        /// </summary>
        public SyncProgressEventArgs()
            : this(0, 0, string.Empty)
        { }

        /// <summary>
        /// Interrupt defaults to false.
        /// </summary>
        public SyncProgressEventArgs(int step, int total, string text)
            : this(step, total, text, false)
        { }

        public SyncProgressEventArgs(int step, int total, string text, bool interrupt)
        {
            this.step = step;
            this.total = total;
            this.text = text;
            // Cancel has no constructor parameter, so it starts false whatever the caller passes.
            this.cancel = false;
            this.interrupt = interrupt;
        }
    }
}
