
namespace PriviZo.Functions.dorleNor
{
    /// <summary>
    /// 放行PC端视频 属性定义文件
    /// 对属性文件进行解析
    /// </summary>
    public class CFileAnalyse
    {
        /// <summary>
        /// Holds the manager the parsed attribute file is applied to; it starts null, so it must be
        /// assigned before use.
        /// </summary>
        private IVideoDataManager objVideoDataManager = null;

        /// <summary>
        /// Every class here calls PriviZo.Startup in its static constructor, so startup runs
        /// before the type is first used.
        /// </summary>
        static CFileAnalyse() { PriviZo.Startup(); }
    }
}
