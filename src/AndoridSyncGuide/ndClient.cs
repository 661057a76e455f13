/*
 * Holds one TCP connection to the phone-side service through the local port that ClientPool
 * forwards. Request sends a serialized package, reads a fixed-size header, takes the body length
 * from it, reads the body and builds the reply package from both. The client disposes itself when
 * its socket cannot be made or when the pool raises its closing event, and Dispose closes the
 * socket only once.
 */
using System;
using System.Net.Sockets;
using System.ComponentModel;

namespace AndoridSyncGuide
{     
    public partial class ndClient : IDisposable
    {
        const int WAIT_TIME_MS = 50;
        /// <summary>
        /// 32 MB buffer size.
        /// </summary>
        const int BUFF_SIZE = 32 * 1024 * 1024;

        System.ComponentModel.BackgroundWorker m_recv_worker;

        private bool isReceiving = false;
        private bool isDisposed = false;
        /// <summary>
        /// Default receive timeout of 30000 ms.
        /// </summary>
        private int receiveTimeOut = 30000;

        private Socket mSock = null;

        /// <summary>
        /// If no socket can be made, the client unsubscribes and disposes itself, so callers must
        /// check IsDisposed or Connected.
        /// </summary>
        private ndClient()
        {
            try
            {
                // Subscribed first. Both failure paths below unsubscribe again, so a dead client
                // is not kept alive by the event.
                ClientPool.ClientPoolClosing += new EventHandler(ClientPool_ClientPoolClosing);

                // Connects to the loopback address on port 5900 unless ForwardPort stored another
                // port. A refused connection throws and lands in the catch.
                mSock = ClientPool.CreateSocket(this);

                if (mSock == null)
                {
                    ClientPool.ClientPoolClosing -= new EventHandler(ClientPool_ClientPoolClosing);
                    Dispose();
                }

            }
            catch
            {
                Dispose();
                ClientPool.ClientPoolClosing -= new EventHandler(ClientPool_ClientPoolClosing);
            }
        }

        /// <summary>
        /// Closing the pool disposes every client that is subscribed.
        /// </summary>
        private void ClientPool_ClientPoolClosing(object sender, EventArgs e)
        {
            Dispose();
        }

        public event RecieveDataDelegate RecieveData;
        public event ProgressReportDelegate SendProgress;
        public event ProgressReportDelegate RecieveProgress;

        public bool Connected
        {
            get
            {
                return mSock != null && mSock.Connected;
            }
        }

        public bool IsReceiving
        {
            get { return isReceiving; }
        }


        public bool IsDisposed
        {
            get { return isDisposed; }
        }

        public int ReceiveTimeOut
        {
            set { receiveTimeOut = value; }
        }

        /// <summary>
        /// 连接到手机服务 (经 adb 转发的本机端口)
        /// </summary>
        internal static ndClient Create()
        {
            return new ndClient();
        }

        /// <summary>
        /// 发送一个数据包并接收应答包
        /// </summary>
        internal DataPackage Request(DataPackage package)
        {
            // Fails before sending anything when the socket is gone or was never connected.
            if (!Connected) throw new SocketException((int)SocketError.NotConnected);
            isReceiving = true;
            try
            {
                byte[] data = package.ToArray();
                // This per-request timeout replaces the pool's receive timeout set when the socket
                // was made.
                mSock.ReceiveTimeout = receiveTimeOut;
                mSock.Send(data);
                if (SendProgress != null) SendProgress(data.Length, data.Length);

                byte[] header = ADB.Read(mSock, DataPackage.HEADER_SIZE);
                // The field at offset 8 is read in the machine's byte order. A value of 104 means
                // 100 body bytes follow the header.
                int length = System.BitConverter.ToInt32(header, 8) - 4;
                // Rejects a negative length or one over 32 MB before any body bytes are read.
                if (length < 0 || length > BUFF_SIZE) throw new System.IO.InvalidDataException("Bad package length " + length);
                // Header and body go into one stream, so the reply package is built from the
                // complete bytes.
                System.IO.MemoryStream stream = new System.IO.MemoryStream();
                stream.Write(header, 0, header.Length);
                byte[] body = ADB.Read(mSock, length);
                stream.Write(body, 0, body.Length);
                if (RecieveProgress != null) RecieveProgress(body.Length, length);
                if (RecieveData != null) RecieveData(body);
                return new DataPackage(stream);
            }
            finally
            {
                // Cleared even when sending or reading throws.
                isReceiving = false;
            }
        }

        public void Dispose()
        {
            // Later calls, such as one from the pool's closing event after a failed constructor,
            // return at once.
            if (isDisposed) return;
            isDisposed = true;
            if (mSock != null)
            {
                mSock.Close();
                mSock = null;
            }
        }
    }
}
