/*
 * A growable list of ESMS messages that SMSSync.Export fills with Add and then reads back by
 * index.
 */
using System;
using System.Collections.Generic;
using System.Collections;

namespace SymbianDevice.SMS
{
    public partial class ESMSEnumer : IEnumerable
    {
        private List<ESMS> lstESMS = new List<ESMS>();

        public ESMSEnumer()
            : base()
        {
        }

        public int Count
        {
            get { return this.lstESMS.Count; }
        }

        /// <summary>
        /// A key that is negative, or equal to or past Count, returns null instead of throwing, so
        /// a loop from 0 to Count-1 stays in range.
        /// </summary>
        public ESMS this[int key]
        {
            get
            {
                if ((key >= 0) && (key < this.lstESMS.Count))
                    return this.lstESMS[key];
                return null;
            }
        }

        public void Add(ESMS sms)
        {
            this.lstESMS.Add(sms);
        }
    }
}
