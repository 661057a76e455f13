/*
 * A message folder as the phone's agent reports it. SMSSync.ReadFolders fills ID, Name, Type and
 * Count. Export and Import compare Type with SMSDefaultFolderType values to tell the Inbox and the
 * Sent folder apart. SerialID, Reverse, Level, SubFolderSize, ParentFolder and SubFolders describe
 * a folder tree, and ReadFolders leaves them at their defaults.
 */
using System;

namespace SymbianDevice.SMS
{
    public class ESMSFolder
    {
        private string oSerialID;
        private int oID = 0;
        private string oName;
        private int oType = 0;
        private int oReverse = 0;
        private int oLevel = 0;
        private int oCount = 0;
        private int oSubFolderSize = 0;
        /// <summary>
        /// Null until a caller assigns a parent.
        /// </summary>
        private ESMSFolder oParentFolder = null;
        /// <summary>
        /// Each folder starts with its own empty sub-folder list, so SubFolders is non-null unless
        /// a caller assigns null to it.
        /// </summary>
        private ESMSFolderEnumer oSubFolders = new ESMSFolderEnumer();

        public ESMSFolder()
        {
        }

        public string SerialID
        {
            get { return this.oSerialID; }
            set { this.oSerialID = value; }
        }

        public int ID
        {
            get { return this.oID; }
            set { this.oID = value; }
        }

        public string Name
        {
            get { return this.oName; }
            set { this.oName = value; }
        }

        public int Type
        {
            get { return this.oType; }
            set { this.oType = value; }
        }

        public int Reverse
        {
            get { return this.oReverse; }
            set { this.oReverse = value; }
        }

        public int Level
        {
            get { return this.oLevel; }
            set { this.oLevel = value; }
        }

        public int Count
        {
            get { return this.oCount; }
            set { this.oCount = value; }
        }

        public int SubFolderSize
        {
            get { return this.oSubFolderSize; }
            set { this.oSubFolderSize = value; }
        }

        public ESMSFolder ParentFolder
        {
            get { return this.oParentFolder; }
            set { this.oParentFolder = value; }
        }

        public ESMSFolderEnumer SubFolders
        {
            get { return this.oSubFolders; }
            set { this.oSubFolders = value; }
        }
    }
}
