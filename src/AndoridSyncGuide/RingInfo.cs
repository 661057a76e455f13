/*
 * A ringtone entry with a display name and a URI, set either through the two-argument constructor
 * or through the write-only properties.
 */
using System;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 铃声信息
    /// </summary>
    internal class RingInfo
    {
        private string displayName;
        private string uri;

        internal RingInfo()
        {
        }

        /// <summary>
        /// Chains to the empty constructor first, then stores both values.
        /// </summary>
        internal RingInfo(string display, string uri) : this()
        {
            displayName = display;
            this.uri = uri;
        }

        public string Uri
        {
            set { uri = value; }
        }

        public string DisplayName
        {
            set { displayName = value; }
        }
    }
}
