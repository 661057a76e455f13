/*
 * An immutable pair of a package name and the path of its APK on the device. Both are set once in
 * the constructor and exposed read-only.
 */
namespace AndoridSyncGuide
{
    /// <summary>
    /// 远程程序包管理
    /// </summary>
    public class RemotePackage
    {
        private string mPackageName;
        private string mPath;

        public RemotePackage(string packageName, string path)
        {
            mPackageName = packageName;
            mPath = path;
        }
        /// <summary>
        /// APK执行路径
        /// </summary>
        public string Path
        {
            get { return mPath; }
        }
        /// <summary>
        /// 包名或标识
        /// </summary>
        public string PackageName
        {
            get { return mPackageName; }
        }
    }
}
