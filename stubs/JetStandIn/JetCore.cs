// Stand-in for the Jet (MS Access) engine: shared base of the OleDb and Odbc stand-in types, on Mono.Data.Sqlite.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.Common;
using System.Globalization;
using System.IO;
using System.Text;
using Mono.Data.Sqlite;

namespace JetStandIn
{
    public abstract class JetConnection : DbConnection
    {
        string connectionString = "";
        internal SqliteConnection Inner;
        internal SqliteTransaction InnerTransaction;
        internal string FilePath;
        internal Dictionary<string, string> SavedQueries;
        ConnectionState state = ConnectionState.Closed;

        protected JetConnection() { }
        protected JetConnection(string connectionString) { ConnectionString = connectionString; }

        internal abstract Exception MakeError(string message, Exception inner);

        public override string ConnectionString
        {
            get { return connectionString; }
            set { connectionString = value ?? ""; }
        }
        public override string Database { get { return ""; } }
        public override string DataSource { get { return JetConnectionString.Path(connectionString) ?? ""; } }
        public override string ServerVersion { get { return "04.00.0000"; } }
        public override ConnectionState State { get { return state; } }
        /// <summary>
        /// Fixed at 15, the OleDbConnection default; a Connect Timeout given in the connection
        /// string is not read here, though OleDbConnection reports it.
        /// </summary>
        public override int ConnectionTimeout { get { return 15; } }
        public override void ChangeDatabase(string databaseName) { throw new NotSupportedException(); }

        public override void Open()
        {
            if (state == ConnectionState.Open)
                throw new InvalidOperationException("The connection is already open.");
            string path = JetConnectionString.Path(connectionString);
            if (string.IsNullOrEmpty(path))
                throw MakeError("No data source was given in the connection string.", null);
            string file = JetConnectionString.Resolve(path);
            if (!File.Exists(file) && !JetConnectionString.IsExcel(connectionString))
                throw MakeError("Could not find file '" + path + "'.", null);
            FilePath = file;
            SavedQueries = null;
            JetFunctions.EnsureRegistered();
            // Only SQLite files can be opened, so a real Access database file fails here with
            // Jet's unrecognized-format message, which Jet itself gives only for files it cannot
            // read.
            try
            {
                Inner = new SqliteConnection("Data Source=" + file + ";Version=3;Pooling=False");
                Inner.Open();
                using (var c = Inner.CreateCommand())
                {
                    c.CommandText = "PRAGMA busy_timeout=30000; PRAGMA case_sensitive_like=0; SELECT count(*) FROM sqlite_master";
                    c.ExecuteNonQuery();
                }
            }
            catch (SqliteException e)
            {
                if (Inner != null) Inner.Dispose();
                Inner = null;
                throw MakeError(e.ErrorCode == SQLiteErrorCode.NotADatabase ? "Unrecognized database format '" + path + "'." : JetCommand.Message(e), e);
            }
            state = ConnectionState.Open;
            OnStateChange(new StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open));
        }

        public override void Close()
        {
            if (state == ConnectionState.Closed) return;
            if (InnerTransaction != null) { try { InnerTransaction.Rollback(); } catch { } InnerTransaction = null; }
            Inner.Dispose();
            Inner = null;
            state = ConnectionState.Closed;
            OnStateChange(new StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed));
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) Close();
            base.Dispose(disposing);
        }

        internal void CheckOpen()
        {
            if (state != ConnectionState.Open)
                throw new InvalidOperationException("The command requires an open and available Connection. The connection's current state is closed.");
        }

        protected abstract JetTransaction NewTransaction(IsolationLevel level);

        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
        {
            CheckOpen();
            if (InnerTransaction != null)
                throw new InvalidOperationException("Nested transactions are not supported.");
            // The requested isolation level is only stored on the returned transaction object; the
            // SQLite transaction is begun the same way whatever level is asked for, whereas OleDb
            // passes the level to the provider.
            try { InnerTransaction = Inner.BeginTransaction(IsolationLevel.ReadCommitted); }
            catch (SqliteException e) { throw MakeError(JetCommand.Message(e), e); }
            return NewTransaction(isolationLevel);
        }

        /// <summary>
        /// Only TABLE_NAME and TABLE_TYPE are filled: the GUID, description, property ID and
        /// creation and modification dates stay null, where Jet's schema rowset gives the dates,
        /// and only the name and type restrictions (indexes 2 and 3) are applied.
        /// </summary>
        internal DataTable SchemaTables(object[] restrictions)
        {
            CheckOpen();
            var dt = new DataTable("Tables");
            foreach (var n in new[] { "TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE" })
                dt.Columns.Add(n, typeof(string));
            dt.Columns.Add("TABLE_GUID", typeof(Guid));
            dt.Columns.Add("DESCRIPTION", typeof(string));
            dt.Columns.Add("TABLE_PROPID", typeof(long));
            dt.Columns.Add("DATE_CREATED", typeof(DateTime));
            dt.Columns.Add("DATE_MODIFIED", typeof(DateTime));
            using (var c = Inner.CreateCommand())
            {
                c.CommandText = "SELECT name, type FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite_%' ORDER BY name";
                using (var r = c.ExecuteReader())
                    while (r.Read())
                    {
                        string name = r.GetString(0);
                        string type = r.GetString(1) == "view" ? "VIEW" : name.StartsWith("MSys", StringComparison.OrdinalIgnoreCase) ? "SYSTEM TABLE" : "TABLE";
                        if (!Matches(restrictions, 2, name) || !Matches(restrictions, 3, type)) continue;
                        dt.Rows.Add(null, null, name, type);
                    }
            }
            return dt;
        }

        /// <summary>
        /// Fills name, position, default, nullability, type code and, for text columns, the
        /// declared length (0 where none is declared); GUID, flags, numeric precision and scale and
        /// description stay null, though Jet's column rowset fills flags and precision, and only
        /// the table and column restrictions are applied.
        /// </summary>
        internal DataTable SchemaColumns(object[] restrictions)
        {
            CheckOpen();
            var dt = new DataTable("Columns");
            foreach (var n in new[] { "TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "COLUMN_NAME" })
                dt.Columns.Add(n, typeof(string));
            dt.Columns.Add("COLUMN_GUID", typeof(Guid));
            dt.Columns.Add("COLUMN_PROPID", typeof(long));
            dt.Columns.Add("ORDINAL_POSITION", typeof(long));
            dt.Columns.Add("COLUMN_HASDEFAULT", typeof(bool));
            dt.Columns.Add("COLUMN_DEFAULT", typeof(string));
            dt.Columns.Add("COLUMN_FLAGS", typeof(long));
            dt.Columns.Add("IS_NULLABLE", typeof(bool));
            dt.Columns.Add("DATA_TYPE", typeof(int));
            dt.Columns.Add("TYPE_GUID", typeof(Guid));
            dt.Columns.Add("CHARACTER_MAXIMUM_LENGTH", typeof(long));
            dt.Columns.Add("CHARACTER_OCTET_LENGTH", typeof(long));
            dt.Columns.Add("NUMERIC_PRECISION", typeof(int));
            dt.Columns.Add("NUMERIC_SCALE", typeof(short));
            dt.Columns.Add("DATETIME_PRECISION", typeof(long));
            dt.Columns.Add("DESCRIPTION", typeof(string));
            var tables = new List<string>();
            foreach (DataRow t in SchemaTables(new object[] { null, null, restrictions != null && restrictions.Length > 2 ? restrictions[2] : null }).Rows)
                tables.Add((string)t["TABLE_NAME"]);
            foreach (string table in tables)
                using (var c = Inner.CreateCommand())
                {
                    c.CommandText = "PRAGMA table_info(\"" + table.Replace("\"", "\"\"") + "\")";
                    using (var r = c.ExecuteReader())
                        while (r.Read())
                        {
                            string col = Convert.ToString(r.GetValue(1));
                            if (!Matches(restrictions, 3, col)) continue;
                            string decl = Convert.ToString(r.GetValue(2));
                            Type clr = JetTypes.FromDeclared(decl) ?? typeof(string);
                            object def = r.GetValue(4);
                            var row = dt.NewRow();
                            row["TABLE_NAME"] = table;
                            row["COLUMN_NAME"] = col;
                            row["ORDINAL_POSITION"] = Convert.ToInt64(r.GetValue(0)) + 1;
                            row["COLUMN_HASDEFAULT"] = !(def is DBNull);
                            if (!(def is DBNull)) row["COLUMN_DEFAULT"] = Convert.ToString(def);
                            row["IS_NULLABLE"] = Convert.ToInt64(r.GetValue(3)) == 0;
                            row["DATA_TYPE"] = (int)JetTypes.OleDbTypeCode(clr);
                            int len = JetTypes.Length(decl);
                            if (clr == typeof(string)) row["CHARACTER_MAXIMUM_LENGTH"] = len > 0 ? len : 0;
                            dt.Rows.Add(row);
                        }
                }
            return dt;
        }

        static bool Matches(object[] restrictions, int i, string value)
        {
            if (restrictions == null || restrictions.Length <= i || restrictions[i] == null || restrictions[i] is DBNull) return true;
            return string.Equals(Convert.ToString(restrictions[i]), value, StringComparison.OrdinalIgnoreCase);
        }
    }

    static class JetConnectionString
    {
        /// <summary>
        /// A quoted value ends at its first closing quote, so a doubled quote inside it is not read
        /// as one quote character, as OLE DB and ODBC connection-string syntax reads it; any text
        /// after the closing quote up to the next semicolon is dropped.
        /// </summary>
        internal static Dictionary<string, string> Parse(string s)
        {
            var d = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            int i = 0;
            while (i < s.Length)
            {
                int eq = s.IndexOf('=', i);
                if (eq < 0) break;
                string key = s.Substring(i, eq - i).Trim(' ', ';');
                i = eq + 1;
                while (i < s.Length && s[i] == ' ') i++;
                var sb = new StringBuilder();
                if (i < s.Length && (s[i] == '"' || s[i] == '\'' || s[i] == '{'))
                {
                    char close = s[i] == '{' ? '}' : s[i];
                    i++;
                    while (i < s.Length && s[i] != close) sb.Append(s[i++]);
                    i++;
                    while (i < s.Length && s[i] != ';') i++;
                }
                else
                    while (i < s.Length && s[i] != ';') sb.Append(s[i++]);
                i++;
                d[key] = sb.ToString().Trim();
            }
            return d;
        }

        internal static string Path(string s)
        {
            var d = Parse(s ?? "");
            string p;
            if (d.TryGetValue("Data Source", out p) || d.TryGetValue("DBQ", out p)) return p;
            return null;
        }

        // The Excel driver makes the workbook it is pointed at; here it is a SQLite file too.
        internal static bool IsExcel(string s)
        {
            var d = Parse(s ?? "");
            string v;
            return (d.TryGetValue("Driver", out v) || d.TryGetValue("Extended Properties", out v)) && v.IndexOf("Excel", StringComparison.OrdinalIgnoreCase) >= 0;
        }

        // Windows paths: backslashes become slashes, and each part is matched without regard to case
        // where the exact name is missing.
        internal static string Resolve(string path)
        {
            string p = path.Replace('\\', '/');
            if (File.Exists(p) || Directory.Exists(p)) return p;
            string dir = System.IO.Path.GetDirectoryName(p);
            string name = System.IO.Path.GetFileName(p);
            if (string.IsNullOrEmpty(dir)) dir = ".";
            else dir = Resolve(dir);
            if (Directory.Exists(dir))
                foreach (string e in Directory.GetFileSystemEntries(dir))
                    if (string.Equals(System.IO.Path.GetFileName(e), name, StringComparison.OrdinalIgnoreCase))
                        return e;
            return System.IO.Path.Combine(dir, name);
        }
    }

    public abstract class JetTransaction : DbTransaction
    {
        readonly JetConnection connection;
        readonly IsolationLevel level;
        protected JetTransaction(JetConnection connection, IsolationLevel level) { this.connection = connection; this.level = level; }
        protected override DbConnection DbConnection { get { return connection; } }
        public override IsolationLevel IsolationLevel { get { return level; } }
        public override void Commit() { Finish(true); }
        public override void Rollback() { Finish(false); }
        void Finish(bool commit)
        {
            var t = connection.InnerTransaction;
            if (t == null) throw new InvalidOperationException("This transaction has completed; it is no longer usable.");
            connection.InnerTransaction = null;
            try { if (commit) t.Commit(); else t.Rollback(); }
            catch (SqliteException e) { throw connection.MakeError(JetCommand.Message(e), e); }
        }
        protected override void Dispose(bool disposing)
        {
            if (disposing && connection.InnerTransaction != null && connection.State == ConnectionState.Open) Rollback();
            base.Dispose(disposing);
        }
    }

    public abstract class JetParameter : DbParameter
    {
        string name = "", sourceColumn = "";
        object value;
        DbType dbType = DbType.String;
        internal bool DbTypeSet;
        public override DbType DbType { get { return dbType; } set { dbType = value; DbTypeSet = true; } }
        public override void ResetDbType() { dbType = DbType.String; DbTypeSet = false; }
        public override ParameterDirection Direction { get; set; } = ParameterDirection.Input;
        public override bool IsNullable { get; set; }
        public override string ParameterName { get { return name; } set { name = value ?? ""; } }
        public override int Size { get; set; }
        public override string SourceColumn { get { return sourceColumn; } set { sourceColumn = value ?? ""; } }
        public override bool SourceColumnNullMapping { get; set; }
        public override DataRowVersion SourceVersion { get; set; } = DataRowVersion.Current;
        public override object Value
        {
            get { return value; }
            set
            {
                this.value = value;
                if (!DbTypeSet && value != null && !(value is DBNull)) { dbType = JetTypes.DbTypeOf(value.GetType()); OnValueTypeInferred(); }
            }
        }
        public override byte Precision { get; set; }
        public override byte Scale { get; set; }
        protected virtual void OnValueTypeInferred() { }
        public override string ToString() { return name; }
    }

    public abstract class JetParameterCollection : DbParameterCollection
    {
        internal readonly List<DbParameter> Items = new List<DbParameter>();
        public override int Count { get { return Items.Count; } }
        public override object SyncRoot { get { return ((ICollection)Items).SyncRoot; } }
        /// <summary>
        /// No check is made for null or for a parameter already held by another collection, both of
        /// which OleDbParameterCollection.Add rejects with an exception; the value is only cast to
        /// DbParameter.
        /// </summary>
        public override int Add(object value) { Items.Add((DbParameter)value); return Items.Count - 1; }
        public override void AddRange(Array values) { foreach (object v in values) Add(v); }
        public override void Clear() { Items.Clear(); }
        public override bool Contains(object value) { return Items.Contains((DbParameter)value); }
        public override bool Contains(string value) { return IndexOf(value) >= 0; }
        public override void CopyTo(Array array, int index) { ((ICollection)Items).CopyTo(array, index); }
        public override IEnumerator GetEnumerator() { return Items.GetEnumerator(); }
        public override int IndexOf(object value) { return Items.IndexOf((DbParameter)value); }
        public override int IndexOf(string parameterName)
        {
            for (int i = 0; i < Items.Count; i++)
                if (string.Equals(Items[i].ParameterName, parameterName, StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }
        public override void Insert(int index, object value) { Items.Insert(index, (DbParameter)value); }
        public override void Remove(object value) { Items.Remove((DbParameter)value); }
        public override void RemoveAt(int index) { Items.RemoveAt(index); }
        public override void RemoveAt(string parameterName) { Items.RemoveAt(IndexOf(parameterName)); }
        protected override DbParameter GetParameter(int index) { return Items[index]; }
        protected override DbParameter GetParameter(string parameterName)
        {
            int i = IndexOf(parameterName);
            if (i < 0) throw new IndexOutOfRangeException("Parameter '" + parameterName + "' not found.");
            return Items[i];
        }
        protected override void SetParameter(int index, DbParameter value) { Items[index] = value; }
        protected override void SetParameter(string parameterName, DbParameter value) { Items[IndexOf(parameterName)] = value; }
    }

    public abstract class JetCommand : DbCommand
    {
        string commandText = "";
        JetConnection connection;
        JetTransaction transaction;
        protected JetCommand() { }

        public override string CommandText { get { return commandText; } set { commandText = value ?? ""; } }
        public override int CommandTimeout { get; set; } = 30;
        public override CommandType CommandType { get; set; } = CommandType.Text;
        public override bool DesignTimeVisible { get; set; } = true;
        public override UpdateRowSource UpdatedRowSource { get; set; } = UpdateRowSource.Both;
        protected override DbConnection DbConnection { get { return connection; } set { connection = (JetConnection)value; } }
        protected override DbTransaction DbTransaction { get { return transaction; } set { transaction = (JetTransaction)value; } }
        /// <summary>
        /// Both do nothing here: a running command cannot be stopped and nothing is prepared or
        /// checked, while OleDbCommand.Prepare needs an open connection and throws without one.
        /// </summary>
        public override void Cancel() { }
        public override void Prepare() { }

        protected abstract JetDataReader NewReader(SqliteDataReader inner, SqliteCommand command, CommandBehavior behavior);

        public override int ExecuteNonQuery()
        {
            return Run(delegate (SqliteCommand c) { return c.ExecuteNonQuery(); }, true);
        }

        public override object ExecuteScalar()
        {
            using (var r = ExecuteDbDataReader(CommandBehavior.Default))
                return r.Read() && r.FieldCount > 0 ? r.GetValue(0) : null;
        }

        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior)
        {
            SqliteCommand last = null;
            JetDataReader reader = null;
            Run(delegate (SqliteCommand c)
            {
                last = c;
                reader = NewReader(c.ExecuteReader(behavior & ~CommandBehavior.CloseConnection), c, behavior);
                reader.ViewChanges = LastViewChanges;
                return 0;
            }, false);
            return reader;
        }

        delegate int Step(SqliteCommand c);

        // Rows written through an updatable view (INSTEAD OF triggers), which SQLite's change count leaves out.
        internal Func<int> LastViewChanges;

        bool IsView(string name)
        {
            using (var c = connection.Inner.CreateCommand())
            {
                c.CommandText = "SELECT count(*) FROM sqlite_master WHERE type = 'view' AND name = ? COLLATE NOCASE";
                c.Parameters.Add(new SqliteParameter { Value = name });
                return Convert.ToInt64(c.ExecuteScalar()) > 0;
            }
        }

        long TotalChanges()
        {
            using (var c = connection.Inner.CreateCommand())
            {
                c.CommandText = "SELECT total_changes()";
                if (connection.InnerTransaction != null) c.Transaction = connection.InnerTransaction;
                return Convert.ToInt64(c.ExecuteScalar());
            }
        }

        internal static string Message(SqliteException e)
        {
            string m = e.Message;
            return m.StartsWith("SQLite error") ? m.Substring("SQLite error".Length).Trim() : m.Replace(Environment.NewLine, " ");
        }

        int Run(Step final, bool disposeFinal)
        {
            if (connection == null) throw new InvalidOperationException("ExecuteReader: Connection property has not been initialized.");
            connection.CheckOpen();
            string sql = CommandText;
            if (CommandType == CommandType.TableDirect) sql = "SELECT * FROM [" + sql + "]";
            List<JetStatement> statements;
            try
            {
                if (CommandType == CommandType.StoredProcedure)
                    statements = JetSql.SavedQuery(connection, sql, Parameters.Count);
                else
                    statements = JetSql.Translate(connection, sql);
            }
            catch (SqliteException e) { throw connection.MakeError(Message(e), e); }
            int p = 0, result = 0;
            for (int s = 0; s < statements.Count; s++)
            {
                var st = statements[s];
                var c = connection.Inner.CreateCommand();
                c.CommandText = st.Sql;
                c.CommandTimeout = CommandTimeout;
                if (connection.InnerTransaction != null) c.Transaction = connection.InnerTransaction;
                for (int i = 0; i < st.ParameterCount; i++, p++)
                {
                    if (p >= Parameters.Count)
                        throw connection.MakeError("No value given for one or more required parameters.", null);
                    c.Parameters.Add(new SqliteParameter { Value = JetTypes.ToStorage(Parameters[p]) });
                }
                bool isLast = s == statements.Count - 1;
                // A failure from here gives a message ending with the translated SQLite statement
                // in brackets, text that Jet's own error messages do not carry.
                try
                {
                    Func<int> viewChanges = null;
                    if (isLast && st.Target != null && IsView(st.Target))
                    {
                        long before = TotalChanges();
                        viewChanges = () => (int)(TotalChanges() - before);
                    }
                    LastViewChanges = viewChanges;
                    if (!isLast) c.ExecuteNonQuery();
                    else if (viewChanges != null && disposeFinal) { final(c); result = viewChanges(); }
                    else result = final(c);
                }
                catch (SqliteException e) { c.Dispose(); throw connection.MakeError(Message(e) + " [" + st.Sql + "]", e); }
                if (!isLast || disposeFinal) c.Dispose();
            }
            return result;
        }
    }

    public abstract class JetDataReader : DbDataReader
    {
        readonly SqliteDataReader inner;
        readonly SqliteCommand command;
        readonly DbCommand owner;
        readonly CommandBehavior behavior;
        Type[] types;

        protected JetDataReader(SqliteDataReader inner, SqliteCommand command, DbCommand owner, CommandBehavior behavior)
        {
            this.inner = inner; this.command = command; this.owner = owner; this.behavior = behavior;
        }

        Type ColumnType(int i)
        {
            if (types == null) types = new Type[inner.FieldCount];
            if (types[i] == null) types[i] = JetTypes.ColumnType(inner, i);
            return types[i];
        }

        public override object this[int ordinal] { get { return GetValue(ordinal); } }
        public override object this[string name] { get { return GetValue(GetOrdinal(name)); } }
        public override int Depth { get { return 0; } }
        public override int FieldCount { get { return inner.FieldCount; } }
        public override bool HasRows { get { return inner.HasRows; } }
        public override bool IsClosed { get { return inner.IsClosed; } }
        internal Func<int> ViewChanges;
        public override int RecordsAffected { get { return ViewChanges != null ? ViewChanges() : inner.RecordsAffected; } }
        public override bool Read() { return inner.Read(); }
        public override bool NextResult() { types = null; return inner.NextResult(); }
        public override void Close()
        {
            if (inner.IsClosed) return;
            inner.Close();
            command.Dispose();
            if ((behavior & CommandBehavior.CloseConnection) != 0 && owner.Connection != null) owner.Connection.Close();
        }
        public override string GetName(int ordinal) { return inner.GetName(ordinal); }
        public override int GetOrdinal(string name) { return inner.GetOrdinal(name); }
        public override string GetDataTypeName(int ordinal) { return ColumnType(ordinal).Name; }
        public override Type GetFieldType(int ordinal) { return ColumnType(ordinal); }
        public override object GetValue(int ordinal) { return JetTypes.FromStorage(inner, ordinal, ColumnType(ordinal)); }
        public override int GetValues(object[] values)
        {
            int n = Math.Min(values.Length, FieldCount);
            for (int i = 0; i < n; i++) values[i] = GetValue(i);
            return n;
        }
        public override bool IsDBNull(int ordinal) { return inner.IsDBNull(ordinal); }
        /// <summary>
        /// These getters convert the value with Convert, so reading a column as another type, such
        /// as GetInt32 on a text column of digits or GetString on a number, succeeds here, where
        /// OleDbDataReader throws InvalidCastException.
        /// </summary>
        public override bool GetBoolean(int ordinal) { return Convert.ToBoolean(GetValue(ordinal)); }
        public override byte GetByte(int ordinal) { return Convert.ToByte(GetValue(ordinal)); }
        public override char GetChar(int ordinal) { return Convert.ToChar(GetValue(ordinal)); }
        public override DateTime GetDateTime(int ordinal) { return Convert.ToDateTime(GetValue(ordinal)); }
        public override decimal GetDecimal(int ordinal) { return Convert.ToDecimal(GetValue(ordinal)); }
        public override double GetDouble(int ordinal) { return Convert.ToDouble(GetValue(ordinal)); }
        public override float GetFloat(int ordinal) { return Convert.ToSingle(GetValue(ordinal)); }
        public override Guid GetGuid(int ordinal) { object v = GetValue(ordinal); return v is Guid ? (Guid)v : new Guid(Convert.ToString(v)); }
        public override short GetInt16(int ordinal) { return Convert.ToInt16(GetValue(ordinal)); }
        public override int GetInt32(int ordinal) { return Convert.ToInt32(GetValue(ordinal)); }
        public override long GetInt64(int ordinal) { return Convert.ToInt64(GetValue(ordinal)); }
        public override string GetString(int ordinal) { return Convert.ToString(GetValue(ordinal), CultureInfo.InvariantCulture); }
        public override long GetBytes(int ordinal, long dataOffset, byte[] buffer, int bufferOffset, int length) { return inner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length); }
        public override long GetChars(int ordinal, long dataOffset, char[] buffer, int bufferOffset, int length)
        {
            string s = GetString(ordinal);
            if (buffer == null) return s.Length;
            int n = (int)Math.Max(0, Math.Min(length, s.Length - dataOffset));
            s.CopyTo((int)dataOffset, buffer, bufferOffset, n);
            return n;
        }
        public override IEnumerator GetEnumerator() { return new DbEnumerator(this, (behavior & CommandBehavior.CloseConnection) != 0); }

        public override DataTable GetSchemaTable()
        {
            DataTable t = inner.GetSchemaTable();
            if (t == null) return null;
            for (int i = 0; i < t.Rows.Count && i < FieldCount; i++)
            {
                t.Columns["DataType"].ReadOnly = false;
                t.Rows[i]["DataType"] = ColumnType(i);
                if (t.Columns.Contains("ProviderType")) { t.Columns["ProviderType"].ReadOnly = false; t.Rows[i]["ProviderType"] = (int)JetTypes.OleDbTypeCode(ColumnType(i)); }
            }
            return t;
        }
    }
}

namespace JetStandIn
{
    public abstract class JetCommand<TConnection, TTransaction, TParameters, TReader> : JetCommand
        where TConnection : JetConnection where TTransaction : JetTransaction where TParameters : JetParameterCollection, new() where TReader : JetDataReader
    {
        readonly TParameters parameters = new TParameters();
        public new TConnection Connection { get { return (TConnection)DbConnection; } set { DbConnection = value; } }
        public new TTransaction Transaction { get { return (TTransaction)DbTransaction; } set { DbTransaction = value; } }
        public new TParameters Parameters { get { return parameters; } }
        protected override DbParameterCollection DbParameterCollection { get { return parameters; } }
        public new TReader ExecuteReader() { return (TReader)ExecuteDbDataReader(CommandBehavior.Default); }
        public new TReader ExecuteReader(CommandBehavior behavior) { return (TReader)ExecuteDbDataReader(behavior); }
    }

    public abstract class JetDataAdapter<TCommand> : DbDataAdapter, IDbDataAdapter where TCommand : JetCommand
    {
        TCommand select, insert, update, delete;
        public new TCommand SelectCommand { get { return select; } set { select = value; } }
        public new TCommand InsertCommand { get { return insert; } set { insert = value; } }
        public new TCommand UpdateCommand { get { return update; } set { update = value; } }
        public new TCommand DeleteCommand { get { return delete; } set { delete = value; } }
        IDbCommand IDbDataAdapter.SelectCommand { get { return select; } set { select = (TCommand)value; } }
        IDbCommand IDbDataAdapter.InsertCommand { get { return insert; } set { insert = (TCommand)value; } }
        IDbCommand IDbDataAdapter.UpdateCommand { get { return update; } set { update = (TCommand)value; } }
        IDbCommand IDbDataAdapter.DeleteCommand { get { return delete; } set { delete = (TCommand)value; } }
    }

    public abstract class JetCommandBuilder<TAdapter, TCommand> : DbCommandBuilder where TAdapter : DbDataAdapter where TCommand : JetCommand
    {
        protected JetCommandBuilder() { QuotePrefix = "["; QuoteSuffix = "]"; }
        public new TAdapter DataAdapter { get { return (TAdapter)base.DataAdapter; } set { base.DataAdapter = value; } }
        public new TCommand GetInsertCommand() { return (TCommand)base.GetInsertCommand(); }
        public new TCommand GetInsertCommand(bool useColumnsForParameterNames) { return (TCommand)base.GetInsertCommand(useColumnsForParameterNames); }
        public new TCommand GetUpdateCommand() { return (TCommand)base.GetUpdateCommand(); }
        public new TCommand GetUpdateCommand(bool useColumnsForParameterNames) { return (TCommand)base.GetUpdateCommand(useColumnsForParameterNames); }
        public new TCommand GetDeleteCommand() { return (TCommand)base.GetDeleteCommand(); }
        public new TCommand GetDeleteCommand(bool useColumnsForParameterNames) { return (TCommand)base.GetDeleteCommand(useColumnsForParameterNames); }
        protected override void ApplyParameterInfo(DbParameter parameter, DataRow row, StatementType statementType, bool whereClause)
        {
            Type t = row["DataType"] as Type;
            if (t != null) parameter.DbType = JetTypes.DbTypeOf(t);
        }
        protected override string GetParameterName(int parameterOrdinal) { return "p" + parameterOrdinal.ToString(CultureInfo.InvariantCulture); }
        protected override string GetParameterName(string parameterName) { return "p" + parameterName; }
        protected override string GetParameterPlaceholder(int parameterOrdinal) { return "?"; }
        internal void Handler(object sender, RowUpdatingEventArgs e) { RowUpdatingHandler(e); }
    }
}
