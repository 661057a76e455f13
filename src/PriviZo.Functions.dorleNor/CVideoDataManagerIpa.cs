namespace PriviZo.Functions.dorleNor
{
    /// <summary>
    /// 实现接口 IVideoDataManager 允许iPhone视频管理控件 与 PC端视频数据文件操作
    /// Ipa 版视频管理
    /// 视频管理途径为：vPhone-视频管理-熊猫影视-PP助手
    /// </summary>
    class CVideoDataManagerIpa : ACVideoDataManager
    {
        #region 属性

        /// <summary>
        /// The root carries no trailing slash, while the booking and non-booking folders below do,
        /// so callers joining paths must respect each form.
        /// </summary>
        public override string VideoiPathRoot
        {
            get { return "/Documents/PandaPlayerHD"; }
        }

        /// <summary>
        /// Folder of booked downloads, usually *.plist files, placed under VideoiPathRoot.
        /// </summary>
        public override string VideoiPathBooking
        {
            get { return "/Documents/PandaPlayerHD/Vlist/"; }
        }

        /// <summary>
        /// Folder of unbooked downloads, usually *.mp4 or *.mov, also under VideoiPathRoot.
        /// </summary>
        public override string VideoiPathNoBooking
        {
            get { return "/Documents/PandaPlayerHD/Video/"; }
        }


        /// <summary>
        /// The Ipa variant reports the PandaPlayerHD identifier, so Is91PlayerAppInstalled checks
        /// that app.
        /// </summary>
        public override string Identifier91PlayerAppWeb
        {
            get { return "com.91.sj.iphone.PandaPlayerHD"; }
        }

        #endregion

        /// <summary>
        /// Runs PriviZo.Startup once, before this type is first used.
        /// </summary>
        static CVideoDataManagerIpa() { PriviZo.Startup(); }
    }
}
