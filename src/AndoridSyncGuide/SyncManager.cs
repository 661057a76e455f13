/*
 * Runs a list of sync items one after another on the calling thread, either importing or
 * exporting. Before each item SyncMainProgress gets its index, the count and its name, and a
 * handler setting Cancel ends the run with SyncMainCompleted(true). While an item runs, its
 * progress and completion events are forwarded, and after the last one SyncMainCompleted reports
 * false.
 */
using System;
using System.Collections.Generic;
using System.IO;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 同步任务管理
    /// </summary>
    public partial class SyncManager
    {
        public event EventHandler<ConnectEventArgs> AndroidConnect;
        public event EventHandler<SyncProgressEventArgs> SyncMainProgress;
        public event EventHandler<SyncCompletedEventArgs> SyncMainCompleted;
        public event EventHandler<SyncProgressEventArgs> SyncSubProgress;
        public event EventHandler<SyncCompletedEventArgs> SyncSubCompleted;

        private string tmpFolder = string.Empty;
        private List<SyncInterface> m_SyncList = new List<SyncInterface>();

        public List<SyncInterface> SyncList { get { return m_SyncList; } }

        public SyncManager(string tmpFolder)
        {
            // A null or empty folder returns early: tmpFolder stays empty and no directory is
            // made.
            if (string.IsNullOrEmpty(tmpFolder))
                return;

            this.tmpFolder = tmpFolder;
            if (!Directory.Exists(tmpFolder))
                Directory.CreateDirectory(tmpFolder);
        }

        public void Import()
        {
            DoSync(true);
        }

        /// <summary>
        /// Exports each item of the list in turn; one that fails does not stop the others.
        /// </summary>
        public void Export()
        {
            DoSync(false);
        }

        // 逐项导入或导出, 报告总进度; 各项的进度与结果转给 SyncSubProgress / SyncSubCompleted
        private void DoSync(bool import)
        {
            for (int i = 0; i < m_SyncList.Count; i++)
            {
                SyncInterface sync = m_SyncList[i];
                AndroidSyncBase item = sync as AndroidSyncBase;
                // The index is zero-based, so the second of three items reports 1 of 3; items not
                // derived from AndroidSyncBase get an empty name.
                SyncProgressEventArgs progress = new SyncProgressEventArgs(i, m_SyncList.Count, item == null ? string.Empty : item.SyncItemName);
                if (SyncMainProgress != null) SyncMainProgress(this, progress);
                if (progress.Cancel)
                {
                    if (SyncMainCompleted != null) SyncMainCompleted(this, new SyncCompletedEventArgs(true));
                    return;
                }
                // Subscribed only for this item's run and removed in finally, even when it throws,
                // so repeated runs do not stack handlers.
                sync.SyncProgress += sync_SyncProgress;
                sync.SyncCompleted += sync_SyncCompleted;
                try
                {
                    if (import) sync.Import();
                    else sync.Export();
                }
                finally
                {
                    sync.SyncProgress -= sync_SyncProgress;
                    sync.SyncCompleted -= sync_SyncCompleted;
                }
            }
            if (SyncMainCompleted != null) SyncMainCompleted(this, new SyncCompletedEventArgs(false));
        }

        private void sync_SyncProgress(object sender, SyncProgressEventArgs e)
        {
            // Forwards the item's own sender, not the manager, so subscribers can tell which item
            // reported.
            if (SyncSubProgress != null) SyncSubProgress(sender, e);
        }

        private void sync_SyncCompleted(object sender, SyncCompletedEventArgs e)
        {
            if (SyncSubCompleted != null) SyncSubCompleted(sender, e);
        }
    }
}
