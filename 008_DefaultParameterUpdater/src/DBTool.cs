/*
 * Each method here opens its own Jet OLE DB connection to an Access file given by path, runs one
 * statement or fill, and closes the connection. Row counting returns -1 when the count query
 * fails, and GetDBData turns that into a null result so callers can tell a table is absent.
 * Progress is published through task and PercentageCompletion: a RowChanging handler updates it
 * during GetDBData fills, and FillUpdatedArchiveIndex updates it once per table. Compaction goes
 * through the JRO COM engine and then replaces the file.
 */
using System;
using System.Data;
using System.Data.OleDb;

namespace DefaultParameterUpdater {
    class DBTool {
        public string task = "";
        /// <summary>
        /// rowNum and totalRows are shared by GetDBData and DataTableRowUpdatedAction, and they are
        /// reset at the start of each GetDBData call.
        /// </summary>
        private int rowNum;
        private int totalRows;
        public int PercentageCompletion;

        public DataTable GetDBTable(string dbpath, string tablename) {
            DataTable projecttable = new DataTable();

            string connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" +
                     dbpath + ";";

            OleDbConnection cnn = new OleDbConnection(connection_string);

            cnn.Open();
            // Brackets around the name let table names that contain spaces be queried.
            OleDbCommand cmd = new OleDbCommand("SELECT * FROM [" + tablename + "]", cnn);
            OleDbDataAdapter da = new OleDbDataAdapter(cmd);
            da.Fill(projecttable);
            cnn.Close();
            return projecttable;

        }

        public DataTable SelectQuery(string dbpath, string SelectQuery) {
            DataTable projecttable = new DataTable();

            string connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" +
                     dbpath + ";";

            OleDbConnection cnn = new OleDbConnection(connection_string);

            cnn.Open();
            OleDbCommand cmd = new OleDbCommand(SelectQuery, cnn);
            OleDbDataAdapter da = new OleDbDataAdapter(cmd);
            da.Fill(projecttable);
            cnn.Close();
            return projecttable;
        }

        /// <summary>
        /// Executes the statement directly on the command, and the affected-row count is discarded.
        /// </summary>
        public void ExecuteNonQuery(string dbpath, string NonQuery) {
            string connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" +
                     dbpath + ";";

            OleDbConnection cnn = new OleDbConnection(connection_string);

            cnn.Open();
            OleDbCommand cmd = new OleDbCommand(NonQuery, cnn);
            OleDbDataAdapter da = new OleDbDataAdapter(cmd);
            OleDbCommandBuilder myCB = new OleDbCommandBuilder(da);

            cmd.ExecuteNonQuery();
            cnn.Close();
        }

        public bool TableContainsColumn(string dbPath, string TableName, string ColumnName) {
            DataTable projecttable = new DataTable();

            string connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" +
                     dbPath + ";";
            OleDbConnection cnn = new OleDbConnection(connection_string);
            cnn.Open();

            string sqlstring = "SELECT COUNT (*) FROM " + TableName;
            OleDbCommand cmd = new OleDbCommand(sqlstring, cnn);

            try {
                int NumRows = (int)cmd.ExecuteScalar();
            }
            catch (Exception ex) {
                string Message = "While counting the rows in " + TableName + " in database " + dbPath + " this error occured: ";
                Message += ex.Message;
            }
            cnn.Close();
            return false;
        }

        /// <summary>
        /// Returns the row count, or -1 when ExecuteScalar throws, for example when the table does
        /// not exist; the connection is opened before the try, so a bad file path still throws to
        /// the caller.
        /// </summary>
        public int CountRowsInTable(string dbpath, string tableName) {
            int numRows = -1;
            DataTable table = new DataTable();

            string connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" +
                     dbpath + ";";
            OleDbConnection cnn = new OleDbConnection(connection_string);
            cnn.Open();

            string sqlstring = "SELECT COUNT (*) FROM " + tableName;
            OleDbCommand cmd = new OleDbCommand(sqlstring, cnn);

            try {
                numRows = (int)cmd.ExecuteScalar();
            }
            catch (Exception ex) {
                string Message = "While counting the rows in " + tableName + " in database " + dbpath + " this error occured: ";
                Message += ex.Message;
            }
            
            cnn.Close();
            return numRows;
        }

        /// <summary>
        /// Loads a fixed list of eleven archive index tables into one DataSet, where each table is
        /// named after its source so callers can fetch it by name.
        /// </summary>
        public DataSet FillUpdatedArchiveIndex(string path) {
            DataSet InputDB_Template = new DataSet();

            string[] ListOfNeededTables = { "tblBioTotalStemwoodForestTypeDefault", 
                                          "tblBioTotalStemwoodGenusDefault", 
                                          "tblBioTotalStemwoodSpeciesTypeDefault", 
                                          "tblDOMParametersDefault", 
                                          "tblDisturbanceTypeDefault",
                                          "tblDMAssociationDefault",
                                          "tblDMAssociationSPUDefault",
                                          "tblDMValuesLookup",
                                          "tblDM",
                                          "tblSPUDefault",
                                          "tblOldToNewDistTypeMapping"};
            task = "Retrieving data from archive index tables: ";
            PercentageCompletion = 0;
            foreach (string t in ListOfNeededTables) {
                task += t + " ";

            }

            int rowCount = 0;
            foreach (string t in ListOfNeededTables) {
                task = "retrieving " + t;               

                DataTable tempTable = new DataTable();
                string query = "SELECT * FROM (" + t + ");";
                string connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" +
                    path + ";";

                OleDbConnection tempConn = new OleDbConnection(connection_string);
                OleDbDataAdapter tempOleDbAdapter = new OleDbDataAdapter(query, tempConn);
                OleDbCommandBuilder myCB = new OleDbCommandBuilder(tempOleDbAdapter);

                tempConn.Open();
                tempOleDbAdapter.Fill(tempTable);

                tempConn.Close();
                tempTable.TableName = t;

                // DataSet.Tables.Add throws when a name is already present, so the list must not
                // repeat a table.
                InputDB_Template.Tables.Add(tempTable);

                rowCount++;
                // Progress is the share of tables finished; after the third of eleven it is
                // (3/11)·100 = 27.27, truncated to 27, and it ends at 100.
                PercentageCompletion = (int)(((float)rowCount / (float)ListOfNeededTables.Length) * 100);
            }
            task = "";
            return InputDB_Template;
        }

        /// <summary>
        /// Loads whichever tables the caller lists into a DataSet named InputDB_Template, with no
        /// progress reporting.
        /// </summary>
        public DataSet FillLegacyInputDB_Template(string path, string[] ListOfNeededTables) {
            DataSet InputDB_Template = new DataSet("InputDB_Template");

            //fill the tables
            foreach (string t in ListOfNeededTables) {
                DataTable tempTable = new DataTable();
                string query = "SELECT * FROM (" + t + ");";
                string connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" +
                     path + ";";
                OleDbConnection tempConn = new OleDbConnection(connection_string);
                OleDbDataAdapter tempOleDbAdapter = new OleDbDataAdapter(query, tempConn);
                OleDbCommandBuilder myCB = new OleDbCommandBuilder(tempOleDbAdapter);

                tempConn.Open();
                tempOleDbAdapter.Fill(tempTable);

                tempTable.TableName = t;

                tempConn.Close();

                InputDB_Template.Tables.Add(tempTable);
            }
            return InputDB_Template;
        }

        public DataTable GetDBData(string tableName, string dbpath) {
            //Datatable where data is pulled from
            DataTable tempTable = new DataTable();
            tempTable.TableName = tableName;

            string query = "SELECT * FROM (" + tableName + ");";
            string connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + dbpath + ";";
            OleDbConnection tempConn = new OleDbConnection(connection_string);

            OleDbDataAdapter tempOleDbAdapter = new OleDbDataAdapter(query, tempConn);

            tempTable.RowChanging += new DataRowChangeEventHandler(DataTableRowUpdatedAction);
            rowNum = 0;
            // Twice the row count is used as the progress denominator, and the task text halves it
            // back; for example, 40 rows give 80 and the message shows 40, while a failed count of
            // -1 becomes -2.
            totalRows = this.CountRowsInTable(dbpath, tableName) * 2;
            task = "Getting DataTable from " + (totalRows / 2) + " rows of data in table " + tableName + " in database " + dbpath;

            // The count runs before Fill, so a missing table produces a null return here and not
            // an exception from Fill.
            if (totalRows < 0) {
                return null;
            }
            //Fill Temp Table
            tempOleDbAdapter.Fill(tempTable);

            tempTable.RowChanging -= new DataRowChangeEventHandler(DataTableRowUpdatedAction);
            tempTable.TableName = tableName;
            task = "";
            return tempTable;
        }
        /// <summary>
        /// The caller supplies the query, so a filtered or joined result can be loaded; any
        /// exception is caught, and the table is returned as filled so far, possibly empty, with
        /// its name set.
        /// </summary>
        public DataTable GetDBData(string tableName, string dbpath, string query) {
            //Datatable where data is pulled from
            DataTable tempTable = new DataTable();
            tempTable.TableName = tableName;
            try {
                string connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + dbpath + ";";
                OleDbConnection tempConn = new OleDbConnection(connection_string);

                OleDbDataAdapter tempOleDbAdapter = new OleDbDataAdapter(query, tempConn);

                tempTable.RowChanging += new DataRowChangeEventHandler(DataTableRowUpdatedAction);
                rowNum = 0;
                totalRows = this.CountRowsInTable(dbpath, tableName);
                task = "Getting DataTable from " + (totalRows / 2) + " rows of data in table " + tableName + " in database " + dbpath;

                //Fill Temp Table
                tempOleDbAdapter.Fill(tempTable);

                tempTable.RowChanging -= new DataRowChangeEventHandler(DataTableRowUpdatedAction);
                tempTable.TableName = tableName;
            }
            catch (Exception ex) {
                string Message = "During Import of data from " + tableName + " from database " + dbpath + " this error occured: ";
                Message += ex.Message;
            }
            task = "";
            return tempTable;
        }

        /// <summary>
        /// Runs on every RowChanging event during a fill; for example, event 20 of a totalRows of
        /// 80 gives 25; a zero or negative total leaves the percentage unchanged.
        /// </summary>
        private void DataTableRowUpdatedAction(object source, DataRowChangeEventArgs e) {
            rowNum++;
            if (totalRows > 0) {
                PercentageCompletion = (int)(((float)rowNum / (float)totalRows) * 100);
            }
        }

        /*These functions are utilized to compact the access database*/
        public void CompactAccessDB(string MSAccessDBPath) {
            string connString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + MSAccessDBPath + ";";
            DBTool.CompactAccessDB(connString, MSAccessDBPath);
        }
        /// <summary>
        /// Compacts into a fixed temporary file, then replaces the original with it, so the target
        /// path must not be open elsewhere and tempdb.mdb in the temporary folder must not already exist.
        /// </summary>
        static void CompactAccessDB(string connectionString, string mdwfilename) {
            string tempdb = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "tempdb.mdb");
            // The engine is created late-bound from its ProgID, so JRO must be registered on the
            // machine.
            object jro = Activator.CreateInstance(Type.GetTypeFromProgID("JRO.JetEngine"));
            
            // CompactDatabase takes a source and a destination connection string; Engine Type=5
            // writes the copy in the Jet 4 format.
            jro.GetType().InvokeMember("CompactDatabase", System.Reflection.BindingFlags.InvokeMethod, null, jro,
                new object[] { connectionString, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + tempdb + ";Jet OLEDB:Engine Type=5" });

            // The original is deleted only after compaction has returned, and the compacted copy
            // is then moved into its place.
            System.IO.File.Delete(mdwfilename);
            System.IO.File.Move(tempdb, mdwfilename);
            // Releases the COM object at once instead of waiting for garbage collection.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(jro);
            jro = null;
        }
    }
}
