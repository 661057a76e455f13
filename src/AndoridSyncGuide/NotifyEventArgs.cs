/*
 * Event arguments for a notification from the phone: the socket state, the data reader and, when
 * the data is an error reply, the ChannelException read from it.
 */
using System;

using System.Net.Sockets;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 通知事件参数
    /// </summary>
    public class NotifyEventArgs : EventArgs
    {
        private SocketError socketState;
        private ByteReader reader;
        private ChannelException channelError;

        public NotifyEventArgs(SocketError state, ByteReader reader)
        {
            this.socketState = state;
            this.reader = reader;

            // With a null reader there is nothing to inspect, and ChannelError stays null. When
            // the error token is present, the exception's constructor reads past it and the
            // message, so Reader is then left after the message.
            if (reader != null)
            {
                if (reader.Peek(ChannelException.TOKEN))
                    this.channelError = new ChannelException(reader);
            }
        }

        /// <summary>
        /// 获取数据
        /// </summary>
        public ByteReader Reader
        { get { return reader; } }
          
        /// <summary>
        /// 获取连接状态
        /// </summary>
        public SocketError SocketState
        { get { return socketState; } }
            
        /// <summary>
        /// 获取通讯错误
        /// </summary>
        public ChannelException ChannelError
        { get { return channelError; } }


    }
}
