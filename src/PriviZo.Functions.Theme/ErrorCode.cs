namespace PriviZo.Functions.Theme
{
    /// <summary>
    /// 错误代码—全局
    /// </summary>
    public enum ErrorCode
    {
        /// <summary>
        /// Right is zero, so codes after it count up from one in declared order.
        /// </summary>
        Right=0,//操作正确的
        XmlError,//Xml错误
        ReadPhoneIconInfoError,//解析配置文件错误
        FileNotExists//文件没有找到
    }
}
