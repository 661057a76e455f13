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
       
    }
}
