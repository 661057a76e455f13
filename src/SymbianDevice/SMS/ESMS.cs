/*
 * Holds one text message as plain fields filled in through setters; of its properties only
 * FolderType, RecipienterNumber, SenderNumber, Time and Content can also be read back.
 */
using System;

namespace SymbianDevice.SMS
{
    /// <summary>
    /// One text message. Every property is write-only.
    /// </summary>
    public class ESMS
    {
        /// <summary>
        /// Stays null until ID is set. The other strings start empty, not null.
        /// </summary>
        private byte[] oID = null;
        /// <summary>
        /// FolderID and FolderType start at 0 until set; neither setter limits the values it
        /// accepts.
        /// </summary>
        private int oFolderID = 0;
        private string oFolderName = string.Empty;
        private int oFolderType = 0;
        private string oSenderName = string.Empty;
        private string oSenderNumber = string.Empty;
        private string oRecipienterName = string.Empty;
        private string oRecipienterNumber = string.Empty;
        /// <summary>
        /// Starts as DateTime.MinValue until Time is set.
        /// </summary>
        private DateTime oTime = new DateTime();
        private string oContent = string.Empty;
        /// <summary>
        /// Starts at 0 until ReadFlags is set.
        /// </summary>
        private int oReadFlags = 0;

        /// <summary>
        /// Stores the caller's array itself rather than a copy, so later changes to that array show
        /// through here.
        /// </summary>
        public byte[] ID
        {
            set { this.oID = value; }
        }

        public int FolderID
        {
            set { this.oFolderID = value; }
        }

        public string FolderName
        {
            set { this.oFolderName = value; }
        }

        public int FolderType
        {
            get { return this.oFolderType; }
            set { this.oFolderType = value; }
        }

        public string RecipienterName
        {
            set { this.oRecipienterName = value; }
        }

        public string RecipienterNumber
        {
            get { return this.oRecipienterNumber; }
            set { this.oRecipienterNumber = value; }
        }

        public string SenderName
        {
            set { this.oSenderName = value; }
        }

        /// <summary>
        /// The number is kept exactly as given; the setter neither trims nor validates it.
        /// </summary>
        public string SenderNumber
        {
            get { return this.oSenderNumber; }
            set { this.oSenderNumber = value; }
        }

        /// <summary>
        /// Returned exactly as stored, with no conversion between local and universal time.
        /// </summary>
        public DateTime Time
        {
            get { return this.oTime; }
            set { this.oTime = value; }
        }

        /// <summary>
        /// Setting null replaces the empty default with null, so readers of Content must allow for
        /// null.
        /// </summary>
        public string Content
        {
            get { return this.oContent; }
            set { this.oContent = value; }
        }

        public int ReadFlags
        {
            set { this.oReadFlags = value; }
        }
    }
}
