/*
 * One vCard element held in public fields: a name, optional parameters and a value. Each of the
 * four constructors sets a different subset. A field that a constructor leaves out keeps its
 * default, so NodeValue stays empty and Parameters stays null.
 */
namespace PriviZo.Functions.AddressBook.vCard21
{
	/// <summary>
	/// 元素
	/// </summary>
    public class VNode
    {
        /// <summary>
        /// 元素的名称
        /// </summary>
        public string NodeName = string.Empty;

        /// <summary>
        /// 元素的值
        /// </summary>
        public string NodeValue = string.Empty;

        /// <summary>
        /// 参数
        /// </summary>
        public string[] Parameters;

        public VNode(string nodeName)
        {
            NodeName = nodeName;
        }

        /// <summary>
        /// A literal null as the second argument matches both this overload and the string one, so
        /// such a call needs a cast to choose between them.
        /// </summary>
        public VNode(string nodeName, string[] parameters)
        {
            NodeName = nodeName;
            Parameters = parameters;
        }

        public VNode(string nodeName, string nodeValue)
        {
            NodeName = nodeName;
            NodeValue = nodeValue;
        }

        public VNode(string nodeName, string[] parameters, string nodeValue)
        {
            NodeName = nodeName;
            Parameters = parameters;
            NodeValue = nodeValue;
        }
    }
}
