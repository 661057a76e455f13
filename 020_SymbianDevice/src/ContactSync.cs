using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.IO;
using SymbianDevice;
using SymbianDevice.Utils;
using System.Data.SQLite;

namespace SymbianDevice
{
    public class ContactSync : SyncInterface
    {
        public event EventHandler<SyncProgressEventArgs> SyncProgress;
        public event EventHandler<SyncCompletedEventArgs> SyncCompleted;

        /// <summary>
        /// The temp-path default is always replaced by the constructor.
        /// </summary>
        private string dBackFolder = System.IO.Path.GetTempPath();

        Symbian symbian = null;
        List<myContact> contactList = new List<myContact>();
        WatcherResultCallBack callbackDelegate = null;
        int waitMax = 60;
        bool readCompleted = false;
        //----------------------------------------------------- 
        public ContactSync(Symbian phone, string bFolder)
        {
            symbian = phone;
            // Contacts go into their own "Contact" subfolder of bFolder. Path.Combine throws if
            // bFolder is null.
            dBackFolder = Path.Combine(bFolder, "Contact");
        }
    }
}
