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

        /// <summary>
        /// A null or empty folder leaves tmpFolder empty and creates nothing.
        /// </summary>
        public SyncManager(string tmpFolder)
        {
            if (string.IsNullOrEmpty(tmpFolder))
                return;

            this.tmpFolder = tmpFolder;
            // The folder is created if missing, so later sync stages can write to it.
            if (!Directory.Exists(tmpFolder))
                Directory.CreateDirectory(tmpFolder);
        }

        /// <summary>
        /// Import runs the same DoSync path with the import flag set.
        /// </summary>
        public void Import()
        {
            DoSync(true);
        }

        // 逐项导入或导出, 报告总进度
        private void DoSync(bool import)
        {
            for (int i = 0; i < m_SyncList.Count; i++)
            {
                SyncProgressEventArgs progress = new SyncProgressEventArgs(i, m_SyncList.Count, string.Empty);
                if (SyncMainProgress != null) SyncMainProgress(this, progress);
                if (progress.Cancel)
                {
                    if (SyncMainCompleted != null) SyncMainCompleted(this, new SyncCompletedEventArgs(true));
                    return;
                }
                if (import) m_SyncList[i].Import();
                else m_SyncList[i].Export();
            }
            if (SyncMainCompleted != null) SyncMainCompleted(this, new SyncCompletedEventArgs(false));
        }
    }
}
