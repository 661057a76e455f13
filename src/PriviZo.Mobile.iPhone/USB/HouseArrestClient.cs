/*
 * Holds one process-wide client bound to a USB device, handed out through a double-checked lock.
 * Every GetInstance call rebinds the shared client to the device passed in. Dispose runs
 * Disconnect only on its first call, and only when disposing is true.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;


namespace PriviZo.Mobile.iPhone.USB
{
    class HouseArrestClient :IDisposable
    {

        private iPhoneUSB iDevice;
        /// <summary>
        /// Starts as IntPtr.Zero and is exposed unchanged through HouseArrestHandle.
        /// </summary>
        private IntPtr hrHandle = IntPtr.Zero;
        private IntPtr serviceSocket = IntPtr.Zero;
        private string oldIdentifier = string.Empty;

        internal HouseArrestClient(iPhoneUSB idevice)
        {
            iDevice = idevice;
        }

        internal IntPtr HouseArrestHandle
        {
            get { return hrHandle; }
        }

        void Disconnect()
        {
            
        }

         public List<iPhoneFileInfo> GetVendDocuments()
        {
            return null;
        }


        #region IDisposable Members
         private static HouseArrestClient instance = null;
         private static readonly object locker = new object();
         
         /// <summary>
         /// Double-checked creation of the one shared client.
         /// </summary>
         public static HouseArrestClient GetInstance(iPhoneUSB device)
         {
             Debug.WriteLine("--获取实例--");
             if (instance == null)
             {
                 Debug.WriteLine("--升级实例--");
                 lock (locker)
                 {
                     if (instance == null)
                     {
                         instance = new HouseArrestClient(device);
                     }
                 }
             }
             Debug.WriteLine("--返回实例--");
             // Runs on every call, so GetInstance(a) followed by GetInstance(b) returns the same
             // object, now bound to b.
             instance.iDevice = device;
             return instance;
         }

        private bool disposedValue;

        void Dispose(bool disposing)
        {
            if ((!this.disposedValue))
            {
                if (disposing)
                {
                    this.Disconnect();
                }
            }
            // Set even when disposing is false, so a later Dispose() no longer calls Disconnect.
            this.disposedValue = true;
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion
    }
}
