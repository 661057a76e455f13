/*
 * Keeps download records in a SQLite file, DownLoad.db, under the all-users application-data
 * folder. The constructor is private, so instances come only from inside the class. It makes sure
 * the folder exists, creates the database only when the file is missing, and then calls Reload.
 * Dispose hands off to CloseConnect.
 */
using System;
using System.IO;
using System.Data.SQLite;
using System.Security.Cryptography;
using SymbianDevice.Utils;

namespace SymbianDevice
{
    public partial class DownLoadManage : IDisposable
    {
        public static readonly string downLoadCfgdbdir = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + @"\mobileai\DownLoadDB\";
        private static readonly string downLoadCfgdb = downLoadCfgdbdir + "DownLoad.db";

        private SQLiteConnection downConn = null;

        private static readonly int ClearIntervalDays = 30;

        private static DownLoadManage instance;
        private static readonly object locker = new object();
        private DownLoadManage()
        {
            // A failure during folder, database creation or reload is passed on, naming the
            // database, rather than leaving a singleton without an open connection.
            try
            {
                Common.CheckFolder(downLoadCfgdbdir);

                // An existing database is opened as it is; only a missing one is created, so
                // stored records survive a restart.
                if (!File.Exists(downLoadCfgdb))
                {
                    CreateDownDB(downLoadCfgdb);
                }

                Reload();
            }
            catch (Exception ex)
            {
                throw new IOException("The download database " + downLoadCfgdb + " can't be opened.", ex);
            }
        }

        public void Dispose()
        {
            CloseConnect();
        }
    }
}
