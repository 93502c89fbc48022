// Shared machinery of the archive index data forms: connection, adapter commands built from the typed table, load/update cycle; singleton statics for the default-table forms.
using System;
using System.Data;
using System.Data.OleDb;
using System.Text;

namespace ArchiveIndexDataset
{
	/// <summary>
	/// Holds a connection, an adapter and one typed DataSet of type TData, and generates all its
	/// SQL from the first table of that DataSet, so the column order of the typed table sets both
	/// the SQL and the positional parameter order.
	/// </summary>
	public class ArchiveDataForm<TData> : System.Windows.Forms.Form
		where TData : System.Data.DataSet, new()
	{
		public OleDbConnection oleDbConnection1 = new OleDbConnection();
		protected OleDbDataAdapter oleDbDataAdapter1 = new OleDbDataAdapter();
		private TData objData = new TData();
		private bool sharesArchiveIndexConnection;

		protected ArchiveDataForm(bool sharesArchiveIndexConnection)
		{
			System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci;
			// When true the form works on the archive index connection and its shared transaction
			// and never opens or closes the connection itself; when false, Open and Close open and
			// close oleDbConnection1 around each fill or update.
			this.sharesArchiveIndexConnection = sharesArchiveIndexConnection;
			if (sharesArchiveIndexConnection)
				Utilities.ConnectToArchiveIndexDb(ref oleDbConnection1);
			// Only the first table gets commands, so TData must hold at least one table.
			DataTable table = objData.Tables[0];
			// "Table" is the name Fill gives the first result set; mapping it to the typed table's
			// name makes the rows land in that table.
			oleDbDataAdapter1.TableMappings.Add("Table", table.TableName);
			// For a table tblX with columns ID and Name this gives SELECT [ID], [Name] FROM tblX,
			// built after the connection call above so every command binds to the connection that
			// call left in the field.
			oleDbDataAdapter1.SelectCommand = NewCommand(string.Format("SELECT {0} FROM {1}", ColumnList(table.Columns, "{0}", ", "), table.TableName));
			// Only tables whose name starts with "tbl" get insert, update and delete commands, so
			// saved queries such as qryCBMRunJoin are read-only and an adapter Update with changed
			// rows in them has no command to run.
			if (table.TableName.StartsWith("tbl"))
			{
				// For the same table this gives INSERT INTO tblX ([ID], [Name]) VALUES (?, ?);
				// OleDb binds ? by position, so the parameters below are added in that same column
				// order with current values.
				oleDbDataAdapter1.InsertCommand = NewCommand(string.Format("INSERT INTO {0} ({1}) VALUES ({2})", table.TableName, ColumnList(table.Columns, "{0}", ", "), ColumnList(table.Columns, "?", ", ")));
				AddParameters(oleDbDataAdapter1.InsertCommand, table.Columns, DataRowVersion.Current, 1);
				SetUpdateAndDeleteCommands(oleDbDataAdapter1, table, oleDbConnection1);
			}
			Utilities.ConnectToGlobalArchiveIndexDb(oleDbConnection1);
		}

		/// <summary>
		/// The adapter's UPDATE and DELETE of the table: rows are matched on its key or, for a table
		/// with none, on all their original values.
		/// </summary>
		public static void SetUpdateAndDeleteCommands(OleDbDataAdapter adapter, DataTable table, OleDbConnection connection)
		{
			DataColumn[] keys = table.PrimaryKey.Length > 0 ? table.PrimaryKey : null;
			// Keyed on ID the filter is [ID] = ?; with no key and columns A and B it is ([A] = ?
			// OR ? IS NULL AND [A] IS NULL) AND (...), which also matches a row whose original
			// value was null.
			string where = keys != null ? ColumnList(keys, "{0} = ?", " AND ") : ColumnList(table.Columns, "({0} = ? OR ? IS NULL AND {0} IS NULL)", " AND ");
			adapter.UpdateCommand = new OleDbCommand(string.Format("UPDATE {0} SET {1} WHERE {2}", table.TableName, ColumnList(table.Columns, "{0} = ?", ", "), where), connection);
			adapter.DeleteCommand = new OleDbCommand(string.Format("DELETE FROM {0} WHERE {1}", table.TableName, where), connection);
			// The SET list takes one current value per column, and these parameters must come
			// before the WHERE parameters to match the order of the ? marks.
			AddParameters(adapter.UpdateCommand, table.Columns, DataRowVersion.Current, 1);
			// Each key column adds one original value; with no key, each column adds its original
			// value twice, once for each ? it has in the WHERE clause.
			foreach (OleDbCommand command in new OleDbCommand[] { adapter.UpdateCommand, adapter.DeleteCommand })
			{
				if (keys != null)
					AddParameters(command, keys, DataRowVersion.Original, 1);
				else
					AddParameters(command, table.Columns, DataRowVersion.Original, 2);
			}
		}

		private OleDbCommand NewCommand(string sql)
		{
			return new OleDbCommand(sql, oleDbConnection1);
		}

		private static string ColumnList(System.Collections.IEnumerable columns, string format, string separator)
		{
			StringBuilder list = new StringBuilder();
			foreach (DataColumn column in columns)
			{
				// The separator goes only between entries, so an empty column set gives an empty
				// string.
				if (list.Length > 0) list.Append(separator);
				// Names are put in brackets so they are quoted as identifiers in the SQL.
				list.AppendFormat(format, "[" + column.ColumnName + "]");
			}
			return list.ToString();
		}

		private static void AddParameters(OleDbCommand command, System.Collections.IEnumerable columns, DataRowVersion version, int times)
		{
			// Each column adds times parameters in a row, all taking the given row version, in the
			// same order ColumnList writes the columns.
			foreach (DataColumn column in columns)
			{
				for (int i = 0; i < times; i++)
				{
					OleDbParameter parameter = new OleDbParameter(column.ColumnName, DbType(column.DataType));
					parameter.SourceColumn = column.ColumnName;
					parameter.SourceVersion = version;
					command.Parameters.Add(parameter);
				}
			}
		}

		private static OleDbType DbType(Type type)
		{
			// For example, an Int16 column maps to SmallInt, while string and every type not
			// listed here maps to VarWChar.
			switch (Type.GetTypeCode(type))
			{
				case TypeCode.Int16: return OleDbType.SmallInt;
				case TypeCode.Int32: return OleDbType.Integer;
				case TypeCode.Byte: return OleDbType.UnsignedTinyInt;
				case TypeCode.Single: return OleDbType.Single;
				case TypeCode.Double: return OleDbType.Double;
				case TypeCode.Boolean: return OleDbType.Boolean;
				case TypeCode.DateTime: return OleDbType.Date;
				default: return OleDbType.VarWChar;
			}
		}

		private void Open()
		{
			// A shared form does not open anything: it only attaches the global transaction to
			// each command that exists, since the insert, update and delete commands are null for
			// non-"tbl" tables.
			if (sharesArchiveIndexConnection)
			{
				foreach (OleDbCommand command in new OleDbCommand[] { oleDbDataAdapter1.SelectCommand, oleDbDataAdapter1.InsertCommand, oleDbDataAdapter1.UpdateCommand, oleDbDataAdapter1.DeleteCommand })
				{
					if (command != null) command.Transaction = Utilities.globalArchiveIndexDbTransaction;
				}
			}
			else
			{
				oleDbConnection1.Open();
			}
		}

		private void Close()
		{
			if (!sharesArchiveIndexConnection)
				oleDbConnection1.Close();
		}

		public TData DataSet
		{
			get { return objData; }
		}

		public void FillDataSet(TData dataSet)
		{
			// Constraints are off while rows load and are checked once when they are turned back
			// on, which throws if the loaded data breaks them.
			dataSet.EnforceConstraints = false;
			try
			{
				Open();
				oleDbDataAdapter1.Fill(dataSet);
			}
			catch (Exception e)
			{
				Utilities.ReportError(e);
				throw e;
			}
			finally
			{
				dataSet.EnforceConstraints = true;
				Close();
			}
		}

		public void UpdateDataSource(TData ChangedRows)
		{
			try
			{
				// A null argument sends nothing, though Close still runs.
				if (null != ChangedRows)
				{
					Open();
					oleDbDataAdapter1.Update(ChangedRows);
				}
			}
			catch (Exception e)
			{
				Utilities.ReportError(e);
				throw e;
			}
			finally
			{
				Close();
			}
		}

		public void LoadDataSet()
		{
			// Filling a new DataSet first leaves objData as it was if the fill fails; Clear and
			// Merge then keep objData as the same object that bindings and the Table statics point
			// to.
			TData tempDS = new TData();
			FillDataSet(tempDS);
			objData.Clear();
			objData.Merge(tempDS);
		}

		public void UpdateDataSet()
		{
			// GetChanges gives null when nothing changed; after a successful write the copy is
			// merged back and AcceptChanges marks every row unchanged, but if the write throws,
			// objData keeps its pending changes.
			TData changedRows = (TData)objData.GetChanges();
			if (null != changedRows)
			{
				UpdateDataSource(changedRows);
				objData.Merge(changedRows);
				objData.AcceptChanges();
			}
		}
	}

	/// <summary>
	/// Keeps one loaded instance per form type TForm, each on its own connection, reached through
	/// static members.
	/// </summary>
	public class ArchiveDefaultForm<TForm, TData> : ArchiveDataForm<TData>
		where TForm : ArchiveDefaultForm<TForm, TData>
		where TData : System.Data.DataSet, new()
	{
		private static TForm theForm;

		protected ArchiveDefaultForm() : base(false) { }

		static public OleDbConnection Connection
		{
			get { return GetInstance.oleDbConnection1; }
		}

		static public TForm GetInstance
		{
			get
			{
				if (theForm == null)
				{
					// Subclass constructors are protected, so the instance is built with nonPublic
					// set to true and loaded at once.
					theForm = (TForm)Activator.CreateInstance(typeof(TForm), true);
					theForm.LoadDataSet();
				}
				else if (Utilities.ConnectionChangedRequiresReload(theForm.oleDbConnection1, theForm.oleDbDataAdapter1, null))
				{
					theForm.LoadDataSet();
				}
				return theForm;
			}
		}

		static public void DisposeFrm()
		{
			// Only drops the cached reference, so the next GetInstance builds and loads a new
			// instance.
			if (theForm != null)
			{
				theForm = null;
			}
		}

		static protected bool Save(Action change, bool doUpdate = true, bool doCommit = false)
		{
			try
			{
				change();
				if (doUpdate)
				{
					GetInstance.UpdateDataSet();
				}
				if (doCommit)
				{
					Utilities.CommitTransaction();
				}
				return true;
			}
			catch (Exception ex)
			{
				Utilities.ReportError(ex);
				GetInstance.DataSet.RejectChanges();
				System.Diagnostics.Trace.WriteLine(ex.ToString());
				return false;
			}
		}
	}
}
