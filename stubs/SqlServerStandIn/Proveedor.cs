// Stand-in for SQL Server, which cannot be had here: an ADO.NET provider over SQLite
// (Mono.Data.Sqlite). It wraps the SQLite connection, command and adapter and rewrites the
// T-SQL forms the program sends (Traductor); everything else goes to SQLite unchanged.
// Registered in web.config under the invariant name "SqlServerStandIn".
using System.Data;
using System.Data.Common;
using Mono.Data.Sqlite;

namespace SqlServerStandIn
{
    public sealed class Fabrica : DbProviderFactory
    {
        public static readonly Fabrica Instance = new Fabrica();
        public override DbConnection CreateConnection() { return new Conexion(); }
        public override DbCommand CreateCommand() { return new Comando(); }
        public override DbParameter CreateParameter() { return new SqliteParameter(); }
        public override DbDataAdapter CreateDataAdapter() { return new Adaptador(); }
    }

    public sealed class Conexion : DbConnection
    {
        internal readonly SqliteConnection Interna = new SqliteConnection();
        public override string ConnectionString { get { return Interna.ConnectionString; } set { Interna.ConnectionString = value; } }
        public override string Database { get { return Interna.Database; } }
        public override string DataSource { get { return Interna.DataSource; } }
        /// <summary>
        /// This reports the SQLite library's version rather than a SQL Server version string.
        /// </summary>
        public override string ServerVersion { get { return Interna.ServerVersion; } }
        public override ConnectionState State { get { return Interna.State; } }
        public override void ChangeDatabase(string databaseName) { Interna.ChangeDatabase(databaseName); }
        public override void Close() { Interna.Close(); }
        public override void Open() { Interna.Open(); }
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
        {
            return new Transaccion(this, Interna.BeginTransaction());
        }
        protected override DbCommand CreateDbCommand() { return new Comando { Connection = this }; }
        protected override void Dispose(bool disposing) { if (disposing) Interna.Dispose(); base.Dispose(disposing); }
    }

    /// <summary>
    /// Disposing this wrapper neither rolls back nor disposes the inner SQLite transaction, unlike
    /// SqlTransaction, which rolls back an uncommitted transaction on Dispose.
    /// </summary>
    public sealed class Transaccion : DbTransaction
    {
        private readonly Conexion conexion;
        internal readonly SqliteTransaction Interna;
        internal Transaccion(Conexion conexion, SqliteTransaction interna) { this.conexion = conexion; Interna = interna; }
        protected override DbConnection DbConnection { get { return conexion; } }
        public override IsolationLevel IsolationLevel { get { return Interna.IsolationLevel; } }
        public override void Commit() { Interna.Commit(); }
        public override void Rollback() { Interna.Rollback(); }
    }

    public sealed class Comando : DbCommand
    {
        private readonly SqliteCommand interno = new SqliteCommand();
        private Conexion conexion;
        private Transaccion transaccion;
        public override string CommandText { get; set; }
        public override int CommandTimeout { get { return interno.CommandTimeout; } set { interno.CommandTimeout = value; } }
        public override CommandType CommandType { get { return interno.CommandType; } set { interno.CommandType = value; } }
        public override bool DesignTimeVisible { get; set; }
        public override UpdateRowSource UpdatedRowSource { get { return interno.UpdatedRowSource; } set { interno.UpdatedRowSource = value; } }
        protected override DbConnection DbConnection
        {
            get { return conexion; }
            set { conexion = (Conexion)value; interno.Connection = conexion == null ? null : conexion.Interna; }
        }
        protected override DbParameterCollection DbParameterCollection { get { return interno.Parameters; } }
        protected override DbTransaction DbTransaction
        {
            get { return transaccion; }
            set { transaccion = (Transaccion)value; interno.Transaction = transaccion == null ? null : transaccion.Interna; }
        }
        public override void Cancel() { interno.Cancel(); }
        /// <summary>
        /// Prepare does nothing here, whereas SqlCommand.Prepare creates a prepared version of the
        /// command on the server.
        /// </summary>
        public override void Prepare() { }
        protected override DbParameter CreateDbParameter() { return interno.CreateParameter(); }
        private SqliteCommand Preparado() { interno.CommandText = Traductor.Traducir(CommandText); return interno; }
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) { return Preparado().ExecuteReader(behavior); }
        public override int ExecuteNonQuery() { return Preparado().ExecuteNonQuery(); }
        public override object ExecuteScalar() { return Preparado().ExecuteScalar(); }
        protected override void Dispose(bool disposing) { if (disposing) interno.Dispose(); base.Dispose(disposing); }
    }

    public sealed class Adaptador : DbDataAdapter
    {
    }
}
