namespace PriviZo.Functions.AddressBook
{
    /// <summary>
    /// 标签key的属性
    /// </summary>
    public class LableKeyType
    {
        /// <summary>
        /// 家庭电话
        /// </summary>
        public const string Home = "HOME";
        /// <summary>
        /// 工作电话
        /// </summary>
        public const string Work = "WORK";
        /// <summary>
        /// 其他电话
        /// </summary>
        public const string Other = "OTHER";
        /// <summary>
        /// 自定义标签
        /// </summary>
        public const string Custom = "CUSTOM";
        /// <summary>
        /// 寻呼
        /// </summary>
        public const string Pager = "PAGER";
        /// <summary>
        /// 移动电话
        /// </summary>
        public const string Mobile = "MOBILE";
        /// <summary>
        /// 纪念日
        /// </summary>
        public const string Anniversary = "ANNIVERSARY";
    }
}
