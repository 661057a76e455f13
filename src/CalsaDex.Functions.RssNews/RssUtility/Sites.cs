using System;
using System.Collections.Generic;

namespace CalsaDex.Functions.RssNews.RssUtility
{
    /// <summary>The sites, preset ones (IsSystem) and the user's.</summary>
    public class Sites : List<ChannelCollection>
    {
    }

    /// <summary>One site: its name and its channels.</summary>
    public class ChannelCollection : List<Channel>
    {
        public string Site { get; set; }

        /// <summary>A preset site of the shipped list; its channels can't be added, edited or removed.</summary>
        public bool IsSystem { get; set; }
    }

    /// <summary>One feed; IsChecked subscribes it.</summary>
    public class Channel
    {
        public string Title { get; set; }

        public string Link { get; set; }

        public bool IsChecked { get; set; }

        /// <summary>When the channel's news were last put on the iPhone.</summary>
        public DateTime LastModified { get; set; }
    }
}
