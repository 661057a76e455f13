namespace PriviZo.Functions.dorleNor
{
    /// <summary>
    /// 实现接口 IVideoDataManager 允许iPhone视频管理控件 与 PC端视频数据文件操作
    /// Pxl 版视频管理
    /// 视频管理途径为：vPhone-视频管理-Hulu|91视频-91播放器PC端
    /// </summary>
    class CVideoDataManagerPxl : ACVideoDataManager
    {
        /// <summary>
        /// Only the app identifier is overridden; the on-device paths stay those of
        /// ACVideoDataManager.
        /// </summary>
        public override string Identifier91PlayerAppWeb
        {
            get { return "com.91.sj.iphone.91Player"; }
        }

        /// <summary>
        /// Runs PriviZo.Startup once, before this type is first used.
        /// </summary>
        static CVideoDataManagerPxl() { PriviZo.Startup(); }
    }
}
