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

        public List<SyncInterface> SyncList { get; }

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
    }
}
