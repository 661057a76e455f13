using System;
using IMobileDB;

namespace PriviZo.Functions.AddressBook
{
    /// <summary>
    /// 联系人收藏
    /// </summary>
    public class ContactFavorite
    {
        /// <summary>
        /// Zero stands for a contact that has not been assigned an ID.
        /// </summary>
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
        }

        /// <summary>
        /// Key
        /// </summary>
        public string Name
        {
            // Write-only; the stored name cannot be read back through this class.
            set { name = value; }
        }

        /// <summary>
        /// Kept as a plain integer; this class puts no range on it.
        /// </summary>
        public int Property
        {
            get { return property; }
            set { property = value; }
        }

        public string Value
        {
            get { return value; }
            set { this.value = value; }
        }

        /// <summary>
        /// Read-only, and nothing in this class sets it, so it stays null unless assigned inside
        /// the class.
        /// </summary>
        public string LabelText
        {
            get { return labelText; }
        }
    }
}
