/*
 * Holds the state for moving files over an AndroidInterface: events for progress, existing targets
 * and each finished file, task lists, and skip, cancel and byte-count fields. Constructing it
 * subscribes android_Connect to the interface's Connect event, so the interface keeps this object
 * referenced while it lives.
 */
using System;
using System.Collections.Generic;
using System.IO;
namespace AndoridSyncGuide
{
    /// <summary>
    /// 需手动连接设备才可使用
    /// </summary>
    public partial class FileTransfer
    {
        #region 公共变量和事件
        /// <summary>
        /// Static, so every FileTransfer instance shares one cache keyed by string.
        /// </summary>
        public static Dictionary<string, AndroidFileInfo> Cache = new Dictionary<string, AndroidFileInfo>();
        #endregion
        private AndroidInterface adb;
        //传输任务
        private List<string> srcFiles;
        private string destPath;
        private List<string> uploadRemotePaths;
        private List<FileInfo> uploadLocalPaths;
        private List<AndroidFileInfo> downloadRemotePaths;
        private List<string> downloadlocalPaths;

        /// <summary>
        /// 测试
        /// </summary>
        public event EventHandler<FileTransferProgressEventArgs> ReportProgress;
        /// <summary>
        /// 测试
        /// </summary>
        public event EventHandler<FileExistsEventArgs> FileExists;

        /// <summary>
        /// 传输完成后的通知事件
        /// </summary>
        public event EventHandler<AndroidTransferedEventArgs> EachTransfered;

        //记录状态
        private bool skip = false;
        private bool cancel = false;
        private long totalTransfered = 0; //传输字节数
        private long total = 100; //总字节数
        private int index = 0; //当前索引
        public FileTransfer(AndroidInterface android)
        {
            adb = android;
            android.Connect += new EventHandler(android_Connect);
        }

        public void Skip()
        {
            // Skip and Cancel only set flags; neither stops a transfer by itself.
            skip = true;
        }

        public void Cancel()
        {
            cancel = true;
        }
    }
}
