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
                ClientPool.ClientPoolClosing += new EventHandler(ClientPool_ClientPoolClosing);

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

        public void Dispose()
        {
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
