/*
 * Progress report for one file transfer: the paths and the file and overall percentages are fixed
 * at construction, while Description, Skip and the inherited Cancel can be set by a handler.
 */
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
        /// <summary>
        /// Starts empty rather than null.
        /// </summary>
        private string mDescription = string.Empty;
        private bool mSkip = false;

        /// <summary>
        /// Internal constructor; the percentages are stored as passed, with no clamping to 0..100.
        /// </summary>
        internal FileTransferProgressEventArgs(string local, string remote, int percents, int totalPercent)
        {
            mLocal = local;
            mRemote = remote;
            mPercents = percents;
            mTotalPercent = totalPercent;
        }

        public string LocalPath { get { return mLocal; } }
        public string RemotePath { get { return mRemote; } }
        public int Percents { get { return mPercents; } }
        public int TotalPercent { get { return mTotalPercent; } }
        public string Description { get { return mDescription; } set { mDescription = value; } }
        public bool Skip { get { return mSkip; } set { mSkip = value; } }
    }
}
