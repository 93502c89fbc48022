/*
 * Holds one lazily built OLE DB connection to the archive index database, whose file comes from
 * the options singleton, and one shared transaction that callers open, join, commit or roll back
 * through static methods. Most data helpers first make sure the connection is open. The
 * transaction wrappers begin a transaction when none exists, run a delegate, roll back and rethrow
 * on failure, and commit when asked. BeginArchiveIndexDbTransaction must run before anything reads
 * ArchiveIndexDbTransaction, which throws otherwise. Retry helpers rerun a delegate a fixed number
 * of times on chosen exception types, and a set of DataTable helpers find keys, rows and field
 * values in memory.
 */
using System;
using System.IO;
using System.Threading;
using System.Diagnostics;
using System.Collections;
using System.Windows.Forms;
using System.Data;
using System.Data.OleDb;
using Global;
using Logger;
namespace ArchiveIndexDataset
{
	/// <summary>
	/// Summary description for Utilities.
	/// </summary>
	public class Utilities
	{
		#region Enums, Delegates and Event Keys

        /// <summary>
        /// Status codes; CompStatus.Editable reuses Done, InProgress and CompletedWithWarnings as
        /// its members.
        /// </summary>
        public enum ScheduleStatus
        {
            InvalidStatus = -1,
            Done = 0, 
            InProgress = 1, 
            QueuedForProcessing = 2,
            InvalidScheduleItem = 3,
            CompletedWithWarnings = 4,
            AllSpusProcessed = 5,
            IsArchived = 6,
            IsInCombinedArchive = 7
        }

        /// <summary>
        /// Not states but fixed counts: the two retry limits each allow 10 attempts, and the
        /// connection wait allows 100 polls one second apart, about 100 seconds at most.
        /// </summary>
        public enum Numeric
        {
            InvalidId = -1,
            MaxRetryDbLockAttempts = 10,
            MaxRetryServiceAttempts = 10,
            MaxRetryDbConnectionWaitAttempts = 100
        }

        #endregion 

        /// <summary>
        /// Set true by BeginArchiveIndexDbTransaction and never reset in this class; while false,
        /// commit, rollback and AddCommandsToTransaction do nothing.
        /// </summary>
        private static bool isTransactional = false;

        private const string kDevelopmentPath = "cvs";

        /// <summary>
        /// Shared transaction for every caller; commit and rollback set it back to null, so a null
        /// value means no transaction is open.
        /// </summary>
        public static OleDbTransaction globalArchiveIndexDbTransaction = null;

        // This data base connection will be built on first use.
        private static OleDbConnection globalArchiveIndexDbConnection = null;

        /// <summary>
        /// Ids handed from ResetSimulationStatus to ResetSimulationStatusTransactional, because the
        /// transaction delegate takes no arguments.
        /// </summary>
        private static ArrayList simulationIds;

        // this is a "nested class" that encapsulates the db connection stuff used
        // by ConvertZeroDateTimesToNull.
        private class NonQueryTransaction
        {
            /// <summary>
            /// One command reused for each statement; only CommandText changes between executions,
            /// so connection and transaction are set once.
            /// </summary>
            private OleDbCommand command = new OleDbCommand();

            public OleDbCommand Command
            {
                get
                {
                    return command;
                }
            }

            public void Execute()
            {
                command.ExecuteNonQuery();
            }
        }

        private static bool IsRunningFromVisualStudioSolution
        {
            get
            {
                // Any startup path that contains the marker anywhere counts, not just a whole
                // folder name.
                return Application.StartupPath.IndexOf(kDevelopmentPath) != -1;
            }
        }

        /// <summary>
        /// Writes the message and the stack trace as two separate log lines with the default icon.
        /// </summary>
        public static void ReportError(Exception ex)
        {     
            Log.WriteLine(ex.Message, default(EnumModule.LogIcons));
            Log.WriteLine(ex.StackTrace, default(EnumModule.LogIcons));
        }

        public static bool IsTransactional
        {
            get
            {
                return isTransactional;
            }
        }

        /// <summary>
        /// Throws instead of returning null, so code that needs a transaction fails at once when
        /// none was begun.
        /// </summary>
        public static OleDbTransaction ArchiveIndexDbTransaction
        {
            get
            {
                if(globalArchiveIndexDbTransaction == null)
                {
                    string msg = "You must call Utilities.BeginArchiveIndexDbTransaction() before using Utilities.ArchiveIndexDbTransaction";
                    throw new ApplicationException(msg);
                }

                return globalArchiveIndexDbTransaction;
            }
        }

        /// <summary>
        /// Does nothing outside transactional mode or when the transaction has lost its connection;
        /// otherwise reopens the connection if needed, rolls back and clears the shared field so
        /// the next Begin starts a new transaction.
        /// </summary>
        public static void RollbackTransaction()
        {
            if(isTransactional && globalArchiveIndexDbTransaction != null && globalArchiveIndexDbTransaction.Connection != null )
            {
                lock (globalArchiveIndexDbTransaction)
                {
                    EnsureConnectionIsOpenAndAvailable(); 
                    ArchiveIndexDbTransaction.Rollback();
                    globalArchiveIndexDbTransaction = null;
                }
            }
        }

		/// <summary>
		/// Same guards and order as RollbackTransaction, but commits; afterwards the field is null,
		/// so a second call does nothing.
		/// </summary>
		public static void CommitTransaction()
		{
			if(isTransactional && globalArchiveIndexDbTransaction != null && globalArchiveIndexDbTransaction.Connection != null)
            {
                lock (globalArchiveIndexDbTransaction)
                {
                    EnsureConnectionIsOpenAndAvailable();
                    ArchiveIndexDbTransaction.Commit();
                    globalArchiveIndexDbTransaction = null;
               }
			}
		}

        /// <summary>
        /// Enlists all four adapter commands, so each must be set; when not in transactional mode
        /// the call does nothing, even for null arguments.
        /// </summary>
        public static void AddCommandsToTransaction(OleDbTransaction transaction, OleDbDataAdapter adapter)
        {
            if(isTransactional)
            {
                if(transaction == null)
                {
                    throw new ApplicationException(StringUtilities.GetStringResource("ArchiveIndexInvalidTransaction"));
                }
                if(adapter == null)
                {
                     throw new ApplicationException(StringUtilities.GetStringResource("ArchiveIndexInvalidAdapter"));
                }
                adapter.SelectCommand.Transaction = transaction;
                adapter.InsertCommand.Transaction = transaction;
                adapter.UpdateCommand.Transaction = transaction;
                adapter.DeleteCommand.Transaction = transaction;
            }    
        }

		/// <summary>
		/// Opens a closed connection and reopens a broken one, leaves every other state alone, then
		/// polls until the state reads Open. OLE DB errors are logged, traced and rethrown.
		/// </summary>
		private static void EnsureConnectionIsOpenAndAvailable()
		{
			lock(ArchiveIndexDbConnection)
			{

				try
				{
					// Only Closed and Broken lead to action; the remaining cases are listed so
					// those states pass through unchanged.
					switch(ArchiveIndexDbConnection.State)
					{
						case ConnectionState.Closed:
							ArchiveIndexDbConnection.Open();
							break;
						case ConnectionState.Broken:
							ArchiveIndexDbConnection.Close();
							ArchiveIndexDbConnection.Open();
							break;
						case ConnectionState.Open:
							break;
						case ConnectionState.Connecting:
							break;
						case ConnectionState.Open | ConnectionState.Connecting:
							break;
						case ConnectionState.Executing:
							break;
						case ConnectionState.Open | ConnectionState.Executing:
							break;
						case ConnectionState.Connecting | ConnectionState.Executing:
							break;
						case ConnectionState.Open | ConnectionState.Connecting | ConnectionState.Executing:
							break;
						case ConnectionState.Fetching:
							break;
					}
					// Runs after the switch, so a connection still Connecting or Executing is
					// waited on as well.
					WaitForConnectionToBecomeAvailable();
				}
				catch(OleDbException e)
				{
					ReportError(e);
					Trace.WriteLine(e.ToString());
					throw e;
				}
			}
		}

        /// <summary>
        /// Polls once a second for at most 100 tries; it returns quietly if the state never becomes
        /// Open, leaving any failure to the next database call.
        /// </summary>
        private static void WaitForConnectionToBecomeAvailable()
        {
            int currentAttemptCount = 0;
            while (ArchiveIndexDbConnection.State != ConnectionState.Open && currentAttemptCount < (int)Numeric.MaxRetryDbConnectionWaitAttempts)
            {
                currentAttemptCount++;
                Thread.Sleep(TimeSpan.FromMilliseconds(1000));
            }
        }

        /// <summary>
        /// Reading ArchiveIndexDbConnection builds and configures the connection on first use; one
        /// already closed is left as is.
        /// </summary>
        public static void EnsureConnectionIsClosed()
        {
            if(ArchiveIndexDbConnection.State != ConnectionState.Closed)
            {
                try
                {
                    ArchiveIndexDbConnection.Close();
                }
                catch(OleDbException e)
                {
                    ReportError(e);
                    Trace.WriteLine(e.ToString());
                    throw e;
                }
            }
        }

		/// <summary>
		/// Commits any transaction still open first, rolling it back if the commit throws, then
		/// opens the connection and starts a new transaction that becomes the shared one.
		/// Transactional mode is set before anything else so the commit and rollback calls take
		/// effect.
		/// </summary>
		public static void BeginArchiveIndexDbTransaction()
		{
			isTransactional = true;
            if(globalArchiveIndexDbTransaction != null)
            {
            	lock (globalArchiveIndexDbTransaction)
                {
					try
					{
                         // commit any outstanding transactions
						 CommitTransaction();
					}
					catch (Exception e)
					{
						ReportError(e);		
						Trace.WriteLine(e.ToString());
						RollbackTransaction();
					}
				}
			}
            EnsureConnectionIsOpenAndAvailable();
			globalArchiveIndexDbTransaction = ArchiveIndexDbConnection.BeginTransaction();
		}

        /// <summary>
        /// Returns true when the connection had to be pointed at the configured database or the
        /// adapter's commands had to be moved onto it. Example: a connection on another file is
        /// reconnected, then with an adapter all four commands get the connection, and if a
        /// transaction is passed the commands join it.
        /// </summary>
        public static bool ConnectionChangedRequiresReload(OleDbConnection connection, OleDbDataAdapter adapter, OleDbTransaction transaction)
        {
            bool connectionChanged = false;

            // Splitting and recombining the configured path gives the same form ConnectToDb writes
            // into the connection string, so the comparison is like for like.
            if(connection.DataSource != Path.Combine(Path.GetDirectoryName(GlobalArchiveIndexDbDataSource), Path.GetFileName(GlobalArchiveIndexDbDataSource)))
            {
                connectionChanged = true;
                // ConnectToDb only rewrites the connection string while the connection is not
                // open.
                ConnectToGlobalArchiveIndexDb(connection);
            }

            if(adapter != null)
            {                       
                // A changed database forces the commands over even when their connection string
                // already matches.
                if(connectionChanged || adapter.SelectCommand.Connection.ConnectionString != connection.ConnectionString)
                {
                    connectionChanged = true;
                    SetCommandConnection(adapter.SelectCommand, connection);
                    SetCommandConnection(adapter.InsertCommand, connection);
                    SetCommandConnection(adapter.UpdateCommand, connection);
                    SetCommandConnection(adapter.DeleteCommand, connection);
                }
                if(transaction != null)
                {
                    AddCommandsToTransaction(transaction, adapter);
                }
            }

            return connectionChanged;
        }

        //also used in StandInitController
        private static void SetCommandConnection(OleDbCommand command, OleDbConnection connection)
        {
            // Null commands are skipped, so adapters without insert, update or delete commands are
            // accepted here.
            if(command != null)
            {
                command.Connection = connection;
            }
        }

        //also used in StandInitController
        private static OleDbConnection ArchiveIndexDbConnection
		{
			// Builds and configures the connection on first read; later reads that find it closed
			// recheck its data source against the options, so a changed setting takes effect on
			// the next open.
			get
			{
                if(globalArchiveIndexDbConnection == null)
				{
                    // Assigned before the lock so there is an object to lock on.
                    globalArchiveIndexDbConnection = new OleDbConnection();
                    lock(globalArchiveIndexDbConnection)
                    {
                        ConnectToGlobalArchiveIndexDb(globalArchiveIndexDbConnection);
                    }
                }
                else
                {
                    lock(globalArchiveIndexDbConnection)
                    {
                        if (globalArchiveIndexDbConnection.State == ConnectionState.Closed)
                        {
                            ConnectionChangedRequiresReload(globalArchiveIndexDbConnection, null, null);
                        }
                    }
                }
                return globalArchiveIndexDbConnection;
			}
        }

        /// <summary>
        /// Commits any pending transaction first, so the query sees its changes; Fill opens a
        /// closed connection for the read and closes it again.
        /// </summary>
        public static DataTable ExecuteQuery(string SQL)
        {
            CommitTransaction();
            OleDbDataAdapter adapter = new OleDbDataAdapter(SQL, ArchiveIndexDbConnection);
            DataTable table = new DataTable();
            adapter.Fill(table);
            return table;
        }

		//START USED BY Various GUIS, not just the StandInit
		public static void ConnectToArchiveIndexDb(ref OleDbConnection connection)
		{
			// Replaces the caller's reference with the shared connection, so both point at the
			// same object.
			connection = Utilities.ArchiveIndexDbConnection;
		}
        /// <summary>
        /// Example: when the startup path contains the development marker and ends in bin\Debug,
        /// two steps up give the folder above bin.
        /// </summary>
        public static string GetStartupPath()
        {
            string startupPath = Application.StartupPath;
            if (IsRunningFromVisualStudioSolution)
            {
                startupPath = Path.GetDirectoryName(startupPath);
                startupPath = Path.GetDirectoryName(startupPath);
            }
            return startupPath;
        }
        /// <summary>
        /// A bare file name such as index.mdb has an empty directory part and is looked for in the
        /// startup path; data\index.mdb splits into data and index.mdb.
        /// </summary>
        public static void ConnectToDb(OleDbConnection connection, string dataSource)
        {
			string pathToDataBase = Path.GetDirectoryName(dataSource);
			if(pathToDataBase.Length == 0)
			{
				ConnectToDb(connection, GetStartupPath(), dataSource);
			}
			else
			{
				ConnectToDb(connection, pathToDataBase, Path.GetFileName(dataSource));
			}
        }

        /// <summary>
        /// Does nothing when the connection is null or already open. Errors are logged and shown in
        /// a message box rather than thrown.
        /// </summary>
        public static void ConnectToDb(OleDbConnection connection, string pathToDataBase, string dataSource)
        {
            try
            {
                if (connection != null && connection.State != ConnectionState.Open)
                {
                    string dataSourceTag            = "Data Source=";
                    string fileExtension            = ".mdb"; 
                    string DataSourceFullPath       = Path.Combine(pathToDataBase, dataSource);

                    string newDataSource            = "";

                    // Create the connection string based on the template we found in the database.
                    connection.ConnectionString = @"Provider=Microsoft.Jet.OLEDB.4.0;" +
                    @"Password="""";User ID=Admin;Data Source=C:\cvs_trunk\dev\Unified\Pre\SimulationScheduler\MonteCarloGenerator\ArchiveIndexDB_MonteCarlo_Template.mdb;Mode=Share Deny None;Extended Properties="""";" + 
                    @"Jet OLEDB:System database="""";Jet OLEDB:Registry Path="""";Jet OLEDB:Database Password="""";Jet OLEDB:Engine Type=5;" + 
                    @"Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Global Bulk Transactions=1;" + 
                    @"Jet OLEDB:New Database Password="""";Jet OLEDB:Create System Database=False;Jet OLEDB:Encrypt Database=False;" +
                    @"Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;Jet OLEDB:SFP=False";
                    
                    // The span runs from just after the Data Source tag through the end of the
                    // first file extension in the template; it is cut out and the combined path
                    // put in its place, keeping every other setting.
                    int startIndex                  = connection.ConnectionString.IndexOf(dataSourceTag) + dataSourceTag.Length;
                    int oldFileSize                 = (connection.ConnectionString.IndexOf(fileExtension) + fileExtension.Length) - startIndex;
                    int endIndex                    = startIndex + oldFileSize;
                     
                    // Example: for a string of the form A;Data Source=X.mdb;B, startIndex points
                    // at X and endIndex just past .mdb, giving A;Data Source= plus the full path
                    // plus ;B.
                    newDataSource                   = connection.ConnectionString.Substring(0, startIndex) + DataSourceFullPath + connection.ConnectionString.Substring(endIndex, connection.ConnectionString.Length - endIndex);

                    connection.ConnectionString     = newDataSource;
                }
            }
            catch(Exception e)
            {
                Utilities.ReportError(e);
                MessageBox.Show(e.Message);
            }
        }

        //also used in StandInitController
        public static string GlobalArchiveIndexDbDataSource
        {
            // Reads the options instance on each access, so a changed setting is seen on the next
            // read; throws with the options warning text when path or file name is null or empty.
            get
            {
				Options optionsInstance = Options.getInstance("", true);
				string dbPath = optionsInstance.ArchiveIndexDbPath;
				string dbFile = optionsInstance.ArchiveIndexDbFileName;
                if(dbPath != null && dbPath.Length > 0 && dbFile != null && dbFile.Length > 0)
				{
					return Path.Combine(dbPath, dbFile);
				}
				else
				{
					throw new ApplicationException(Options.getInstance("", false).GetBadOptionsFileWarning("ArchiveIndexDbDbPath and/or ArchiveIndexDbDbFileName"));
				}
            }
        }

        /// <summary>
        /// Logs and rethrows, unlike ConnectToDb, so an options problem reaches the caller.
        /// </summary>
        public static void ConnectToGlobalArchiveIndexDb(OleDbConnection connection)
        {
            try
            {
                ConnectToDb(connection, GlobalArchiveIndexDbDataSource);
            }
            catch (Exception e)
            {
                Utilities.ReportError(e);
                throw e;
            }
        }

        //END USED BY Various GUIS, not just the StandInit

        public static int GetRowIndex(DataTable table, int primaryKeyValue)
        {
            // Uses the first primary key column, or the first column when no primary key is set.
            return GetRowIndex(table, primaryKeyValue, GetKeyColumnName(table));
        }

        /// <summary>
        /// Returns the zero-based position of the first row whose key converts to the given value,
        /// or -1 when none does.
        /// </summary>
        public static int GetRowIndex(DataTable table, int primaryKeyValue, string keyColumnName)
        {
            int rowIndex = 0;

            foreach (DataRow row in table.Rows)
            {
                try
                {
                    int key = Convert.ToInt32(row[keyColumnName]);
                    if (key == primaryKeyValue)
                    {
                        return rowIndex;
                    }
                    rowIndex++;
                }
                catch (Exception ex)
                {
                    ReportError(ex);
                    Log.WriteLine("Error while converting column: " + keyColumnName + " to integer.  " + ex.ToString(), default(EnumModule.LogIcons));
                }
            }
            return -1;
        }

        /// <summary>
        /// Example: keys {-9999, 3, 7} skip the negative one and give 8; an empty table gives 1.
        /// </summary>
        public static int GetNextIndex(DataTable table)
        {
            int nextIndex = 1;
            string columnName = GetKeyColumnName(table);

            if (table.Rows.Count > 0)
            {
                string maxSpec = string.Format("Max({0:G})", columnName); //aggregate expression
                //don't do not equals (<>). that would not work for Access *= operator syntax -- biosim_empty_database= -9999, but *= would calc before we can do where
                string filter = string.Format("{0:G} >= 0", columnName);
                object max = table.Compute(maxSpec, filter);
                // Compute returns DBNull when every key is negative; that case keeps 1, as an
                // empty table does.
                if (max != System.Convert.DBNull)
                {
                    nextIndex = Convert.ToInt32(max) + 1;
                }
            }

            Trace.WriteLine(string.Format("using next {0:G}: {1:G}", columnName, nextIndex));

            return nextIndex;
        }

        //also used in StandInit GUI
        public static string GetKeyColumnName(DataTable table)
        {
            string primaryKeyFieldName = "";
            // Only the first column of a compound primary key is used.
            if (table.PrimaryKey.GetLength(0) != 0)
            {
                primaryKeyFieldName = table.PrimaryKey[0].ColumnName;
            }
            else
            {
                primaryKeyFieldName = table.Columns[0].ColumnName;
            }
            return primaryKeyFieldName;
        }

        /// <summary>
        /// Works like GetNextIndex with Min in place of Max and no added one.
        /// </summary>
        public static int GetFirstIndex(DataTable table)
        {
            int firstIndex = 1;
            string columnName = GetKeyColumnName(table);

            if(table.Rows.Count > 0)
            {
                string minSpec = string.Format("Min({0:G})", columnName); //aggregate expression
                //don't do not equals (<>). that would not work for Access *= operator syntax -- biosim_empty_database= -9999, but *= would calc before we can do where
                string filter = string.Format("{0:G} >= 0", columnName);  
                object min = table.Compute(minSpec, filter);
                if(min != System.Convert.DBNull)
                {
                    // Keys {-9999, 3, 7} give 3; when the table is empty or every key is negative
                    // the result is 1.
                    firstIndex = Convert.ToInt32(min);
                }
            }

            Trace.WriteLine(string.Format("using first {0:G}: {1:G}", columnName, firstIndex));

            return firstIndex;
        }

        /// <summary>
        /// ArrayList.Contains compares with string equality, so the name must match exactly, case
        /// included.
        /// </summary>
        public static bool TableExists(string tableName)
        {
            EnsureConnectionIsOpenAndAvailable();
            ArrayList tables = DbXmlUtilities.DBUtil.GetTables(ArchiveIndexDbConnection);
            if(tables.Contains(tableName))
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        //also used in subsetArchiveIndex
        public static ArrayList GetTables()
        {
            EnsureConnectionIsOpenAndAvailable();
            return DbXmlUtilities.DBUtil.GetTables(ArchiveIndexDbConnection);
        }


        /// <summary>
        /// Requires the named column and a primary key on the table; an absent column or an empty
        /// primary key throws before any search.
        /// </summary>
        public static object getRecordFieldValueBySingleKeyID(DataTable aTable, int keyId, string fieldName)
        {
            int fieldOrdinal = aTable.Columns[fieldName].Ordinal;
            string keyColumnName = aTable.PrimaryKey[0].ColumnName;
            return GetFieldValue(aTable, fieldOrdinal, keyId, keyColumnName);
        }
        
        /// <summary>
        /// Builds a DataTable filter such as id = 42 and returns the field at the given ordinal
        /// from the first match, or null when no row matches.
        /// </summary>
        public static object GetFieldValue(DataTable table, int fieldOrdinal, int keyId, string keyName)
        {
            object value = null;
            string filter = string.Format("{0:G} = {1:G}", keyName, keyId);
            DataRow[] result = table.Select(filter);
            if(result  != null && result.Length >0)
            {
                value = result[0][fieldOrdinal];
            }
            return value;
        }

        /// <summary>
        /// Needs an open shared transaction: ArchiveIndexDbTransaction throws before the try when
        /// none was begun. Each DateTime column gets one UPDATE that sets rows equal to the literal
        /// date to NULL; the first failing statement is logged and ends the loop without being
        /// rethrown.
        /// </summary>
        public static void ConvertZeroDateTimesToNull(DataTable table)
        {
            Trace.WriteLine(table.TableName);
            Trace.Indent();
            Utilities.NonQueryTransaction nonQueryTransaction = new Utilities.NonQueryTransaction();
            nonQueryTransaction.Command.Connection = ArchiveIndexDbConnection;
            nonQueryTransaction.Command.Transaction = ArchiveIndexDbTransaction;
            try
            {
                foreach (DataColumn column in table.Columns)
                {
                    if (column.DataType == System.Type.GetType("System.DateTime"))
                    {
                        nonQueryTransaction.Command.CommandText = "UPDATE " + table.TableName + " SET "
                            + column.ColumnName + " = NULL WHERE " + column.ColumnName + " = #1/1/2001#";
                        Trace.WriteLine(nonQueryTransaction.Command.CommandText);
                        nonQueryTransaction.Execute();
                    }
                }
            }
            catch (Exception e)
            {
                Utilities.ReportError(e);
                Trace.WriteLine(e.ToString());
            }
            // Runs after the catch, so trace indentation stays balanced on failure too.
            Trace.Unindent();
        }

        /// <summary>
        /// Calls DisposeFrm on each of the four controller singletons in turn.
        /// </summary>
        public static void DoRefreshAll()
        {
            CbmRunController.GetInstance.DisposeFrm();
            InputDbController.GetInstance.DisposeFrm();
            SimulationController.GetInstance.DisposeFrm();
            StandInitController.GetInstance.DisposeFrm();
        }

        /// <summary>
        /// The two transaction delegates differ only in whether the wrapped work reports a result.
        /// </summary>
        public delegate void DelegateTransaction();
        public delegate bool DelegateBoolTransaction();
        public delegate void DelegateWaitForLock();
        public delegate void DelegateWaitForServiceResponse();       

        /// <summary>
        /// Joins the shared transaction or begins one; on any exception it rolls back and rethrows,
        /// so true is the only value returned. With doCommit false the transaction stays open for
        /// later calls to join.
        /// </summary>
        public static bool WrapDelegateInTransaction(DelegateTransaction aMethod, bool doCommit)
        {
            bool wasSuccessful = false;

            if (globalArchiveIndexDbTransaction == null)
			{
				BeginArchiveIndexDbTransaction();
			}

            try
            {
                aMethod();
                wasSuccessful = true;
            }
            catch(Exception exc)
            {
                ReportError(exc);
                RollbackTransaction();
                throw exc;
            }
            if(doCommit)
            {
                CommitTransaction();
                globalArchiveIndexDbTransaction = null;
            }
            return wasSuccessful;
        }

        /// <summary>
        /// Like the void overload, but runs the delegate under a lock on the transaction and
        /// returns its result, so false means the work reported failure without throwing and
        /// nothing is rolled back.
        /// </summary>
        public static bool WrapDelegateInTransaction(DelegateBoolTransaction aMethod, bool doCommit)
        {
            bool wasSuccessful = false;

            if (globalArchiveIndexDbTransaction == null)
            {
                BeginArchiveIndexDbTransaction();
            }

            try
            {
                lock (ArchiveIndexDbTransaction)
                {
                    wasSuccessful = aMethod();
                }
            }
            catch(Exception exc)
            {
                ReportError(exc);
                RollbackTransaction();
                throw exc;
            }
            if(doCommit)
            {
                CommitTransaction();
                globalArchiveIndexDbTransaction = null;
            }
            return wasSuccessful;
        }

        /// <summary>
        /// Some of the Utilities methods that use TableAdapters on the global archive index may receive
        /// DBConcurrencyEXceptions or OleDbExceptions because of timing issues with TMApps and services,
        /// so we want to catch them (but not all) and keep trying until we've waited long enough.
        /// </summary>
        public static void WaitForUpdateLockOnArchiveIndex(DelegateWaitForLock aMethod)
        {
            try
            {
                bool needToWaitForLockRelease = true;
                int currentAttemptCount = 0;
                Exception lastLockError = null;
                // Stops after 10 attempts with no delay between them; if every attempt fails, the
                // last error is rethrown to the caller.
                while (needToWaitForLockRelease && currentAttemptCount < (int)Numeric.MaxRetryDbLockAttempts)
                {
                    try
                    {
                        currentAttemptCount++;
                        // The connection lock keeps other callers that lock the same connection
                        // from interleaving with this attempt.
                        lock (ArchiveIndexDbConnection)
                        {
                            EnsureConnectionIsOpenAndAvailable();
                            aMethod(); // perform whatever action require a db lock
                        }
                        needToWaitForLockRelease = false;
                    }
                    catch (OleDbException oleDbExc)
                    {
                         ReportError(oleDbExc);
                         lastLockError = oleDbExc;
                         Trace.WriteLine(oleDbExc.ToString());
                    }
                    catch (DBConcurrencyException dbConcurrencyExc)
                    {
                        ReportError(dbConcurrencyExc);
                        Trace.WriteLine(dbConcurrencyExc.ToString());
                        lastLockError = dbConcurrencyExc;
                    }
                }
                if (needToWaitForLockRelease && lastLockError != null)
                {
                    throw lastLockError;
                }
            }
            catch (Exception exc)
            {
                ReportError(exc);
                Trace.WriteLine(exc.ToString());
                throw exc;
            }
        }

        /// <summary>
        /// Retries only on InvalidOperationException, up to 10 immediate attempts; any other
        /// exception ends it at once, and the last InvalidOperationException is rethrown after the
        /// tenth failure.
        /// </summary>
        public static void WaitForServiceResponse(DelegateWaitForServiceResponse aMethod)
        {
            try
            {
                bool needToContactService = true;
                int currentAttemptCount = 0;
                Exception lastServiceError = null;
                while(needToContactService && currentAttemptCount < (int)Numeric.MaxRetryServiceAttempts)
                {
                    try
                    {
                        currentAttemptCount++;
                        aMethod(); // attempt connection to whatever service required
                        needToContactService = false;
                    }
                    catch (InvalidOperationException invalidOperationExc)
                    {
                        ReportError(invalidOperationExc);
                        Trace.WriteLine(invalidOperationExc.ToString());
                        lastServiceError = invalidOperationExc;
                    }
                }
                if (needToContactService && lastServiceError != null)
                {
                    throw lastServiceError;
                }
            }
            catch (Exception exc)
            {
                ReportError(exc);
                Trace.WriteLine(exc.ToString());
                throw exc;
            }
        }

        /// <summary>
        /// Returns the first row the view exposes; an empty view throws with its row filter in the
        /// message.
        /// </summary>
        public static DataRow GetSingleViewRow(DataView view)
        {
            foreach (DataRowView drv in view)
            {
                if (drv.Row != null)
                {
                    return drv.Row;
                }
            }

            throw new ApplicationException(String.Format(StringUtilities.GetStringResource("ArchiveIndexRecNotFound"), view.RowFilter));
        }

        /// <summary>
        /// Precondition: ResetSimulationStatus has stored the ids and a transaction is open, since
        /// building the command reads ArchiveIndexDbTransaction. The stored query runs once per id,
        /// with parameters cleared between runs so each execution carries a single simulation_id.
        /// </summary>
        public static void ResetSimulationStatusTransactional()
        {
            OleDbCommand command = new OleDbCommand("qryResetCbmRunStatus", ArchiveIndexDbConnection, ArchiveIndexDbTransaction);
            command.CommandType = CommandType.StoredProcedure;
            EnsureConnectionIsOpenAndAvailable();
            int numberRowsAffected = 0;
            foreach (int simulationId in simulationIds)
            {
                command.Parameters.Add("simulation_id", simulationId);
                numberRowsAffected += command.ExecuteNonQuery();
                command.Parameters.Clear();

            }
        }

        /// <summary>
        /// Stores the list for the delegate, then runs the reset in the shared transaction and
        /// commits it.
        /// </summary>
        public static void ResetSimulationStatus(ArrayList simulationIds)
        {
            Utilities.simulationIds = simulationIds;
            WrapDelegateInTransaction(new DelegateTransaction(ResetSimulationStatusTransactional), true);
        }

        /// <summary>
        /// Wraps one id in a list so both overloads share the same path.
        /// </summary>
        public static void ResetSimulationStatus(int simulationId)
        {
            ArrayList simulationIds = new ArrayList();
            simulationIds.Add(simulationId);
            ResetSimulationStatus(simulationIds);
        }
    }

}
