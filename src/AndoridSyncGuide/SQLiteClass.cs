/*
 * Runs one query on a SQLite file opened read-only and hands every row to the callback, then
 * disposes reader, command and connection, even when the callback throws.
 */
using System.Data.SQLite;

namespace AndoridSyncGuide
{
    /// <summary>
    /// SQLite 处理类
    /// </summary>
    public class SQLiteClass
    {
        /// <summary>
        /// Holds no state.
        /// </summary>
        public SQLiteClass()
        {
        }
       
        /// <summary>
        /// 逐行读取数据库文件 (从手机下载的) 的查询结果
        /// </summary>
        internal static void ReadRows(string dbFile, string sql, System.Action<SQLiteDataReader> row, params SQLiteParameter[] parameters)
        {
            // The path goes into the connection string as given, and Read Only=True keeps the
            // query from changing the file.
            using (SQLiteConnection connection = new SQLiteConnection("Data Source=" + dbFile + ";Read Only=True"))
            {
                connection.Open();
                using (SQLiteCommand command = new SQLiteCommand(sql, connection))
                {
                    command.Parameters.AddRange(parameters);
                    // The callback gets the live reader, so it must read the row before returning.
                    using (SQLiteDataReader reader = command.ExecuteReader())
                    {
                        while (reader.Read()) row(reader);
                    }
                }
            }
        }
    }
}
