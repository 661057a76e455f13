using SymbianDevice.Utils;
using System;
using System.IO;

namespace SymbianDevice.SMS
{
    /// <summary>
    /// Saves SMS backups into the folder it is given. The folder passed to the constructor replaces
    /// the temp-path default.
    /// </summary>
    public class SMSSync : SyncInterface
    {
        #region ctor
        public SMSSync(Symbian phone, string bFolder)
        {
            symbian = phone;
            dBackFolder = bFolder;
        }
        #endregion

        public event EventHandler<SyncProgressEventArgs> SyncProgress;
        public event EventHandler<SyncCompletedEventArgs> SyncCompleted;

        #region SyncInterface
        /// <summary>
        /// The system temp path is only the field's initial value; the constructor always
        /// overwrites it with bFolder.
        /// </summary>
        private string dBackFolder = Path.GetTempPath();    
        private Symbian symbian = null;
        #endregion

        
    }
}
