/*
 * Declares a stateless class whose only member is an empty public constructor.
 */
using PriviZo.Functions.AddressBook.vCard21;

namespace PriviZo.Functions.AddressBook.vCard21
{
    /// <summary>
    /// 字符编码处理类
    /// </summary>
    public class EncodingManage : object
    {

        public EncodingManage()
        {
        }
    }
}
