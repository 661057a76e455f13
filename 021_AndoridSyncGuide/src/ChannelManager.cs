using System;
using System.Collections.Generic;
using System.Threading;

namespace AndoridSyncGuide
{
    /// <summary>
    /// One manager per device; the constructor is private, so instances are made only through this
    /// class.
    /// </summary>
    public class ChannelManager : IChannelManager, IDisposable
    {
        private static ChannelManager manager;
        private static Object syncObj = new Object();

        private AutoResetEvent autoLock;
        private AndroidDevice device;
        private List<Channel> channels;

        private bool mIsDisposed = false;
        private ChannelManager(AndroidDevice device)
        {
            this.device = device;
            this.channels = new List<Channel>();
            // Created in the signaled state, so the first waiter gets through at once.
            this.autoLock = new AutoResetEvent(true);
        }

        public bool IsDisposed
        {
            get { return mIsDisposed; }
        }

        /// <summary>
        /// Only sets the flag; it does not release the event or the channels.
        /// </summary>
        public void Dispose()
        {
            mIsDisposed = true;
        }
    }
}
