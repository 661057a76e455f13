/*
 * Sets up the book sync item under AndroidSyncBase, keeping the device interface and temp folder
 * and building a History over that same interface.
 */
namespace AndoridSyncGuide
{
	public class BookSync: AndroidSyncBase
    {
        private FileTransfer fileTransfer;
        private AndroidInterface adb;
        private History history;
        /// <summary>
        /// Static, so one flag is shared by every BookSync instance.
        /// </summary>
        public static bool isCancel = false;
        private string message = string.Empty;
        private string tmpFolderPath = string.Empty; //缓存文件路径：load阶段存放数据的文件

        internal BookSync(AndroidDeviceHelper androidHelper, AndroidInterface android, string tmpFolder, string SyncName)
            : base(androidHelper, android, tmpFolder, SyncName)
        {
            this.adb = android;
            this.tmpFolderPath = tmpFolder;
            history = new History(adb);

        }

        private void fileTransfer_EachTransfered(object sender, AndroidTransferedEventArgs e)
        {
           
        }

    }
}
