using System.ComponentModel;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 文件传输进度的事件参数
    /// </summary>
    public class FileTransferProgressEventArgs : CancelEventArgs
    {
        private string mLocal;
        private string mRemote;
        private int mPercents = 0;
        private int mTotalPercent = 0;
        private string mDescription = string.Empty;
        private bool mSkip = false;

        /// <summary>
        /// percents is for the current file and totalPercent for the whole job.
        /// </summary>
        internal FileTransferProgressEventArgs(string local, string remote, int percents, int totalPercent)
        {
            mLocal = local;
            mRemote = remote;
            mPercents = percents;
            mTotalPercent = totalPercent;
        }

        public string LocalPath { get; }
        public string RemotePath { get; }
        public int Percents { get; }
        public int TotalPercent { get; }
        public string Description { set { mDescription = value; } }
        /// <summary>
        /// Skip passes over this file only; Cancel from the base class stops the whole transfer.
        /// </summary>
        public bool Skip { set { mSkip = value; } }
    }
}
