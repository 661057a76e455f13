using System;

namespace SymbianDevice.Calendar
{
    public class CalenderSync : SyncInterface
    {
        /// <summary>
        /// The temp path is only a default; the constructor replaces it with bFolder, even when
        /// bFolder is null.
        /// </summary>
        string dBackFolder = System.IO.Path.GetTempPath();

        Symbian symbian = null;

        public CalenderSync(Symbian phone, String bFolder)
        {
            symbian = phone;
            dBackFolder = bFolder;
        }

        static CalenderSync()
        {
            PriviZo.Startup();
        }

        /// <summary>
        /// Either event is null until a handler subscribes.
        /// </summary>
        public event EventHandler<SyncProgressEventArgs> SyncProgress;

        public event EventHandler<SyncCompletedEventArgs> SyncCompleted;
    }
}
