/*
 * Keeps one shared ChannelManager for the phone in use, replacing it when Create sees a different
 * serial, and lets channels send requests to the phone service one at a time. Request passes each
 * package through the daemon client and returns its reply, and Dispose drops the shared instance
 * so the next Create builds a new one.
 */
using System;
using System.Collections.Generic;
using System.Threading;

namespace AndoridSyncGuide
{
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
            this.autoLock = new AutoResetEvent(true);
        }

        /// <summary>
        /// 获取设备的通道管理对象
        /// </summary>
        internal static ChannelManager Create(AndroidDevice device)
        {
            // Checked again inside the lock so two threads cannot both build one; Create does not
            // dispose the instance it replaces.
            if (manager == null || manager.device.Serial != device.Serial)
            {
                lock (syncObj)
                {
                    if (manager == null || manager.device.Serial != device.Serial)
                    {
                        manager = new ChannelManager(device);
                    }
                }
            }
            return manager;
        }

        public bool IsDisposed
        {
            get { return mIsDisposed; }
        }

        public IChannel CreateChannel(BusinessType business)
        {
            Channel channel = new Channel(device, business);
            lock (channels) channels.Add(channel);
            return channel;
        }

        /// <summary>
        /// 一次一个请求: 发给手机服务, 收回应答
        /// </summary>
        internal DataPackage Request(DataPackage package)
        {
            // The event starts signalled, so the first caller passes and each later one waits
            // until the finally Set, which runs even when the request throws; after Dispose the
            // closed handle throws.
            autoLock.WaitOne();
            try
            {
                return DeamonManager.Create(device).Client.Request(package);
            }
            finally
            {
                autoLock.Set();
            }
        }

        /// <summary>
        /// Sets the flag, releases the wait handle and the channels and lets the instance go, so
        /// the next phone gets its own.
        /// </summary>
        public void Dispose()
        {
            mIsDisposed = true;
            manager = null;
            autoLock.Close();
            lock (channels) channels.Clear();
        }
    }
}
