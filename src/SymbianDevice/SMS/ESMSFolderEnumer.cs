/*
 * A list of ESMSFolder objects that SMSSync builds from the agent's folder answer and then walks
 * with foreach.
 */
using System;
using System.Collections.Generic;
using System.Collections;

namespace SymbianDevice.SMS
{
    public partial class ESMSFolderEnumer : IEnumerable
    {
        private List<ESMSFolder> lstFolder = new List<ESMSFolder>();

        public ESMSFolderEnumer()
            : base()
        {
        }

        public int Count
        {
            get { return this.lstFolder.Count; }
        }

        public void Clear()
        {
            this.lstFolder.Clear();
        }

        /// <summary>
        /// Like ESMSEnumer's indexer, a key outside 0..Count-1 returns null rather than throwing.
        /// </summary>
        public ESMSFolder this[int key]
        {
            get
            {
                if ((key >= 0) && (key < lstFolder.Count))
                    return lstFolder[key];
                return null;
            }
        }

    }
}
