// Shared machinery of the per-table data forms: singleton, connection, adapter commands built from the typed table, load/update cycle.
using System;
using System.Data;
using System.Data.OleDb;
using System.Text;

namespace GeneratedDataset
{
	/// <summary>
	/// TForm is the concrete form type itself, so each closed generic type has its own static
	/// theForm and GetInstance returns that type.
	/// </summary>
	public class DataForm<TForm, TData> : System.Windows.Forms.Form
		where TForm : DataForm<TForm, TData>
		where TData : System.Data.DataSet, new()
	{
		protected OleDbConnection oleDbConnection1 = new OleDbConnection();
		protected OleDbDataAdapter oleDbDataAdapter1 = new OleDbDataAdapter();
		private TData objData = new TData();
		private static TForm theForm;

		protected DataForm()
		{
			System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci;
			// Only the data set's first table is read and written; every command below is built
			// from its columns.
			DataTable table = objData.Tables[0];
			oleDbDataAdapter1.TableMappings.Add("Table", table.TableName);
			oleDbDataAdapter1.SelectCommand = NewCommand(string.Format("SELECT {0} FROM {1}", ColumnList(table.Columns, "{0}", ", "), table.TableName));
			// Only tables named with tbl get insert, update and delete commands; others can be
			// loaded but have no write commands.
			if (table.TableName.StartsWith("tbl"))
			{
				DataColumn[] keys = table.PrimaryKey.Length > 0 ? table.PrimaryKey : null;
				// Rows are matched by primary key when there is one; otherwise every column is
				// compared, and two placeholders per column let a null original value match a null
				// cell.
				string where = keys != null ? ColumnList(keys, "{0} = ?", " AND ") : ColumnList(table.Columns, "({0} = ? OR ? IS NULL AND {0} IS NULL)", " AND ");
				oleDbDataAdapter1.InsertCommand = NewCommand(string.Format("INSERT INTO {0} ({1}) VALUES ({2})", table.TableName, ColumnList(table.Columns, "{0}", ", "), ColumnList(table.Columns, "?", ", ")));
				oleDbDataAdapter1.UpdateCommand = NewCommand(string.Format("UPDATE {0} SET {1} WHERE {2}", table.TableName, ColumnList(table.Columns, "{0} = ?", ", "), where));
				oleDbDataAdapter1.DeleteCommand = NewCommand(string.Format("DELETE FROM {0} WHERE {1}", table.TableName, where));
				// OLE DB parameters are positional, so they are added in placeholder order: insert
				// values and update SET values first, one current value per column.
				AddParameters(oleDbDataAdapter1.InsertCommand, table.Columns, DataRowVersion.Current, 1);
				AddParameters(oleDbDataAdapter1.UpdateCommand, table.Columns, DataRowVersion.Current, 1);
				// The WHERE parameters of update and delete follow, from original values: one per
				// key column, or two per column for the no-key form.
				foreach (OleDbCommand command in new OleDbCommand[] { oleDbDataAdapter1.UpdateCommand, oleDbDataAdapter1.DeleteCommand })
				{
					if (keys != null)
						AddParameters(command, keys, DataRowVersion.Original, 1);
					else
						AddParameters(command, table.Columns, DataRowVersion.Original, 2);
				}
			}
			// Being virtual and called from the base constructor, a derived override runs before
			// the derived constructor's own body.
			ConnectToDataSource();
		}

		protected virtual void ConnectToDataSource()
		{
			Utilities.ConnectToGlobalInputDb(oleDbConnection1);
		}

		protected virtual bool DataSourceChanged()
		{
			return Utilities.ConnectionChangedRequiresReload(oleDbConnection1, oleDbDataAdapter1, null);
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
				if (list.Length > 0) list.Append(separator);
				// Each name is bracketed and put into the {0} of format, so "{0} = ?" gives
				// "[Name] = ?".
				list.AppendFormat(format, "[" + column.ColumnName + "]");
			}
			return list.ToString();
		}

		private static void AddParameters(OleDbCommand command, System.Collections.IEnumerable columns, DataRowVersion version, int times)
		{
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
			// Maps the column's CLR type to an OLE DB type; decimal becomes Currency and any other
			// unlisted type, strings included, becomes VarWChar.
			switch (Type.GetTypeCode(type))
			{
				case TypeCode.Int16: return OleDbType.SmallInt;
				case TypeCode.Int32: return OleDbType.Integer;
				case TypeCode.Byte: return OleDbType.UnsignedTinyInt;
				case TypeCode.Single: return OleDbType.Single;
				case TypeCode.Double: return OleDbType.Double;
				case TypeCode.Decimal: return OleDbType.Currency;
				case TypeCode.Boolean: return OleDbType.Boolean;
				case TypeCode.DateTime: return OleDbType.Date;
				default: return OleDbType.VarWChar;
			}
		}

		public TData DataSet
		{
			get { return objData; }
		}

		static public OleDbConnection Connection
		{
			get { return GetInstance.oleDbConnection1; }
		}

		static public TForm GetInstance
		{
			get
			{
				// The first call creates the form through its non-public constructor and loads it;
				// later calls reload it when DataSourceChanged reports a change.
				if (theForm == null)
				{
					theForm = (TForm)Activator.CreateInstance(typeof(TForm), true);
					theForm.LoadDataSet();
				}
				else if (theForm.DataSourceChanged())
				{
					theForm.LoadDataSet();
				}
				return theForm;
			}
		}

		static public void DisposeFrm()
		{
			if (theForm != null)
			{
				// Only the static reference is dropped; the next GetInstance builds and loads a
				// new form.
				theForm = null;
			}
		}

		public void FillDataSet(TData dataSet)
		{
			// Constraints are off while rows arrive; turning them back on in finally checks the
			// loaded rows and throws if they break a constraint.
			dataSet.EnforceConstraints = false;
			try
			{
				oleDbConnection1.Open();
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
				oleDbConnection1.Close();
			}
		}

		public void UpdateDataSource(TData ChangedRows)
		{
			try
			{
				if (null != ChangedRows)
				{
					oleDbConnection1.Open();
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
				oleDbConnection1.Close();
			}
		}

		public void LoadDataSet()
		{
			TData tempDS = new TData();
			// The fill goes into a fresh set first, so if it throws, the loaded data is left as it
			// was.
			FillDataSet(tempDS);
			objData.Clear();
			objData.Merge(tempDS);
		}

		public void UpdateDataSet()
		{
			// GetChanges gives null when nothing is pending, so nothing is written; if the write
			// throws, AcceptChanges is skipped and the changes stay pending.
			TData changedRows = (TData)objData.GetChanges();
			if (null != changedRows)
			{
				UpdateDataSource(changedRows);
				objData.AcceptChanges();
			}
		}

		/// <summary>
		/// For the rows that the input DB deletes with one of this form's rows (its delete triggers): once such a
		/// delete is written, forget is given their filter ("key = value") to drop them from the loaded tables.
		/// </summary>
		protected void AfterDeleteWritten(string key, Action<string> forget)
		{
			// Each call adds another handler; the key is read from the original version because
			// the row has been deleted.
			oleDbDataAdapter1.RowUpdated += delegate(object sender, OleDbRowUpdatedEventArgs e)
			{
				if (e.StatementType == StatementType.Delete && e.Errors == null) forget(key + " = " + e.Row[key, DataRowVersion.Original]);
			};
		}

		/// <summary>Drops the loaded rows of a table that the filter selects, writing nothing.</summary>
		protected static void DropLoaded(DataTable table, string filter)
		{
			// Rows.Remove takes rows out without marking them deleted, so GetChanges never sends
			// them to the database; Select returns an array, so the removals do not disturb the
			// loop.
			foreach (DataRow row in table.Select(filter)) table.Rows.Remove(row);
		}

		/// <summary>
		/// Runs a change on the table, saves it and commits the input-DB transaction as asked; on failure the pending changes are rejected and false is returned.
		/// </summary>
		static protected bool Save(Action change, bool doUpdate = true, bool doCommit = false)
		{
			try
			{
				// Errors from the change, the write or the commit all reach the catch; with
				// doUpdate false the change stays pending until a later UpdateDataSet.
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
				// RejectChanges reverts every pending change in the data set, including ones made
				// before this call.
				GetInstance.DataSet.RejectChanges();
				System.Diagnostics.Trace.WriteLine(ex.ToString());
				return false;
			}
		}
	}
}
