// Stand-in for the Jet (Microsoft Access) OLE DB provider, which can't be had here: an ADO.NET
// provider factory, registered under the invariant name "JetSqlite", that opens the Jet
// connection string's Data Source (e.g. TY.mdb) as an SQLite file through Mono.Data.Sqlite.
// When that file is missing it is made from the schema beside it (same name, extension .sql).
using System;
using System.Data;
using System.Data.Common;
using System.IO;
using Mono.Data.Sqlite;

namespace JetSqlite
{
    public sealed class JetSqliteFactory : DbProviderFactory
    {
        public static readonly JetSqliteFactory Instance = new JetSqliteFactory();

        public override DbConnection CreateConnection() { return new JetSqliteConnection(); }
        public override DbCommand CreateCommand() { return new JetSqliteCommand(); }
        public override DbParameter CreateParameter() { return new SqliteParameter(); }
        public override DbDataAdapter CreateDataAdapter() { return new JetSqliteDataAdapter(); }
        /// <summary>
        /// Gives a plain DbConnectionStringBuilder with no known keys, unlike OleDbFactory, whose
        /// OleDbConnectionStringBuilder knows keys such as Provider and Data Source.
        /// </summary>
        public override DbConnectionStringBuilder CreateConnectionStringBuilder() { return new DbConnectionStringBuilder(); }
    }

    public sealed class JetSqliteDataAdapter : DbDataAdapter
    {
    }

    /// <summary>Takes a Jet connection string; only its Data Source is used.</summary>
    public sealed class JetSqliteConnection : DbConnection
    {
        private string connectionString = "";
        internal readonly SqliteConnection Inner = new SqliteConnection();

        public override string ConnectionString
        {
            get { return connectionString; }
            set { connectionString = value ?? ""; }
        }

        /// <summary>The Data Source as a path of this system (the Jet strings use backslashes).</summary>
        public override string DataSource
        {
            get
            {
                var builder = new DbConnectionStringBuilder { ConnectionString = connectionString };
                object source;
                return builder.TryGetValue("Data Source", out source) ? Convert.ToString(source).Replace('\\', Path.DirectorySeparatorChar) : "";
            }
        }

        public override string Database { get { return Path.GetFileNameWithoutExtension(DataSource); } }
        public override string ServerVersion { get { return Inner.ServerVersion; } }
        public override ConnectionState State { get { return Inner.State; } }

        public override void Open()
        {
            string path = DataSource;
            string schema = Path.ChangeExtension(path, ".sql");
            bool create = !File.Exists(path) && File.Exists(schema);
            Inner.ConnectionString = "Data Source=" + path + (create ? "" : ";FailIfMissing=True");
            Inner.Open();
            if (create)
            {
                using (var cmd = Inner.CreateCommand())
                {
                    cmd.CommandText = File.ReadAllText(schema);
                    cmd.ExecuteNonQuery();
                }
            }
        }

        public override void Close() { Inner.Close(); }
        public override void ChangeDatabase(string databaseName) { throw new NotSupportedException(); }
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) { return Inner.BeginTransaction(isolationLevel); }
        protected override DbCommand CreateDbCommand() { return new JetSqliteCommand { Connection = this }; }

        protected override void Dispose(bool disposing)
        {
            if (disposing) Inner.Dispose();
            base.Dispose(disposing);
        }
    }

    /// <summary>An SQLite command run on the SQLite connection inside a JetSqliteConnection.</summary>
    public sealed class JetSqliteCommand : DbCommand
    {
        private readonly SqliteCommand inner = new SqliteCommand();
        private JetSqliteConnection connection;

        public override string CommandText { get { return inner.CommandText; } set { inner.CommandText = value; } }
        public override int CommandTimeout { get { return inner.CommandTimeout; } set { inner.CommandTimeout = value; } }
        public override CommandType CommandType { get { return inner.CommandType; } set { inner.CommandType = value; } }
        public override bool DesignTimeVisible { get; set; }
        public override UpdateRowSource UpdatedRowSource { get { return inner.UpdatedRowSource; } set { inner.UpdatedRowSource = value; } }
        protected override DbConnection DbConnection { get { return connection; } set { connection = (JetSqliteConnection)value; } }
        protected override DbParameterCollection DbParameterCollection { get { return inner.Parameters; } }
        protected override DbTransaction DbTransaction { get { return inner.Transaction; } set { inner.Transaction = (SqliteTransaction)value; } }

        private SqliteCommand Bound()
        {
            inner.Connection = connection == null ? null : connection.Inner;
            return inner;
        }

        public override void Cancel() { inner.Cancel(); }
        public override void Prepare() { Bound().Prepare(); }
        protected override DbParameter CreateDbParameter() { return inner.CreateParameter(); }
        /// <summary>
        /// The command text goes to SQLite unchanged, so it is parsed as SQLite SQL; Jet-only
        /// syntax such as #date# literals, which the Jet provider accepts, is not translated.
        /// </summary>
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) { return Bound().ExecuteReader(behavior); }
        public override int ExecuteNonQuery() { return Bound().ExecuteNonQuery(); }
        public override object ExecuteScalar() { return Bound().ExecuteScalar(); }

        protected override void Dispose(bool disposing)
        {
            if (disposing) inner.Dispose();
            base.Dispose(disposing);
        }
    }
}
