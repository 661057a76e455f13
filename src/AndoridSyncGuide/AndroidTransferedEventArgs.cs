/*
 * Reports the outcome of one file transfer; the local and remote paths are fixed at construction.
 */
using System;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 传输文件之后的事件参数
    /// </summary>
    public class AndroidTransferedEventArgs : EventArgs
    {
        public AndroidTransferedEventArgs(string localPath, string remotePath, TransferResult result)
        {
            //文件传输成功或失败的通知
            this.localPath = localPath;
            this.remotePath = remotePath;
            this.result = result;
        }
        private string localPath;
        public string LocalPath { get { return localPath; } }

        private string remotePath;
        public string RemotePath { get { return remotePath; } }

        private TransferResult result;
        /// <summary>
        /// Result alone has a setter, so a handler may change the outcome after the object is
        /// built.
        /// </summary>
        public TransferResult Result { get { return result; } set { result = value; } }
    }
}
