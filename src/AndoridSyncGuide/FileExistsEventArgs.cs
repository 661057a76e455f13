/*
 * Raised when a transfer target already exists; a handler may rewrite either path or set Skip or
 * Cancel, both false at first.
 */
using System;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 目标文件已存在时的事件参数
    /// </summary>
    public class FileExistsEventArgs : EventArgs
    {
        private string local;
        private string remote;
        private bool skip = false;
        private bool cancel = false;

        /// <summary>
        /// Internal, so only code in this assembly creates these arguments.
        /// </summary>
        internal FileExistsEventArgs(string local, string remote)
        {
            this.local = local;
            this.remote = remote;
        }

        public string LocalPath { get { return local; } set { local = value; } }
        public string RemotePath { get { return remote; } set { remote = value; } }
        public bool Skip { get { return skip; } set { skip = value; } }
        public bool Cancel { get { return cancel; } set { cancel = value; } }
    }
}
