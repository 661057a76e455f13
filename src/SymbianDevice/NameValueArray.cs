/*
 * Keeps label–value pairs in an ordered list, read by position through Count and the indexer. The
 * constructor must create internalArray before calling Add with the first pair.
 */
using System.Collections.Generic;
using System.Collections;


namespace SymbianDevice
{
    /// <summary>
    /// 名称-值对数组
    /// </summary>
    public partial class NameValueArray : IEnumerable
    {
        protected List<NameValueItem> internalArray = null;
        private Hashtable htLabelIndex = new Hashtable();

        public NameValueArray(string label, string labelValue)
        {
            internalArray = new List<NameValueItem>();
            Add(label, labelValue);
        }

        public int Count { get { return internalArray.Count; } }

        public NameValueItem this[int index] { get { return internalArray[index]; } }
    }
}
