/*
 * Mutable label–value pair; the constructor's first argument becomes Label, its second Value.
 */
namespace SymbianDevice
{
    /// <summary>
    /// 名称和对应的值键值对
    /// </summary>
    public class NameValueItem
    {
        public string Value = null;
        public string Label = null;
        public NameValueItem(string label, string labelValue)
        {
            Value = labelValue;
            Label = label;
        }
    }
}
