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

        /// <summary>
        /// A null or empty folder leaves TmpFolder as String.Empty and creates nothing on disk.
        /// </summary>
        public SyncManager(string tmpFolder)
        {
            if (String.IsNullOrEmpty(tmpFolder)) return;

            this.tmpFolder = tmpFolder;
            // The directory is created only when missing, so an existing folder and its contents
            // are kept.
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
            // Raised with this manager as sender, so subscribers see the SyncManager rather than
            // the original source.
            if (MobileConnect != null) MobileConnect(this, e);
        }
        #endregion

   
    }
}
