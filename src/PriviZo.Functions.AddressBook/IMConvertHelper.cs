/*
 * Declares a class with no state and only an empty public constructor.
 */
namespace PriviZo.Functions.AddressBook
{
    /// <summary>
    /// 用于转换IM对象存储字符串类型与IM类型的帮助类
    /// </summary>
    public class IMConvertHelper
    {
        public IMConvertHelper()
        {
        }
    }
}
