/*
 * Holds the space figures of one device directory; its four properties only set the fields, and
 * nothing in the class reads them back.
 */
namespace AndoridSyncGuide
{
    /// <summary>
    /// 设备目录的空间信息
    /// </summary>
    public class AndroidSpaceInfo
    {
        private string mDirName = string.Empty;
        private int mTotal = 0;
        private int mUsed = 0;
        private int mAvailable = 0;

        public string DirName { set { mDirName = value; } }
        public int Total { set { mTotal = value; } }
        public int Used { set { mUsed = value; } }
        public int Available { set { mAvailable = value; } }
    }
}
