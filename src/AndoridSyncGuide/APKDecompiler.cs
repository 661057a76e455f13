using System;
using System.Drawing;


namespace AndoridSyncGuide
{
    public class APKDecompiler : IPackageInfo
    {
        #region 属性

        private System.Drawing.Image mIcon;
        /// <summary>
        /// 获取程序包的临时文件存储目录
        /// </summary>
        public string TempPath
        {
            // Write-only: the value goes into mTempPath, and nothing outside the class can read it
            // back.
            set { mTempPath = value; }
        }

        public string PackageName
        { get { return mPackageName; } }

        public string VersionCode
        { get { return mVersionCode; } }

        public string Version
        { get { return mVersion; } }

        public System.Drawing.Image Icon
        { get { return mIcon; } }

        public AXmlDecompiler Parser
        { get { return mParser; } }

        #endregion

        #region "字段"

        /// <summary>
        /// Each string starts empty rather than null, so the getters return an empty string until a
        /// value is filled in.
        /// </summary>
        private string mTempPath = string.Empty;
        private string mPackageName = string.Empty;
        private string mVersionCode = string.Empty;
        private string mVersion = string.Empty;

        private AXmlDecompiler mParser = null;


        #endregion

        #region "构造函数"
        public APKDecompiler()
        {
        }

        #endregion
    }
}
