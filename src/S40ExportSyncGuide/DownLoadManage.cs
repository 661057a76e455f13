/*
 * Opens the download configuration database for the singleton. The private constructor makes sure
 * the folder exists, creates the database file only when it is absent, then calls Reload, and
 * wraps any failure in an IOException naming the file. Dispose closes the connection through
 * CloseConnect.
 */
using System;
using System.Data.SQLite;

namespace S40ExportSyncGuide
{
    public partial class DownLoadManage : IDisposable
    {
        public readonly static string downLoadCfgdbdir;
        private readonly static string downLoadCfgdb;
        private readonly static int ClearIntervalDays;
        private static DownLoadManage instance;
        private static readonly object locker;
        private SQLiteConnection downConn = null;
        private DownLoadManage()
        {
            try
            {
                // The folder must exist before the database file can be created in it.
                Common.CheckFolder(downLoadCfgdbdir);
                if (!System.IO.File.Exists(downLoadCfgdb))
                {
                    CreateDownDB(downLoadCfgdb);
                }
                Reload();
            }
            catch (Exception ex)
            {
                // Passed on, naming the database, rather than leaving a singleton without an
                // open connection.
                throw new System.IO.IOException("The download database " + downLoadCfgdb + " can't be opened.", ex);
            }
        }
        public void Dispose()
        {
            CloseConnect();
        }
    }
}
