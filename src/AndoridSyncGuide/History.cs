using System;
using System.Data;
using System.Windows.Forms;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 手机历史纪录
    /// </summary>
    public class History
    {
        private AndroidInterface adb;
        /// <summary>
        /// Pulls and reads the phone's browser database through the given adb interface.
        /// </summary>
        public History(AndroidInterface adb)
        {
            this.adb = adb;
            historyTable.Columns.Add("index", typeof(int));
            historyTable.Columns.Add("visits", typeof(int));
            historyTable.Columns.Add("date", typeof(long));
            foreach (string column in new string[] { "id", "title", "dateString", "urlOnly", "create", "bookmark" })
            {
                historyTable.Columns.Add(column);
            }
        }
        private DataTable historyTable = new DataTable();
        public DataTable HistoryTable
        {
            // Each read queries the local copy again; the phone is contacted only when no copy has
            // been pulled since the last ReDown.
            get
            {
                //发送远程命令获取历史纪录文件
                //1 下载remote history文件
                const string REMOTE_HISTORY_FILE = "/data/data/com.android.browser/databases/browser.db";

                // Temporary local copy; a later pull overwrites it in place.
                string fileName = Application.StartupPath + @"\userData\tmp\local_history_tmp.db";
                downHistoryFile(REMOTE_HISTORY_FILE, fileName);

                //2 读取文件并提取数据转化为 表数据
                readHistoryFile(fileName);

                return historyTable;

            }
        }
        /// <summary>
        /// Set after the first pull so repeated reads do not fetch the file again until ReDown
        /// clears it.
        /// </summary>
        private bool isDownHistory = false;
        /// <summary>
        /// 下载远程机器中的历史记录并保存到临时目录
        /// </summary>
        /// <returns></returns>
        private void downHistoryFile(string strRemote, string strSave)
        {
           if (!isDownHistory)
            {
                adb.SAL.Pull(strRemote, strSave);
                isDownHistory = true;
            }
           
        }
        /// <summary>
        /// /读取历史纪录文件生成表格分支
        /// </summary>
        /// <returns></returns>
        private void readHistoryFile(string fileName)
        {

            // The file is attached by path, so single quotes are doubled to keep the SQL literal
            // intact.
            SQLiteClass.ExecuteNonQuery(@"ATTACH '" + fileName.Replace("'", "''") + "' AS H",null);
           
            //读取信息
            const string strSQL = "SELECT * FROM H.bookmarks WHERE bookmark = 0 ORDER BY date DESC";

            try
            {
                using (IDataReader dr =SQLiteClass.ExecuteReader(strSQL,null))
                {
                    // The same table is refilled on every read, so rows from an earlier read never
                    // pile up.
                    historyTable.Clear();

                    if (dr != null)
                    {
                        int htIndex = 1;
                        // One "now" value in ticks is taken for the whole loop, so every row's date is
                        // measured from the same moment.
                        long dateTime = DateTime.UtcNow.ToLocalTime().Ticks;
                        while (dr.Read())
                        {
                            IDataRecord item = dr;

                            DataRow dtRow = historyTable.NewRow();
                            // Display index starts at 1 and follows the date-descending order of the
                            // query.
                            dtRow["index"] = htIndex++;

                            dtRow["visits"] = Convert.ToInt32(item["visits"]); //访问次数
                            dtRow["id"] = item["id"].ToString();        //id标识


                            string strurl = item["url"].ToString();      //标题
                            // Titles longer than 20 characters are cut to 20 plus "...", so a
                            // 25-character URL shows as 23 characters.
                            if (strurl.Length > 20)
                            {
                                strurl = strurl.Substring(0, 20) + "...";
                            }
                            dtRow["title"] = strurl;//URL


                            // Read as unsigned, then cast to long, so a value above long.MaxValue
                            // turns negative. The phone keeps it in milliseconds since 1970.
                            ulong dtvalue = Convert.ToUInt64(item["date"]); //访问日期
                            long visited = AndroidSyncBase.FromPhoneTime((long)dtvalue).Ticks;

                            dtRow["dateString"] = dateTimeToString(visited);
                            // Divided by 10,000,000, the number of ticks in one second: the visit's
                            // time in seconds from now.
                            dtRow["date"] = (visited - dateTime) / TimeSpan.TicksPerSecond;


                            // The full URL is kept here, since the title column may be cut short.
                            dtRow["urlOnly"] = item["url"].ToString();      //标题
                            dtRow["create"] = item["created"].ToString();       //创建时间
                            dtRow["bookmark"] = item["bookmark"].ToString();   //是否书签
                            historyTable.Rows.Add(dtRow);

                        }
                   
                    }
            
                
                }
            }
            finally
            {
                //废除连结
                string strDet = @"DETACH H";

                // Detached after reading, also after a failed one, so a later read can attach H again.
                SQLiteClass.ExecuteNonQuery(strDet,null);
            }

        }
        /// <summary>
        /// 转化日期格式
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        private string dateTimeToString(long value)
        {
            // Today gives "今天 - H:mm:ss", the same year gives "MM-dd H:mm:ss", and another year
            // gives the full date.
            string times = "";


            // Throws ArgumentOutOfRangeException when the value is negative or beyond
            // DateTime.MaxValue.
            DateTime dt = new DateTime(value);

            DateTime currenttime = DateTime.UtcNow.ToLocalTime();

            string tt = currenttime.ToString("yy");
            string yy = dt.ToString("yy");
            if (tt == yy) //判断年份
            {
                tt = currenttime.ToString("MM-dd");
                yy = dt.ToString("MM-dd");
                if (tt == yy)
                {

                    times = "今天 - " + dt.ToString("H:mm:ss");
                }
                else
                {
                    times = dt.ToString("MM-dd H:mm:ss");
                }
            }
            else
            {

                // Only this branch adds eight hours; the two same-year branches show the time as
                // it stands.
                times = dt.AddHours(8).ToString("yyyy-MM-dd H:mm:ss");
            }

            return times;
        }
        /// <summary>
        /// 设置重新下载
        /// </summary>
        public void ReDown()
        {
            // The next HistoryTable read pulls the file from the phone again.
            isDownHistory = false;
        }
    }
}
