/*
 * Keeps download records in a SQLite database file in the application folder and holds the open
 * connection to it. The private constructor makes sure the folder exists and creates the database
 * when the file is missing. It then loads the database with Reload. Any failure is thrown again as
 * an IOException naming the file. Dispose closes the connection.
 */
using System;
using System.Data.SQLite;
using System.IO;

namespace AndoridSyncGuide
{
    public partial class DownLoadManage : IDisposable
    {
        /// <summary>
        /// 下载信息缓存文件里
        /// </summary>
        public static readonly string downLoadCfgdbdir = System.Windows.Forms.Application.StartupPath + @"\DLCfg\";
        /// <summary>
        /// Full path: the startup folder, then DLCfg, then DownLoad.cfgdb.
        /// </summary>
        private static readonly string downLoadCfgdb = downLoadCfgdbdir + "DownLoad.cfgdb";

        //数据清楚周期
        private static readonly int ClearIntervalDays=30;

        private static DownLoadManage instance = null;
        /// <summary>
        /// Static instance field and lock object for a single shared manager.
        /// </summary>
        private static readonly Object locker = new Object();

        private SQLiteConnection downConn = null;

        private DownLoadManage()
        {
            try
            {
                Common.CheckFolder(downLoadCfgdbdir); //检测存储目录

                if (!File.Exists(downLoadCfgdb))  //如果文件不存在进行创建
                {
                    CreateDownDB(downLoadCfgdb);
                }
                Reload();   //读档
            }
            catch (Exception ex)
            {
                // Passed on, naming the database, rather than leaving a singleton without an
                // open connection.
                throw new IOException("The download database " + downLoadCfgdb + " can't be opened.", ex);
            }

        }

        #region "实现 IDisposable 接口"

        /// <summary>
        /// 释放 DownLoadManage 类资源
        /// </summary>
        public void Dispose()
        {
            this.CloseConnect();
        }
        #endregion

    }
}
