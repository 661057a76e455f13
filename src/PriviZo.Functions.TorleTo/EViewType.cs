namespace PriviZo.Functions.TorleTo
{
    /// <summary>
    /// 视图类型
    /// </summary>
    public enum EViewType
    {
        /// <summary>
        /// Values run 0 to 3 with no gaps, and the default is CourseStation.
        /// </summary>
        CourseStation = 0, // 课程站
        Downloading = 1, // 下载中
        Downloaded = 2, // 已下载
        CourseOnPhone = 3, // 手机课程
    }
}
