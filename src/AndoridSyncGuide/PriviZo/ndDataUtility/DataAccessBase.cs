/*
 * Database access layer over ADO.NET: DataAccessBase keeps the file name and command timeout,
 * builds the connection in its constructor and declares the query, reader and transaction calls
 * that a subclass supplies. SQLiteDataAccess is the SQLite side and can register custom SQLite
 * functions.
 */
using System.ComponentModel;
using System.Data;
using System.Data.Common;
using System.Data.SQLite;
using System.Xml;

namespace PriviZo.ndDataUtility
{
    public abstract partial class DataAccessBase
    {
        private int _commandTimeout;
        private string _dbFileName;
        private DbConnection connection;
        private DbDataAdapter dataAdapter;

        protected DataAccessBase(string dbFileName)
        {
            // Commands start with a timeout of 200, changeable later through CommandTimeout.
            CommandTimeout = 200;
            _commandTimeout = CommandTimeout;
            _dbFileName = dbFileName;
            // BuildConnection runs inside the base constructor, so any override it reaches runs
            // before a subclass's constructor body, such as the one in SQLiteDataAccess.
            BuildConnection();
        }

        public abstract int ExecuteNonQuery(string commandText, CommandType commandType, params DbParameter[] commandParameters);
        public abstract DataSet ExecuteDataset(string commandText, CommandType commandType, params DbParameter[] commandParameters);
        public abstract DataTable ExecuteDataTable(string commandText, CommandType commandType, params DbParameter[] commandParameters);
        public abstract DbDataReader ExecuteReader(string commandText, CommandType commandType, CommandBehavior commandBehavior, params DbParameter[] commandParameters);
        public abstract object ExecuteScalar(string commandText, CommandType commandType, params DbParameter[] commandParameters);
        public abstract XmlReader ExecuteXmlReader(string commandText, CommandType commandType, params DbParameter[] commandParameters);
        public abstract void BeginTransaction();
        public abstract void CommitTransaction();
        public abstract void RollbackTransaction();

        public abstract DbCommand Command
        {
            get;
        }

        /// <summary>
        /// Hooks whose base versions return null; a subclass can override them to supply its
        /// adapter and connection.
        /// </summary>
        protected virtual DbDataAdapter DoBuildDbDataAdapter()
        {
            return null;
        }

        protected virtual DbConnection DoBuildConnection()
        {
            return null;
        }

        public void ExecuteFillData(DataSet dataSet, string commandText)
        {
            // Both overloads fill with CommandBehavior.Default through the three-argument
            // versions.
            ExecuteFillData(dataSet, commandText, CommandBehavior.Default);
        }

        public void ExecuteFillData(DataTable dataTable, string commandText)
        {
            ExecuteFillData(dataTable, commandText, CommandBehavior.Default);
        }

        public int CommandTimeout
        {
            get { return _commandTimeout; }
            set { _commandTimeout = value; }
        }

        public DbConnection Connection
        {
            get { return connection; }
        }

        public string DbFileName
        {
            get { return _dbFileName; }
        }
    }

    public partial class SQLiteDataAccess : DataAccessBase
    {
        private DbCommand _command;
        private int transactionLock;
        private DbTransaction transaction;

        public SQLiteDataAccess(string dbFileName)
            : base(dbFileName)
        {
            // Runs after the base constructor has built the connection, so Command returns null
            // right after construction.
            _command = null;
        }

        public void RegisterFunction<T>() where T : SQLiteFunction
        {
            // Forwards the function type to the non-generic overload.
            RegisterFunction(typeof(T));
        }

        public override DbCommand Command
        {
            get { return _command; }
        }
    }

    /// <summary>
    /// ToolboxItem(false) keeps this adapter out of the designer toolbox.
    /// </summary>
    [ToolboxItem(false)]
    internal sealed class LibDataAdapter : DbDataAdapter
    {
        internal LibDataAdapter()
        {
        }
    }
}
