// Stand-in for the ODBC provider (Microsoft.Data.Odbc, the API of System.Data.Odbc; Access driver): the types and members the project calls, on SQLite through JetStandIn.
using System;
using System.Data;
using System.Data.Common;
using JetStandIn;

namespace Microsoft.Data.Odbc
{
    public sealed class OdbcConnection : JetConnection
    {
        public OdbcConnection() { }
        public OdbcConnection(string connectionString) : base(connectionString) { }
        /// <summary>
        /// Reads the Driver keyword from the connection string, or gives an empty string when the
        /// keyword is absent. System.Data.Odbc instead reports the file name of the driver loaded
        /// for the open connection.
        /// </summary>
        public string Driver { get { string p; return JetConnectionString.Parse(ConnectionString).TryGetValue("Driver", out p) ? p : ""; } }
        internal override Exception MakeError(string message, Exception inner) { return new OdbcException(message, inner); }
        protected override JetTransaction NewTransaction(IsolationLevel level) { return new OdbcTransaction(this, level); }
        public new OdbcTransaction BeginTransaction() { return (OdbcTransaction)BeginDbTransaction(IsolationLevel.ReadCommitted); }
        public new OdbcTransaction BeginTransaction(IsolationLevel isolationLevel) { return (OdbcTransaction)BeginDbTransaction(isolationLevel); }
        public new OdbcCommand CreateCommand() { return new OdbcCommand { Connection = this }; }
        protected override DbCommand CreateDbCommand() { return CreateCommand(); }
        public override DataTable GetSchema(string collectionName, string[] restrictionValues)
        {
            if (string.Equals(collectionName, "Tables", StringComparison.OrdinalIgnoreCase)) return SchemaTables(restrictionValues);
            if (string.Equals(collectionName, "Columns", StringComparison.OrdinalIgnoreCase)) return SchemaColumns(restrictionValues);
            return base.GetSchema(collectionName, restrictionValues);
        }
        public override DataTable GetSchema(string collectionName) { return GetSchema(collectionName, null); }
    }

    public sealed class OdbcTransaction : JetTransaction
    {
        internal OdbcTransaction(OdbcConnection connection, IsolationLevel level) : base(connection, level) { }
        public new OdbcConnection Connection { get { return (OdbcConnection)DbConnection; } }
    }

    public sealed class OdbcCommand : JetCommand<OdbcConnection, OdbcTransaction, OdbcParameterCollection, OdbcDataReader>
    {
        public OdbcCommand() { }
        public OdbcCommand(string cmdText) { CommandText = cmdText; }
        public OdbcCommand(string cmdText, OdbcConnection connection) { CommandText = cmdText; Connection = connection; }
        public OdbcCommand(string cmdText, OdbcConnection connection, OdbcTransaction transaction) { CommandText = cmdText; Connection = connection; Transaction = transaction; }
        protected override DbParameter CreateDbParameter() { return new OdbcParameter(); }
        public new OdbcParameter CreateParameter() { return new OdbcParameter(); }
        protected override JetDataReader NewReader(Mono.Data.Sqlite.SqliteDataReader inner, Mono.Data.Sqlite.SqliteCommand command, CommandBehavior behavior) { return new OdbcDataReader(inner, command, this, behavior); }
    }

    public sealed class OdbcDataReader : JetDataReader
    {
        internal OdbcDataReader(Mono.Data.Sqlite.SqliteDataReader inner, Mono.Data.Sqlite.SqliteCommand command, DbCommand owner, CommandBehavior behavior) : base(inner, command, owner, behavior) { }
    }

    public sealed class OdbcParameter : JetParameter
    {
        public OdbcParameter() { }
        public OdbcParameter(string name, object value) { ParameterName = name; Value = value; }
    }

    public sealed class OdbcParameterCollection : JetParameterCollection
    {
        public new OdbcParameter this[int index] { get { return (OdbcParameter)GetParameter(index); } set { SetParameter(index, value); } }
        public new OdbcParameter this[string parameterName] { get { return (OdbcParameter)GetParameter(parameterName); } set { SetParameter(parameterName, value); } }
        public OdbcParameter Add(OdbcParameter value) { base.Add(value); return value; }
        public OdbcParameter AddWithValue(string parameterName, object value) { return Add(new OdbcParameter(parameterName, value)); }
    }

    /// <summary>
    /// Only RowUpdating is exposed here; the System.Data.Odbc adapter also raises a RowUpdated
    /// event.
    /// </summary>
    public sealed class OdbcDataAdapter : JetDataAdapter<OdbcCommand>
    {
        public OdbcDataAdapter() { }
        public OdbcDataAdapter(OdbcCommand selectCommand) { SelectCommand = selectCommand; }
        public OdbcDataAdapter(string selectCommandText, OdbcConnection selectConnection) { SelectCommand = new OdbcCommand(selectCommandText, selectConnection); }
        public OdbcDataAdapter(string selectCommandText, string selectConnectionString) { SelectCommand = new OdbcCommand(selectCommandText, new OdbcConnection(selectConnectionString)); }
        public event OdbcRowUpdatingEventHandler RowUpdating;
        protected override RowUpdatingEventArgs CreateRowUpdatingEvent(DataRow dataRow, IDbCommand command, StatementType statementType, DataTableMapping tableMapping)
        { return new OdbcRowUpdatingEventArgs(dataRow, command, statementType, tableMapping); }
        protected override void OnRowUpdating(RowUpdatingEventArgs value) { var h = RowUpdating; if (h != null) h(this, (OdbcRowUpdatingEventArgs)value); }
    }

    public sealed class OdbcRowUpdatingEventArgs : RowUpdatingEventArgs
    {
        public OdbcRowUpdatingEventArgs(DataRow row, IDbCommand command, StatementType statementType, DataTableMapping tableMapping) : base(row, command, statementType, tableMapping) { }
    }

    public delegate void OdbcRowUpdatingEventHandler(object sender, OdbcRowUpdatingEventArgs e);

    public sealed class OdbcCommandBuilder : JetCommandBuilder<OdbcDataAdapter, OdbcCommand>
    {
        public OdbcCommandBuilder() { }
        public OdbcCommandBuilder(OdbcDataAdapter adapter) { DataAdapter = adapter; }
        protected override void SetRowUpdatingHandler(DbDataAdapter adapter)
        {
            if (adapter == base.DataAdapter) ((OdbcDataAdapter)adapter).RowUpdating -= OnRowUpdating;
            else ((OdbcDataAdapter)adapter).RowUpdating += OnRowUpdating;
        }
        void OnRowUpdating(object sender, OdbcRowUpdatingEventArgs e) { Handler(sender, e); }
    }

    [Serializable]
    public sealed class OdbcException : DbException
    {
        /// <summary>
        /// HResult and Source are fixed here, and there is no Errors collection. In
        /// System.Data.Odbc the exception carries an OdbcErrorCollection and takes its Source from
        /// the driver's errors.
        /// </summary>
        internal OdbcException(string message, Exception inner) : base(message, inner) { HResult = unchecked((int)0x80131937); }
        public override string Source { get { return "odbcjt32.dll"; } }
    }
}
