/*
 * Contact detail records: MethodBase holds the fields shared by every detail, such as ids, kind,
 * primary flags and change state, and each subclass writes and reads its own fields through
 * ToStream and FromStream. Email adds a type, label and address plus pending new values, and maps
 * its type to a vCard type string.
 */
using System;

namespace AndoridSyncGuide
{
    [Serializable]
    public abstract class MethodBase : IStreamData
    {
        private ActionState _actionState;
        private int _id;
        private int _packageId;
        private MethodKind _kind;
        private int _contactId;
        private bool _isPrimary;
        private bool _isSuperPrimary;

        //自定义结构的版本
        private int _dataVersion;

        public abstract void ToStream(ByteWriter writer);
        public abstract void FromStream(ByteReader reader);

        public ActionState ActionState
        {
            set { _actionState = value; }
        }

        public int ID
        {
            set { _id = value; }
        }

        public int PackageId
        {
            set { _packageId = value; }
        }

        public MethodKind Kind
        {
            set { _kind = value; }
        }

        public int ContactId
        {
            set { _contactId = value; }
        }

        public bool IsPrimary
        {
            set { _isPrimary = value; }
        }

        public bool IsSuperPrimary
        {
            set { _isSuperPrimary = value; }
        }

        public int DataVersion
        {
            get { return _dataVersion; }
        }

        protected MethodBase()
        {
        }
    }

    [Serializable]
    public class Email : MethodBase
    {
        private EmailType _type;
        private string _label;
        private string _emailAddress;
        private string _newLabel;
        private bool _isChanged = false;
        private EmailType _newType;
        private string _newEmailAddress = string.Empty;

        public Email()
        {
            // Kind is set through the base property so every Email carries MethodKind.Email.
            Kind = MethodKind.Email;
            _type = EmailType.Other;
            _label = string.Empty;
            _emailAddress = string.Empty;
            _newLabel = string.Empty;
            _isChanged = false;
            _newType = EmailType.Other;
            _newEmailAddress = string.Empty;
        }

        public EmailType Type
        {
            get { return _type; }
            set { _type = value; }
        }

        public string Label
        {
            get { return _label; }
            set { _label = value; }
        }

        public string EmailAddress
        {
            get { return _emailAddress; }
            set { _emailAddress = value; }
        }

        public string NewLabel
        {
            get { return _newLabel; }
            set { _newLabel = value; }
        }

        public bool IsChanged
        {
            get { return _isChanged; }
        }

        public EmailType NewType
        {
            get { return _newType; }
            set { _newType = value; }
        }

        public string NewEmailAddress
        {
            get { return _newEmailAddress; }
            set { _newEmailAddress = value; }
        }

        /// <summary>
        /// The vCard type of this address (vCardEmailType).
        /// </summary>
        public string VCardType
        {
            get
            {
                // Home, Work, Mobile and Custom map to their own values; any other type, Other
                // included, maps to Other.
                switch (_type)
                {
                    case EmailType.Home: return vCardEmailType.Home;
                    case EmailType.Work: return vCardEmailType.Work;
                    case EmailType.Mobile: return vCardEmailType.Mobile;
                    case EmailType.Custom: return vCardEmailType.Custom;
                    default: return vCardEmailType.Other;
                }
            }
        }

        /// <summary>
        /// Writes the type as a 4-byte int, then label and address as length-prefixed strings;
        /// neither may be null, since BinaryWriter rejects null strings. New values and base fields
        /// are not written.
        /// </summary>
        public override void ToStream(ByteWriter writer)
        {
            writer.Write((int)_type);
            writer.Write(_label);
            writer.Write(_emailAddress);
        }

        /// <summary>
        /// Reads in exactly the order ToStream writes; changing one side without the other misreads
        /// every later field.
        /// </summary>
        public override void FromStream(ByteReader reader)
        {
            _type = (EmailType)reader.ReadInt32();
            _label = reader.ReadString();
            _emailAddress = reader.ReadString();
        }
    }
}
