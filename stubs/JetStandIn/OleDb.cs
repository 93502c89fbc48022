// Stand-in for System.Data.OleDb (Jet 4.0 provider): the types and members the project calls, on SQLite through JetStandIn.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.Common;
using JetStandIn;

namespace System.Data.OleDb
{
    public sealed class OleDbConnection : JetConnection
    {
        public OleDbConnection() { }
        public OleDbConnection(string connectionString) : base(connectionString) { }
        public string Provider { get { string p; return JetConnectionString.Parse(ConnectionString).TryGetValue("Provider", out p) ? p : ""; } }
        internal override Exception MakeError(string message, Exception inner) { return new OleDbException(message, inner); }
        protected override JetTransaction NewTransaction(IsolationLevel level) { return new OleDbTransaction(this, level); }
        public new OleDbTransaction BeginTransaction() { return (OleDbTransaction)BeginDbTransaction(IsolationLevel.ReadCommitted); }
        public new OleDbTransaction BeginTransaction(IsolationLevel isolationLevel) { return (OleDbTransaction)BeginDbTransaction(isolationLevel); }
        public new OleDbCommand CreateCommand() { return new OleDbCommand { Connection = this }; }
        protected override DbCommand CreateDbCommand() { return CreateCommand(); }
        /// <summary>
        /// Answers only the Columns, Tables and Tables_Info rowsets, giving the last two the same
        /// table, and throws ArgumentException for any other GUID. System.Data.OleDb asks the
        /// provider for any schema rowset it supports.
        /// </summary>
        public DataTable GetOleDbSchemaTable(Guid schema, object[] restrictions)
        {
            if (schema == OleDbSchemaGuid.Columns) return SchemaColumns(restrictions);
            if (schema == OleDbSchemaGuid.Tables || schema == OleDbSchemaGuid.Tables_Info) return SchemaTables(restrictions);
            throw new ArgumentException("The schema rowset is not supported by the stand-in.", "schema");
        }
        /// <summary>
        /// Empty here; in System.Data.OleDb it lets the OLE DB object pool be cleared once the last
        /// provider is released.
        /// </summary>
        public static void ReleaseObjectPool() { }
    }

    public sealed class OleDbTransaction : JetTransaction
    {
        internal OleDbTransaction(OleDbConnection connection, IsolationLevel level) : base(connection, level) { }
        public new OleDbConnection Connection { get { return (OleDbConnection)DbConnection; } }
    }

    public sealed class OleDbCommand : JetCommand<OleDbConnection, OleDbTransaction, OleDbParameterCollection, OleDbDataReader>, ICloneable
    {
        public OleDbCommand() { }
        public OleDbCommand(string cmdText) { CommandText = cmdText; }
        public OleDbCommand(string cmdText, OleDbConnection connection) { CommandText = cmdText; Connection = connection; }
        public OleDbCommand(string cmdText, OleDbConnection connection, OleDbTransaction transaction) { CommandText = cmdText; Connection = connection; Transaction = transaction; }
        protected override DbParameter CreateDbParameter() { return new OleDbParameter(); }
        public new OleDbParameter CreateParameter() { return new OleDbParameter(); }
        protected override JetDataReader NewReader(Mono.Data.Sqlite.SqliteDataReader inner, Mono.Data.Sqlite.SqliteCommand command, CommandBehavior behavior) { return new OleDbDataReader(inner, command, this, behavior); }
        public OleDbCommand Clone()
        {
            var c = new OleDbCommand(CommandText, Connection, Transaction) { CommandType = CommandType, CommandTimeout = CommandTimeout, UpdatedRowSource = UpdatedRowSource };
            foreach (OleDbParameter p in Parameters) c.Parameters.Add(p.Clone());
            return c;
        }
        object ICloneable.Clone() { return Clone(); }
    }

    public sealed class OleDbDataReader : JetDataReader
    {
        internal OleDbDataReader(Mono.Data.Sqlite.SqliteDataReader inner, Mono.Data.Sqlite.SqliteCommand command, DbCommand owner, CommandBehavior behavior) : base(inner, command, owner, behavior) { }
    }

    public sealed class OleDbParameter : JetParameter, ICloneable
    {
        OleDbType oleDbType = OleDbType.VarWChar;
        public OleDbParameter() { }
        public OleDbParameter(string name, object value) { ParameterName = name; Value = value; }
        public OleDbParameter(string name, OleDbType dataType) { ParameterName = name; OleDbType = dataType; }
        public OleDbParameter(string name, OleDbType dataType, int size) : this(name, dataType) { Size = size; }
        public OleDbParameter(string name, OleDbType dataType, int size, string srcColumn) : this(name, dataType, size) { SourceColumn = srcColumn; }
        public OleDbParameter(string parameterName, OleDbType dbType, int size, ParameterDirection direction, bool isNullable, byte precision, byte scale, string srcColumn, DataRowVersion srcVersion, object value)
            : this(parameterName, dbType, size, srcColumn)
        {
            Direction = direction; IsNullable = isNullable; Precision = precision; Scale = scale; SourceVersion = srcVersion; Value = value;
        }
        public OleDbParameter(string parameterName, OleDbType dbType, int size, ParameterDirection direction, byte precision, byte scale, string sourceColumn, DataRowVersion sourceVersion, bool sourceColumnNullMapping, object value)
            : this(parameterName, dbType, size, sourceColumn)
        {
            Direction = direction; Precision = precision; Scale = scale; SourceVersion = sourceVersion; SourceColumnNullMapping = sourceColumnNullMapping; Value = value;
        }
        public OleDbType OleDbType
        {
            get { return oleDbType; }
            set { oleDbType = value; base.DbType = JetTypes.DbTypeOf(value); }
        }
        public override DbType DbType
        {
            get { return base.DbType; }
            // The OleDbType follows through JetTypes.OleDbTypeCode. So here DbType.String and
            // AnsiString both give WChar, DbType.Decimal gives Currency and DbType.Date gives
            // Date. System.Data.OleDb gives VarWChar, VarChar, Decimal and DBDate for those.
            set { base.DbType = value; oleDbType = JetTypes.OleDbTypeCode(DbTypeClr(value)); }
        }
        protected override void OnValueTypeInferred() { oleDbType = JetTypes.OleDbTypeCode(DbTypeClr(base.DbType)); }
        static Type DbTypeClr(DbType t)
        {
            switch (t)
            {
                case DbType.Boolean: return typeof(bool);
                case DbType.Byte: return typeof(byte);
                case DbType.Int16: return typeof(short);
                case DbType.Int32: return typeof(int);
                case DbType.Int64: return typeof(long);
                case DbType.Single: return typeof(float);
                case DbType.Double: return typeof(double);
                case DbType.Decimal: case DbType.Currency: return typeof(decimal);
                case DbType.Date: case DbType.DateTime: case DbType.DateTime2: return typeof(DateTime);
                case DbType.Guid: return typeof(Guid);
                case DbType.Binary: return typeof(byte[]);
                case DbType.Object: return typeof(object);
            }
            return typeof(string);
        }
        public OleDbParameter Clone()
        {
            var p = new OleDbParameter(ParameterName, OleDbType, Size, Direction, IsNullable, Precision, Scale, SourceColumn, SourceVersion, Value);
            p.SourceColumnNullMapping = SourceColumnNullMapping;
            return p;
        }
        object ICloneable.Clone() { return Clone(); }
    }

    public sealed class OleDbParameterCollection : JetParameterCollection
    {
        public new OleDbParameter this[int index] { get { return (OleDbParameter)GetParameter(index); } set { SetParameter(index, value); } }
        public new OleDbParameter this[string parameterName] { get { return (OleDbParameter)GetParameter(parameterName); } set { SetParameter(parameterName, value); } }
        public OleDbParameter Add(OleDbParameter value) { base.Add(value); return value; }
        public OleDbParameter Add(string parameterName, object value) { return Add(new OleDbParameter(parameterName, value)); }
        public OleDbParameter Add(string parameterName, OleDbType oleDbType) { return Add(new OleDbParameter(parameterName, oleDbType)); }
        public OleDbParameter Add(string parameterName, OleDbType oleDbType, int size) { return Add(new OleDbParameter(parameterName, oleDbType, size)); }
        public OleDbParameter Add(string parameterName, OleDbType oleDbType, int size, string sourceColumn) { return Add(new OleDbParameter(parameterName, oleDbType, size, sourceColumn)); }
        public OleDbParameter AddWithValue(string parameterName, object value) { return Add(new OleDbParameter(parameterName, value)); }
        public void AddRange(OleDbParameter[] values) { base.AddRange(values); }
    }

    public sealed class OleDbDataAdapter : JetDataAdapter<OleDbCommand>
    {
        public OleDbDataAdapter() { }
        public OleDbDataAdapter(OleDbCommand selectCommand) { SelectCommand = selectCommand; }
        public OleDbDataAdapter(string selectCommandText, OleDbConnection selectConnection) { SelectCommand = new OleDbCommand(selectCommandText, selectConnection); }
        public OleDbDataAdapter(string selectCommandText, string selectConnectionString) { SelectCommand = new OleDbCommand(selectCommandText, new OleDbConnection(selectConnectionString)); }
        public event OleDbRowUpdatingEventHandler RowUpdating;
        public event OleDbRowUpdatedEventHandler RowUpdated;
        protected override RowUpdatedEventArgs CreateRowUpdatedEvent(DataRow dataRow, IDbCommand command, StatementType statementType, DataTableMapping tableMapping)
        { return new OleDbRowUpdatedEventArgs(dataRow, command, statementType, tableMapping); }
        protected override RowUpdatingEventArgs CreateRowUpdatingEvent(DataRow dataRow, IDbCommand command, StatementType statementType, DataTableMapping tableMapping)
        { return new OleDbRowUpdatingEventArgs(dataRow, command, statementType, tableMapping); }
        protected override void OnRowUpdated(RowUpdatedEventArgs value) { var h = RowUpdated; if (h != null) h(this, (OleDbRowUpdatedEventArgs)value); }
        protected override void OnRowUpdating(RowUpdatingEventArgs value) { var h = RowUpdating; if (h != null) h(this, (OleDbRowUpdatingEventArgs)value); }
    }

    public sealed class OleDbRowUpdatedEventArgs : RowUpdatedEventArgs
    {
        public OleDbRowUpdatedEventArgs(DataRow dataRow, IDbCommand command, StatementType statementType, DataTableMapping tableMapping) : base(dataRow, command, statementType, tableMapping) { }
        public new OleDbCommand Command { get { return (OleDbCommand)base.Command; } }
    }

    public sealed class OleDbRowUpdatingEventArgs : RowUpdatingEventArgs
    {
        public OleDbRowUpdatingEventArgs(DataRow dataRow, IDbCommand command, StatementType statementType, DataTableMapping tableMapping) : base(dataRow, command, statementType, tableMapping) { }
        public new OleDbCommand Command { get { return (OleDbCommand)base.Command; } set { base.Command = value; } }
    }

    public delegate void OleDbRowUpdatedEventHandler(object sender, OleDbRowUpdatedEventArgs e);
    public delegate void OleDbRowUpdatingEventHandler(object sender, OleDbRowUpdatingEventArgs e);

    public sealed class OleDbCommandBuilder : JetCommandBuilder<OleDbDataAdapter, OleDbCommand>
    {
        public OleDbCommandBuilder() { }
        public OleDbCommandBuilder(OleDbDataAdapter adapter) { DataAdapter = adapter; }
        protected override void SetRowUpdatingHandler(DbDataAdapter adapter)
        {
            if (adapter == base.DataAdapter) ((OleDbDataAdapter)adapter).RowUpdating -= OnRowUpdating;
            else ((OleDbDataAdapter)adapter).RowUpdating += OnRowUpdating;
        }
        void OnRowUpdating(object sender, OleDbRowUpdatingEventArgs e) { Handler(sender, e); }
    }

    public sealed class OleDbError
    {
        /// <summary>
        /// Message is the exception text, while Source, SQLState and NativeError are fixed here.
        /// System.Data.OleDb fills each from the provider's error record.
        /// </summary>
        internal OleDbError(string message) { Message = message; Source = "Microsoft JET Database Engine"; SQLState = "3000"; }
        public string Message { get; private set; }
        public int NativeError { get { return -1; } }
        public string Source { get; private set; }
        public string SQLState { get; private set; }
        public override string ToString() { return Message; }
    }

    public sealed class OleDbErrorCollection : ICollection
    {
        readonly List<OleDbError> errors = new List<OleDbError>();
        /// <summary>
        /// Holds exactly one error built from the message. System.Data.OleDb lists one entry for
        /// each error the provider returned.
        /// </summary>
        internal OleDbErrorCollection(string message) { errors.Add(new OleDbError(message)); }
        public int Count { get { return errors.Count; } }
        public OleDbError this[int index] { get { return errors[index]; } }
        public void CopyTo(Array array, int index) { ((ICollection)errors).CopyTo(array, index); }
        public IEnumerator GetEnumerator() { return errors.GetEnumerator(); }
        bool ICollection.IsSynchronized { get { return false; } }
        object ICollection.SyncRoot { get { return this; } }
    }

    [Serializable]
    public sealed class OleDbException : DbException
    {
        readonly OleDbErrorCollection errors;
        internal OleDbException(string message, Exception inner) : base(message, inner) { errors = new OleDbErrorCollection(message); HResult = unchecked((int)0x80004005); }
        public OleDbErrorCollection Errors { get { return errors; } }
        /// <summary>
        /// A fixed string here; System.Data.OleDb takes Source from the first error in Errors.
        /// </summary>
        public override string Source { get { return "Microsoft JET Database Engine"; } }
    }

    /// <summary>
    /// Only Tables, Tables_Info and Columns exist here; System.Data.OleDb defines many more schema
    /// rowset GUIDs.
    /// </summary>
    public sealed class OleDbSchemaGuid
    {
        public static readonly Guid Tables = new Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d");
        public static readonly Guid Tables_Info = new Guid("c8b522e0-5cf3-11ce-ade5-00aa0044773d");
        public static readonly Guid Columns = new Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d");
    }

    public enum OleDbType
    {
        Empty = 0, SmallInt = 2, Integer = 3, Single = 4, Double = 5, Currency = 6, Date = 7, BSTR = 8, IDispatch = 9, Error = 10,
        Boolean = 11, Variant = 12, IUnknown = 13, Decimal = 14, TinyInt = 16, UnsignedTinyInt = 17, UnsignedSmallInt = 18,
        UnsignedInt = 19, BigInt = 20, UnsignedBigInt = 21, Filetime = 64, Guid = 72, Binary = 128, Char = 129, WChar = 130,
        Numeric = 131, DBDate = 133, DBTime = 134, DBTimeStamp = 135, PropVariant = 138, VarNumeric = 139, VarChar = 200,
        LongVarChar = 201, VarWChar = 202, LongVarWChar = 203, VarBinary = 204, LongVarBinary = 205,
    }
}
