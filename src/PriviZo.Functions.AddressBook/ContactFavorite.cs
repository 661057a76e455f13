/*
 * A plain holder for one favourite entry. Each property reads and writes its own private field
 * with no checks, so nulls and any integers are kept as given. ABIdentifier and ABUid start at 0,
 * and the string fields start at null.
 */
using System;

namespace PriviZo.Functions.AddressBook
{
    /// <summary>
    /// 联系人收藏
    /// </summary>
    public class ContactFavorite
    {
        private int aBIdentifier = 0;
        private int aBUid = 0;
        private string label;
        private string name;
        private int property;
        private string value;
        private string labelText;

        /// <summary>
        /// 联系人ID
        /// </summary>
        public int ABIdentifier
        {
            get { return aBIdentifier; }
            set { aBIdentifier = value; }
        }

        /// <summary>
        /// 收藏ID
        /// </summary>
        public int ABUid
        {
            get { return aBUid; }
            set { aBUid = value; }
        }

        /// <summary>
        /// Type
        /// </summary>
        public string Label
        {
            get { return label; }
            set { label = value; }
        }

        /// <summary>
        /// Key
        /// </summary>
        public string Name
        {
            get { return name; }
            set { name = value; }
        }

        public int Property
        {
            get { return property; }
            set { property = value; }
        }

        public string Value
        {
            get { return value; }
            // The setter's implicit parameter is also called value, so this.value is needed to
            // reach the field; a bare value = value would assign the parameter to itself.
            set { this.value = value; }
        }

        /// <summary>
        /// The label as shown.
        /// </summary>
        public string LabelText
        {
            get { return labelText; }
            set { labelText = value; }
        }
    }
}
