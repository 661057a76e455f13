namespace PriviZo.Functions.TorleTo
{
    /// <summary>
    /// 课程类型
    /// </summary>
    public enum ECourseType
    {
        /// <summary>
        /// 普通课程
        /// </summary>
        CourseUsual = 1,
        /// <summary>
        /// VIP课程
        /// </summary>
        CourseVIP = 2,
        /// <summary>
        /// Values start at 1, so a default ECourseType of 0 matches no named member.
        /// </summary>
        CourseCommon = 3,
    }
}
