// Stand-in for SQL Server Compact's ADO.NET provider (System.Data.SqlServerCe), which has no build for Mono/Linux
// and no registry serving it: the classes and members OrmDb calls, on Mono.Data.Sqlite, so an .sdf is a SQLite
// file. The SQL passes through TSql.cs, which gives it SQL Server Compact's results where Enc's SQL needs them.
using System.Data.Common;
using Mono.Data.Sqlite;

namespace System.Data.SqlServerCe
{
    public sealed class SqlCeConnection : DbConnection
    {
        static SqlCeConnection() { TSql.Registra(); }

        internal readonly SqliteConnection Sqlite = new SqliteConnection();
        string connectionString;

        public SqlCeConnection(string connectionString) { ConnectionString = connectionString; }

        public override string ConnectionString
        {
            get { return connectionString; }
            set
            {
                // SQLite here has no encryption (a Password would fail in sqlite3_key); a missing file is an error, as in SQL CE.
                var b = new DbConnectionStringBuilder { ConnectionString = connectionString = value };
                b.Remove("Password");
                b.Remove("Pwd");
                b["FailIfMissing"] = "True";
                Sqlite.ConnectionString = b.ConnectionString;
            }
        }

        public override string Database => "";
        public override string DataSource => Sqlite.DataSource;
        public override string ServerVersion => Sqlite.ServerVersion;
        public override ConnectionState State => Sqlite.State;
        public override void Open() => Sqlite.Open();
        public override void Close() => Sqlite.Close();
        public override void ChangeDatabase(string databaseName) => throw new NotSupportedException();
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) => new SqlCeTransaction(this, Sqlite.BeginTransaction());
        protected override DbCommand CreateDbCommand() => new SqlCeCommand(null, this);

        protected override void Dispose(bool disposing)
        {
            if (disposing) Sqlite.Dispose();
            base.Dispose(disposing);
        }
    }

    public sealed class SqlCeTransaction : DbTransaction
    {
        readonly SqlCeConnection connection;
        internal readonly SqliteTransaction Sqlite;

        internal SqlCeTransaction(SqlCeConnection connection, SqliteTransaction transaction) { this.connection = connection; Sqlite = transaction; }

        protected override DbConnection DbConnection => connection;
        public override IsolationLevel IsolationLevel => Sqlite.IsolationLevel;
        public override void Commit() => Sqlite.Commit();
        public override void Rollback() => Sqlite.Rollback();
    }

    public sealed class SqlCeCommand : DbCommand
    {
        readonly SqliteCommand sqlite = new SqliteCommand();
        SqlCeConnection connection;
        SqlCeTransaction transaction;

        public SqlCeCommand(string commandText, SqlCeConnection connection, SqlCeTransaction transaction = null)
        {
            CommandText = commandText;
            this.connection = connection;
            this.transaction = transaction;
        }

        public override string CommandText { get; set; }
        public override int CommandTimeout { get; set; }
        /// <summary>
        /// CommandType is stored but never passed to the SQLite command. A TableDirect command
        /// therefore runs its text as SQL here, whereas SQL Server Compact opens the table named by
        /// CommandText.
        /// </summary>
        public override CommandType CommandType { get; set; } = CommandType.Text;
        public override bool DesignTimeVisible { get; set; }
        public override UpdateRowSource UpdatedRowSource { get; set; }
        protected override DbConnection DbConnection { get => connection; set => connection = (SqlCeConnection)value; }
        protected override DbTransaction DbTransaction { get => transaction; set => transaction = (SqlCeTransaction)value; }
        protected override DbParameterCollection DbParameterCollection => sqlite.Parameters;
        protected override DbParameter CreateDbParameter() => sqlite.CreateParameter();
        public override void Cancel() => sqlite.Cancel();
        /// <summary>
        /// Prepare does nothing in this stub, unlike SQL Server Compact, which builds a prepared
        /// version of the command on the data source. Here each Execute call rewrites CommandText
        /// and sends it again.
        /// </summary>
        public override void Prepare() { }

        SqliteCommand Sqlite()
        {
            sqlite.CommandText = TSql.Riscrivi(CommandText);
            sqlite.Connection = connection.Sqlite;
            sqlite.Transaction = transaction?.Sqlite;
            return sqlite;
        }

        public override int ExecuteNonQuery() => Sqlite().ExecuteNonQuery();
        public override object ExecuteScalar() => Sqlite().ExecuteScalar();
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) => Sqlite().ExecuteReader(behavior);
    }

    public sealed class SqlCeDataAdapter : DbDataAdapter
    {
        public SqlCeDataAdapter(string selectCommandText, SqlCeConnection selectConnection)
        {
            SelectCommand = new SqlCeCommand(selectCommandText, selectConnection);
        }

        public new SqlCeCommand SelectCommand
        {
            get => (SqlCeCommand)((IDbDataAdapter)this).SelectCommand;
            set => ((IDbDataAdapter)this).SelectCommand = value;
        }
    }
}
