using System;
using System.Windows.Forms;
using System.IO;
using System.Data.SQLite;

namespace SymbianDevice.CallLog
{
    /// <summary>
    /// class for Calllog Sync functions
    /// </summary>
    public class CallLogSync : SyncInterface
    {
        public event EventHandler<SyncProgressEventArgs> SyncProgress;
        public event EventHandler<SyncCompletedEventArgs> SyncCompleted;

        private string dBackFolder = System.IO.Path.GetTempPath();
    
        Symbian symbian = null;
        //----------------------------------------------------- 
        public CallLogSync(Symbian phone, string bFolder) 
		{
            symbian = phone;
            // Unlike ContactSync, the call log is written straight into bFolder with no subfolder.
            dBackFolder = bFolder;
		}
    }
}
