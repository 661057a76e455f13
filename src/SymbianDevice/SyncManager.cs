/*
 * Runs a list of SyncInterface items one after another in either direction and reports to
 * subscribers through events. Callers fill SyncList, subscribe, and then call Import or Export,
 * which run DoSync on the calling thread. The constructor records the folder and creates it when
 * missing. A null or empty folder leaves TmpFolder empty and creates nothing.
 */
using System;
using System.Collections.Generic;
using SymbianDevice.Utils;
using System.Timers;
using System.IO;

namespace SymbianDevice
{
    public class SyncManager
    {
        private string tmpFolder = String.Empty;

        public event EventHandler<MobileConnectEventArgs> MobileConnect;

        public event EventHandler<SyncProgressEventArgs> SyncMainProgress;
        public event EventHandler<SyncCompletedEventArgs> SyncMainCompleted;

        public event EventHandler<SyncProgressEventArgs> SyncSubProgress;
        public event EventHandler<SyncCompletedEventArgs> SyncSubCompleted;

        private List<SyncInterface> m_SyncList = new List<SyncInterface>();
        public string TmpFolder
        {
            get { return tmpFolder; }
        }

        private enum SyncOption
        {
            Import,
            Export
        }

        public List<SyncInterface> SyncList
        {
            get { return m_SyncList; }
        }

        public SyncManager(string tmpFolder)
        {
            if (String.IsNullOrEmpty(tmpFolder)) return;

            this.tmpFolder = tmpFolder;
            if (!Directory.Exists(tmpFolder)) Directory.CreateDirectory(tmpFolder);
        }

        #region 操作事件
        /// <summary>
        /// 手机连接事件
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Symbian_MobileConnect(object sender, MobileConnectEventArgs e)
        {
            if (MobileConnect != null) MobileConnect(this, e);
        }
        #endregion

        /// <summary>
        /// Exports each item of SyncList in order (see DoSync).
        /// </summary>
        public void Export()
        {
            DoSync(SyncOption.Export);
        }

        /// <summary>
        /// Imports each item of SyncList in order (see DoSync).
        /// </summary>
        public void Import()
        {
            DoSync(SyncOption.Import);
        }

        /// <summary>
        /// SyncMainProgress before each item (a handler that sets Cancel stops the run), the item's
        /// own progress as SyncSubProgress, SyncSubCompleted after it (LastErr set when it failed,
        /// and the others go on), and SyncMainCompleted at the end.
        /// </summary>
        private void DoSync(SyncOption option)
        {
            for (int i = 0; i < m_SyncList.Count; i++)
            {
                // The first argument is i, counted from zero: three items report 0, 1 and 2
                // against 3. The end of the run is signalled by SyncMainCompleted.
                SyncProgressEventArgs progress = new SyncProgressEventArgs(i, m_SyncList.Count, string.Empty);
                if (SyncMainProgress != null) SyncMainProgress(this, progress);
                // A handler sets Cancel on this same object, so reading it right after the raise
                // sees the choice. Completion is then raised with true, and the remaining items
                // are skipped.
                if (progress.Cancel)
                {
                    if (SyncMainCompleted != null) SyncMainCompleted(this, new SyncCompletedEventArgs(true));
                    return;
                }
                SyncInterface item = m_SyncList[i];
                Exception error = null;
                // Attached for this item's run only, so only the running item's progress is
                // relayed.
                item.SyncProgress += Item_SyncProgress;
                try
                {
                    if (!(option == SyncOption.Export ? item.Export() : item.Import()))
                    {
                        // A false return counts as failure just like a thrown exception; both
                        // reach SyncSubCompleted as its error, and the loop moves on.
                        error = new InvalidOperationException(item.GetType().Name + ": the phone did not answer");
                    }
                }
                catch (Exception ex)
                {
                    error = ex;
                }
                // Placed after the try, so the handler comes off whether the item returned or
                // threw.
                item.SyncProgress -= Item_SyncProgress;
                if (SyncSubCompleted != null) SyncSubCompleted(this, new SyncCompletedEventArgs(string.Empty, false, error));
            }
            if (SyncMainCompleted != null) SyncMainCompleted(this, new SyncCompletedEventArgs(false));
        }

        /// <summary>
        /// The sender is replaced by this manager, so sub-progress handlers receive the manager
        /// rather than the item.
        /// </summary>
        private void Item_SyncProgress(object sender, SyncProgressEventArgs e)
        {
            if (SyncSubProgress != null) SyncSubProgress(this, e);
        }
    }
}
