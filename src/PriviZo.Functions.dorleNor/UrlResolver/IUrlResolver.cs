using System.Collections.Generic;
using PriviZo.Functions.dorleNor;

namespace PriviZo.Functions.dorleNor.UrlResolver
{
    /// <summary>
    /// 允许各种视频专辑解析
    /// </summary>
    public interface IUrlResolver
    {
        /// <summary>
        /// 根据Url解析出一个视频专辑的HTML源码
        /// </summary>
        List<CVideoInfo> Resove(string url);
    }
}
