/*
 * Carries the progress of one transfer: the base class keeps the paths and the result, and this
 * class adds the total and transferred byte counts given at construction.
 */
namespace AndoridSyncGuide
{
    /// <summary>
    /// 主要用来输出当前传输的进度信息
    /// </summary>
    public delegate void TransferProgressHandle(object sender, AndroidTransferEventArgs args);
    public class AndroidTransferEventArgs : AndroidTransferedEventArgs
    {
        /// <summary>
        /// Both counts are stored as passed, and either can be replaced later through its setter.
        /// </summary>
        public AndroidTransferEventArgs(string localPath, string remotePath, long total, long transfered,TransferResult result)
            : base(localPath, remotePath, result)
        {
            this.total = total;
            this.transfered = transfered;
        }
        private bool cancel = false;
        public bool Cancel { set { cancel = value; } }

        private long total;
        public long Total { set { total = value; } }

        private long transfered;
        public long Transfered { set { transfered = value; } }

        public int Percent { get; }
    }
}
