/*
 * Wraps a SpringBoard connection to a USB device. The constructor picks the icon-state format from
 * the device's major firmware version, Format exposes that choice, and ReleaseSpringBoardClient
 * closes the socket.
 */
using System;
using System.ServiceProcess;

using PList;

namespace PriviZo.Mobile.iPhone.USB{
    public partial class SpringBoardClient : IDisposable{
        IntPtr sbSockPtr = IntPtr.Zero; //由SpringBoardClient类自己维护，由Socket类分配内存空间
        private bool isSpringBoardServiceRunning;
        private object[] iconState;

        /// <summary>
        /// Starts as V2, but the constructor always overwrites it.
        /// </summary>
        private IconStateFormat format = IconStateFormat.V2;

        internal SpringBoardClient(iPhoneUSB device) {

            // Version must begin with a numeric major part: int.Parse throws on an empty or
            // non-numeric one, and a null Version throws before parsing.
            iDevice = device;

            // A major version of 4 or later, such as "4.2.1" or "5.0", selects V2; earlier ones
            // get V1.
            if (int.Parse(iDevice.Version.Split('.')[0]) >= 4) {
                format = IconStateFormat.V2;
            } else {
                format = IconStateFormat.V1;
            }
        }

        #region 属性

        public IconStateFormat Format {
            get { return this.format; }
        }

        #endregion
        /// <summary>
        /// 释放SpringBoardClient上的连接
        /// </summary>
        public void ReleaseSpringBoardClient() {
            this.CloseSpringBoardClientSock();

        }

        #region IDispose实现
        private bool disposedValue = false;        // To detect redundant calls
        private iPhoneUSB iDevice;

        public void Dispose() {
            Dispose(true);
            // Standard dispose pattern: once Dispose(true) has run, finalization is suppressed so
            // the cleanup is not repeated.
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
