namespace GeneratedDataset
{
	using System;
	using System.Data;
	using System.Data.OleDb;
	using System.IO;
	using System.Collections;
	using System.Diagnostics;
	using System.Windows.Forms;

	/// <summary>
	/// Utilities for Microsoft Access database access
	/// Utilities.WrapDelegateInTransaction() is the main way to wrap database access in a single transaction.
	/// Utilities.BeginInputDbTransaction() starts the transaction, and Utilities.CommitTransaction() commits it.
	/// Use Utilities.RollbackTransaction() to rollback any database actions that may have occured. 
	/// </summary>
	public class Utilities
	{
		const string kDevelopmentPath = "cvs";

		#region class variables
		public static System.String Wildcard = "?";
		public static float SpeciesComposition = 9.0f;
		/// <summary>
		/// Marks a field with no value, since -9 is outside the valid range of those fields.
		/// </summary>
		public static short UN_DEFINED = -9;	//an arbitrary negative number; otherwise we could not determine whether the fields contain values or not
		public static short MerchantabilityID = -1;
		public static byte GCType = 1;
		#endregion
		#region delegates
		public delegate void DelegateTransaction();
		public enum Numeric : int
		{
			INVALID_ID = -1
		};
		#endregion
		#region class static vars
		public static OleDbTransaction globalInputDbTransaction;
		private static OleDbConnection globalInputDbConnection;
		private static bool isTransactional = false;
		/// <summary>
		/// Determines if the application is running in a visual studio development environment.
		/// </summary>
		private static bool IsRunningFromVisualStudioSolution
		{
			get
			{
				// True when the startup path contains the development folder name anywhere, so an
				// installed path containing that text also counts.
				return (! (Application.StartupPath.IndexOf(kDevelopmentPath) == -1));
			}
		}
		#endregion

		#region public properties
		/// <summary>
		/// Gets a value indicating whether [is transactional].
		/// </summary>
		/// <value><c>true</c> if [is transactional]; otherwise, <c>false</c>.</value>
		public static bool IsTransactional
		{
			get
			{
				return (isTransactional);
			}
		}
		/// <summary>
		/// Gets the input db transaction.
		/// </summary>
		/// <value>The input db transaction.</value>
		public static OleDbTransaction InputDbTransaction
		{
			get
			{
				OleDbTransaction retTransaction = null;

				if (globalInputDbTransaction != null)
				{
					retTransaction = globalInputDbTransaction;
				}

				return (retTransaction);
			}
		}
		#endregion

		#region transaction methods
		public static void RollbackTransaction()
		{
			// Only a transaction begun through BeginInputDbTransaction is rolled back; the
			// connection is closed in every case, even when there was nothing to roll back.
			if ((isTransactional) && (globalInputDbTransaction != null))
			{
				if ((InputDbTransaction != null) && (InputDbTransaction.Connection != null))
				{
					// Rollback and Commit run on the transaction's connection, so it is reopened
					// first in case something closed it in between.
					EnsureConnectionIsOpen();
					InputDbTransaction.Rollback();
                    globalInputDbTransaction = null;
				}
			}
            EnsureConnectionIsClosed();
		}

		public static void ReportError(Exception ex)
		{
			Logger.Log.WriteLine(ex.Message, Logger.EnumModule.LogIcons.LogIconError);
			Logger.Log.WriteLine(ex.StackTrace, Logger.EnumModule.LogIcons.LogIconError);
		}

		public static void CommitTransaction()
		{
			// Commit mirrors rollback: the field is cleared only after a successful Commit, and
			// the connection is always closed afterwards, so the next database call reopens it.
			if ((isTransactional) && (globalInputDbTransaction != null))
			{
				if ((InputDbTransaction != null) && (InputDbTransaction.Connection != null))
				{
					EnsureConnectionIsOpen();
					InputDbTransaction.Commit();
                    globalInputDbTransaction = null;
				}
			}
            EnsureConnectionIsClosed();
		}

		public static void EnsureConnectionIsOpen()
		{
			if (InputDbConnection.State != ConnectionState.Open)
			{
				try
				{
					InputDbConnection.Open();
				}
				catch (System.Data.OleDb.OleDbException oleDbE)
				{
					ReportError(oleDbE);
					Trace.WriteLine(oleDbE.ToString());
					throw (oleDbE);
				}
			}
		}

		public static void EnsureConnectionIsClosed()
		{
			if (globalInputDbConnection == null)
			{
				return;
			}

			if (globalInputDbConnection.State != ConnectionState.Closed)
			{
				try
				{
					globalInputDbConnection.Close();
				}
				catch (System.Data.OleDb.OleDbException oleDbE)
				{
					ReportError(oleDbE);
					Trace.WriteLine(oleDbE.ToString());
					throw (oleDbE);
				}
			}
		}

		/// <summary>
		/// Adds the commands to transaction.
		/// </summary>
		/// <param name="transaction">The transaction.</param>
		/// <param name="adapter">The adapter.</param>
		public static void AddCommandsToTransaction(OleDbTransaction transaction, 
																								OleDbDataAdapter adapter)
		{
			// When nothing is transactional this does nothing, even for a null transaction or
			// adapter.
			if (isTransactional)
			{
				if (transaction == null)
				{
					throw new System.ApplicationException("invalid transaction (null)");
				}
				if (adapter == null)
				{
					throw new System.ApplicationException("invalid adapter (null)");
				}

				else
				{
					// All four commands must exist; an adapter built without, for example, a
					// DeleteCommand throws NullReferenceException here.
					adapter.SelectCommand.Transaction = transaction;
					adapter.InsertCommand.Transaction = transaction;
					adapter.UpdateCommand.Transaction = transaction;
					adapter.DeleteCommand.Transaction = transaction;
				}
			}
		}

		/// <summary>
		/// Begins the db transaction.
		/// </summary>
		public static void BeginInputDbTransaction()
		{
			// The flag is set before any pending transaction is finished, so the commit or
			// rollback of that leftover transaction is not skipped.
			isTransactional = true;
			// A transaction still pending is committed rather than dropped; if the commit fails it
			// is rolled back, and the new transaction starts either way.
			if (globalInputDbTransaction != null)
			{
				try
				{
					CommitTransaction();
				}
				catch (Exception ex)
				{
					ReportError(ex);
					Trace.WriteLine(ex.ToString());
					RollbackTransaction();
				}
			}
			EnsureConnectionIsOpen();
			globalInputDbTransaction = InputDbConnection.BeginTransaction();
		}
		#endregion

		#region database utilities
		/// <summary>
		/// Connections to changed requires reload.
		/// </summary>
		/// <param name="connection">The connection.</param>
		/// <param name="adapter">The adapter.</param>
		/// <param name="transaction">The transaction.</param>
		/// <returns></returns>
		public static bool ConnectionChangedRequiresReload(OleDbConnection connection,
																											OleDbDataAdapter adapter,
																											OleDbTransaction transaction)
		{
			bool requiresReload = false;

			// connection points to a new database and the globalInputDbConnection is used for global input data
			if (connection.DataSource != Path.Combine(Path.GetDirectoryName(GlobalInputDbDataSource), Path.GetFileName(GlobalInputDbDataSource)))
			{
				requiresReload = true;
				CommitTransaction();
				ConnectToGlobalInputDb(connection);
			}

			if (adapter != null)
			{
				// Commands are repointed when the database moved or the connection string differs;
				// the caller should refill its data when true is returned.
				if ((requiresReload) || (adapter.SelectCommand.Connection.ConnectionString != connection.ConnectionString))
				{
					requiresReload = true;

					SetCommandConnection(adapter.SelectCommand,connection);
					SetCommandConnection(adapter.InsertCommand,connection);
					SetCommandConnection(adapter.UpdateCommand,connection);
					SetCommandConnection(adapter.DeleteCommand,connection);

				}

				if (transaction != null)
				{
					AddCommandsToTransaction(transaction, adapter);
				}
			}

			return (requiresReload);
		}

		/// <summary>
		/// Sets the command connection.
		/// </summary>
		/// <param name="command">The command.</param>
		/// <param name="connection">The connection.</param>
		private static void SetCommandConnection(System.Data.OleDb.OleDbCommand command, 
																						OleDbConnection connection)
		{
			if (command != null)
				command.Connection = connection;
		}

		/// <summary>
		/// Gets the db connection.
		/// </summary>
		/// <value>The input db connection.</value>
		public static OleDbConnection InputDbConnection
		{
			get
			{
				// The shared connection is rebuilt when its database file no longer exists, which
				// drops any transaction bound to the old object.
				if ((globalInputDbConnection == null) || 
								(! IsValidConnection(globalInputDbConnection)))
				{
					globalInputDbConnection = new OleDbConnection();
					ConnectToGlobalInputDb(globalInputDbConnection);
				}

				return globalInputDbConnection;
			}
		}

		/// <summary>
		/// Determines whether [is valid connection] [the specified cn].
		/// </summary>
		/// <param name="cn">The cn.</param>
		/// <returns>
		/// 	<c>true</c> if [is valid connection] [the specified cn]; otherwise, <c>false</c>.
		/// </returns>
		private static bool IsValidConnection(OleDbConnection cn)
		{
            bool retValue = true;

            try
            {
                // File.Exists returns false instead of throwing for empty or bad paths, so the
                // catch only covers failures reading DataSource.
                retValue = File.Exists(cn.DataSource);
            }
            catch(Exception err)
            {
                ReportError(err);
                retValue = false;
            }

            return (retValue);
		}

		/// <summary>
		/// Connects to input db.
		/// </summary>
		/// <param name="connection">The connection.</param>
		public static void ConnectToInputDb(ref OleDbConnection connection)
		{
			connection = InputDbConnection;
		}

		public static string GetStartupPath()
		{
			string ret = Application.StartupPath;
			if (IsRunningFromVisualStudioSolution)
			{
				// Remove "Release" or "Debug" from path name
				ret = Path.GetDirectoryName(ret);
			}
			return ret;
		}

		/// <summary>
		/// Connects to db.
		/// </summary>
		/// <param name="connection">The connection.</param>
		/// <param name="dataSource">The data source.</param>
		public static void ConnectToDb(OleDbConnection connection, string dataSource)
		{

			string directoryPath = Path.GetDirectoryName(dataSource);
  			string fileNameNoPath = Path.GetFileName(dataSource);
			// A bare file name with no directory resolves against the startup path, which is one
			// level up when running from a development tree.
			if (directoryPath.Length == 0)
			{
				ConnectToDb(connection, GetStartupPath(), fileNameNoPath);
			}
			else
			{
				ConnectToDb(connection, directoryPath, fileNameNoPath);
			}
		}
		/// <summary>
		/// Connects to database.
		/// </summary>
		/// <param name="pathToDataBase">The path to data base.</param>
		/// <param name="dataSource">The data source.</param>
		/// <param name="connection">The connection.</param>
		public static void ConnectToDb(OleDbConnection connection, 
																		string pathToDataBase, 
																		string dataSource)
		{
			try
			{
				// An open connection is left untouched, because a ConnectionString cannot be
				// changed while the connection is open.
				if ((connection != null) && (connection.State != ConnectionState.Open))
				{
                    string dataSourceKey = "Data Source=";
                    string sMdb = ".mdb";
					connection.ConnectionString
              =
               @"Provider=Microsoft.Jet.OLEDB.4.0;"
               + @"Password="""";User ID=Admin;Data Source=C:\cvs_trunk\dev\Unified\Pre\SimulationScheduler\MonteCarloGenerator\InputDB_MonteCarlo_Template.mdb"
               + @";Mode=Share Deny None;Extended Properties="""";Jet OLEDB:System database="""";Jet OLEDB:Registry Path="""";Jet OLEDB:Database Password="""";"
               + @"Jet OLEDB:Engine Type=5;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Global Partial Bulk Ops=2;"
               + @"Jet OLEDB:Global Bulk Transactions=1;Jet OLEDB:New Database Password="""";"
               + @"Jet OLEDB:Create System Database=False;Jet OLEDB:Encrypt Database=False;"
               + @"Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;Jet OLEDB:SFP=False";

					// The template string is only a carrier for the other settings: its Data
					// Source value is cut out between "Data Source=" and the first ".mdb" and
					// replaced by the combined path. Example: with "Data Source=" at index 40
					// (length 12), the start is 52; if ".mdb" begins at 120, the length is 124 -
					// 52 = 72 and the stop is 124.
					int sourceFileNameStarting = connection.ConnectionString.IndexOf(dataSourceKey) 
                + dataSourceKey.Length;
					int sourceFileNameLength = 
                   (connection.ConnectionString.IndexOf(sMdb) + sMdb.Length) 
                  - sourceFileNameStarting;
					int sourceFileNameStopping  = sourceFileNameStarting + sourceFileNameLength;

					// Everything after the first ".mdb" in the template is kept unchanged, so that
					// suffix must stay the first ".mdb" in the string or the splice lands in the
					// wrong place.
					string databaseFullName = Path.Combine(pathToDataBase, dataSource);

					string connectionString = "";
					connectionString =
                     connection.ConnectionString.Substring(0, sourceFileNameStarting)
                  + databaseFullName
					   + connection.ConnectionString.Substring(sourceFileNameStopping, 
                  connection.ConnectionString.Length - sourceFileNameStopping);


					connection.ConnectionString = connectionString;
				}
			}
			catch (Exception err)
			{
				ReportError(err);
				MessageBox.Show(err.Message);
			}
		}

		/// <summary>
		/// Gets the global input db data source.
		/// </summary>
		/// <value>The global input db data source.</value>
		public static string GlobalInputDbDataSource
		{
			get
			{
				string pathToDataBase = Global.Options.getInstance("",true).InputDbPath;
				string fileName = Global.Options.getInstance("", true).InputDbFileName;
				if ((pathToDataBase != null) && (pathToDataBase.Length > 0) &&
								(fileName != null) && (fileName.Length > 0))
				{
					return Path.Combine(pathToDataBase, fileName);
				}
				else
				{
					throw new System.ApplicationException(Global.Options.getInstance("", false).GetBadOptionsFileWarning("InputDbDbPath and/or InputDbDbFileName"));
				}
			}
		}

		/// <summary>
		/// Connects to global input db.
		/// </summary>
		/// <param name="connection">The connection.</param>
		public static void ConnectToGlobalInputDb(OleDbConnection connection)
		{
			try
			{
				ConnectToDb(connection, GlobalInputDbDataSource);
			}
			catch (Exception err)
			{
				ReportError(err);
				throw (err);
			}
		}



		/// <summary>
		/// Get next value for autorecord key fields on import
		/// </summary>
		/// <param name="table">The table.</param>
		/// <returns></returns>
		public static int GetNextIndex(DataTable table)
		{
			int nIndex = 1;
			// The table must have a primary key, or this line throws before the try. Only the
			// first key column is used.
			string keyFieldName = table.PrimaryKey[0].ColumnName;
			try
			{
				if (table.Rows.Count > 0)
				{
					string aggregateExpresion = string.Format("Max({0:G})", keyFieldName);
					// Negative keys are ignored, so rows with placeholder keys such as -1 do not
					// affect the result. Example: keys 3, 7, -1 give 8; an empty or all-negative
					// table gives 1.
					string aggregateFilter = string.Format("{0:G} >= 0", keyFieldName);
					object aggregateResult = table.Compute(aggregateExpresion, aggregateFilter);
					if (aggregateResult != DBNull.Value)
					{
						nIndex = Convert.ToInt32(aggregateResult) + 1;
					}
				}
			}
			catch (Exception err)
			{ 
				ReportError(err);
				Trace.WriteLine(err.ToString()); };
			Trace.WriteLine(string.Format("using next {0:G}: {1:G}", keyFieldName, nIndex));
			return nIndex;
		}

		/// <summary>
		/// Gets the first index.
		/// </summary>
		/// <param name="table">The table.</param>
		/// <returns></returns>
		public static int GetFirstIndex(DataTable table)
		{
			int nIndex = 1;
			string keyFieldName = table.PrimaryKey[0].ColumnName;
			try
			{
				if (table.Rows.Count > 0)
				{
					string aggregateExpresion = string.Format("Min({0:G})", keyFieldName);
					// Example: keys 3, 7, -1 give 3. With no rows, or only negative keys, the
					// default 1 is returned.
					string aggregateFilter = string.Format("{0:G} >= 0", keyFieldName);
					object aggregateResult = table.Compute(aggregateExpresion, aggregateFilter);
					if (aggregateResult != DBNull.Value)
					{
						nIndex = Convert.ToInt32(aggregateResult);
					}
				}
			}
			catch (Exception err)
			{ 
				ReportError(err);
				Trace.WriteLine(err.ToString()); };
			Trace.WriteLine(string.Format("using first {0:G}: {1:G}", keyFieldName, nIndex));
			return nIndex;
		}

		/// <summary>
		/// Helper function for obtaining records given a DataView
		/// </summary>
		/// <param name="view">The view.</param>
		/// <returns></returns>
		public static DataRow GetSingleViewRow(DataView view)
		{
			// Returns the first row in view order; throws when the filter matches nothing.
			foreach(DataRowView rowView in view)
			{
				if (rowView.Row != null)
				{
					return (rowView.Row);
				}
			}

			throw (new System.ApplicationException(string.Format("Sorry, record with {0:G} not found.", view.RowFilter)));
		}

		/// <summary>
		/// Gets the column max value.
		/// </summary>
		/// <param name="table">The table.</param>
		/// <param name="columnName">Name of the column.</param>
		/// <returns></returns>
		public static int GetColumnMaxValue(DataTable table, String columnName)
		{
			int nMaxValue = 0;
			try
			{
				if (table.Rows.Count > 0)
				{
					string aggregateExpresion = string.Format("Max({0:G})", columnName);
					// Only non-negative values count, so the default 0 also covers empty tables
					// and columns that are all negative or null.
					string aggregateFilter = string.Format("{0:G} >= 0", columnName);
					object aggregateResult = table.Compute(aggregateExpresion, aggregateFilter);
					if (aggregateResult != DBNull.Value)
					{
						nMaxValue = Convert.ToInt32(aggregateResult);
					}
				}
			}
			catch (Exception err)
			{ 
				ReportError(err);
				Trace.WriteLine(err.ToString()); 
			}; 
			return nMaxValue;
		}

		/// <summary>
		/// Computes minimum value of a column
		/// </summary>
		/// <param name="table">The table.</param>
		/// <param name="columnName">Name of the column.</param>
		/// <returns></returns>
		public static int GetColumnMinValue(DataTable table, String columnName)
		{
			int nMinValue = 0;
			try
			{
				if (table.Rows.Count > 0)
				{
					string aggregateExpresion = string.Format("Min({0:G})", columnName);
					// Unlike the other aggregates this has no filter, so negative placeholders
					// such as UN_DEFINED are included. Example: 4, -9 gives -9.
					object aggregateResult = table.Compute(aggregateExpresion, "");
					if (aggregateResult != DBNull.Value)
					{
						nMinValue = Convert.ToInt32(aggregateResult);
					}
				}
			}
			catch (Exception err) 
			{ 
				ReportError(err);
				Trace.WriteLine(err.ToString()); 
			}; 
			return nMinValue;
		}

		/// <summary>
		/// Computes Sum value of a column
		/// </summary>
		/// <param name="table">The table.</param>
		/// <param name="columnName">Name of the column.</param>
		/// <returns></returns>
		public static float GetColumnSumValue(DataTable table, String columnName)
		{
			float fSumValue = 0.0F;
			try
			{
				if (table.Rows.Count > 0)
				{
					string aggregateExpresion = string.Format("SUM({0:G})", columnName);
					// Negative values are left out of the sum. Example: 2.5, 1.5, -9 gives 4.0.
					string aggregateFilter = string.Format("{0:G} >= 0", columnName);
					object aggregateResult = table.Compute(aggregateExpresion, aggregateFilter);

					if (aggregateResult != DBNull.Value)
					{
						fSumValue = Convert.ToSingle(aggregateResult);
					}
				}
			}
			catch (Exception err)
			{ 
				ReportError(err);
				Trace.WriteLine(err.ToString());
			}; 
			return fSumValue;
		}

		/// <summary>
		/// Gets the table row count.
		/// </summary>
		/// <param name="table">The table.</param>
		/// <returns></returns>
		public static int GetTableRowCount(DataTable table)
		{
			return (table.Rows.Count);
		}

		/// <summary>
		/// Wrap a delegate in a transaction
		/// </summary>
		/// <param name="aMethod">A method.</param>
		public static bool WrapDelegateInTransaction(DelegateTransaction aMethod, bool doCommit)
		{
			bool isSuccess = false;
			// A new transaction starts only when none is usable on the current shared connection;
			// otherwise the delegate joins the one already open.
			if ((globalInputDbTransaction == null) 
				||
				(globalInputDbTransaction.Connection == null) 
				|| 
				(!globalInputDbTransaction.Connection.Equals(globalInputDbConnection)))
			{
				BeginInputDbTransaction();
			}
			try
			{
				aMethod();
				isSuccess = true;
			}
			catch (Exception err)
			{
				ReportError(err);
				RollbackTransaction();
				globalInputDbTransaction = null;
				throw (err);
			}
			// With doCommit false the transaction stays open for later calls to join, and the
			// method returns true without committing.
			if (doCommit)
			{
				CommitTransaction();
				globalInputDbTransaction = null;
			}
			return (isSuccess);
		}

		/// <summary>
		/// Get all the selected rows
		/// </summary>
		/// <param name="aDataGrid">A data grid.</param>
		/// <returns></returns>
		public static ArrayList GetSelectedRows(ref DataGrid aDataGrid)
		{
			ArrayList returnDataRows = new ArrayList();
			DataView dataViewTmp = null;
			// The grid source may be a DataTable or a DataView; a failed cast to DataTable is
			// logged and the source is then read as a DataView.
			try
            {
                dataViewTmp = ((DataTable)aDataGrid.DataSource).DefaultView;
            }
            catch (Exception err)
            {
                ReportError(err);
                dataViewTmp = (DataView)aDataGrid.DataSource;
            }
			for (int i = 0; i < dataViewTmp.Count; i++)
			{
				// Grid row indices follow the view order, so the rows come back in the view's
				// current sort and filter.
				if (aDataGrid.IsSelected(i))
				{
					returnDataRows.Add(dataViewTmp[i].Row);
				}
			}
			return (returnDataRows);
		}
        /// <summary>
        /// Sets filter for a specified column Name with multiple values 
        /// </summary>
        /// <param name="filterColumnName">column name for filtering</param>
        /// <param name="filterValues">values for the column</param>
        /// <returns></returns>
        public static string SetDataviewRowFilterStr(string filterColumnName, ArrayList filterValues)
        {
            // Values are inserted by ToString with no quoting, so string values need quotes added
            // by the caller.
            string retFilterStr = "[" + filterColumnName + "] in (";
            string[] strFilterValues = null;
            // An empty list yields "[col] in (-9)", which matches no row unless a column really
            // holds UN_DEFINED; the rule "in ()" would not parse.
            if (filterValues.Count == 0)
            {
                return retFilterStr + UN_DEFINED + ")";
            }
            else
            {
                strFilterValues = new string[filterValues.Count];
                for (int i = 0; i < filterValues.Count; i++)
                {
                    strFilterValues[i] = filterValues[i].ToString();
                }
            }
            return retFilterStr + (strFilterValues.Length == 1 ? strFilterValues[0] : string.Join(",", strFilterValues)) + ")";
        }

        /// <summary>
        /// Get data copied from an Excel file
        /// </summary>
        /// <returns>Datatable with the copied data </returns>
        public static DataTable GetExcelTableFromClipboard()
        {
            DataTable table = new DataTable();
            try
            {
                IDataObject d = Clipboard.GetDataObject();
                if (d != null)
                {
                    if (d.GetDataPresent(DataFormats.CommaSeparatedValue))
                    {
                        StreamReader strmReader = new StreamReader((Stream)d.GetData(DataFormats.CommaSeparatedValue));
                        // Peek returns 0 for a null character as well as -1 at the end, so reading
                        // stops at the first null the clipboard stream may carry.
                        while (strmReader.Peek() > 0)
                        {
                            string sRow = strmReader.ReadLine();
                            // The split on commas does not handle quoting, so a cell containing a
                            // comma spills into extra fields.
                            Array aryLine = sRow.Split(",".ToCharArray());
                            // The column count comes from the first line. A later line with more
                            // fields throws, which is logged and ends the import with the rows
                            // read so far.
                            if (table.Columns.Count <= 0)
                            {
                                for (Int32 i = 0; i <= aryLine.GetUpperBound(0); i++)
                                {
                                    table.Columns.Add();
                                }
                            }
                            DataRow Row;
                            Row = table.NewRow();
                            for (Int32 i = 0; i <= aryLine.GetUpperBound(0); i++)
                            {
                                Row[i] = aryLine.GetValue(i);
                            }
                            table.Rows.Add(Row);
                        }
                        strmReader.Close();
                    }
                    else
                    {
                        MessageBox.Show("Clipboard data does not seem to be copied from Excel!", "Copy from Excel", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    }
                }
                else
                {
                    MessageBox.Show("Clipboard is empty!", "Copy from Excel", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
            catch (Exception err)
            {
                // Errors are only logged; the caller gets back whatever rows were read, possibly
                // an empty table.
                ReportError(err);
            }
            return (table);
        }
        #endregion
    }	// end class
}
