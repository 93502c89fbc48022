/*
 * Opens one table of an Access file through the Jet 4.0 OLE DB provider so that it can be read
 * into memory and changes written back. The constructor builds a select-all adapter with a command
 * builder, gets the row count from DBTool.CountRowsInTable and opens the connection. FillTable
 * loads the rows into a DataTable that this object keeps, so callers edit that same table. Update
 * then writes only the changed rows, and each row written raises OnRowUpdated, which reports
 * percent progress to the WoodStock form. The calls go construct, FillTable, edit, Update,
 * CloseConnection.
 */
using System;
using System.Data;
using System.Data.OleDb;
using System.Windows.Forms;

namespace WoodStockImportTool
{
    class AccessTableConnection
    {
        /// <summary>
        /// Holds -1 when the count query failed, and is otherwise shown only in the status text
        /// from FillTable.
        /// </summary>
        private int RowsInTable;
        private string path;
        private string table;
        private string connection_string;
        private string query;
        private OleDbConnection Connection;
        private OleDbDataAdapter accessOleAdapter;
        private OleDbCommandBuilder myCB;
        private DataTable AccessTable;
        private DBTool dbt;
        private WoodStock woodStock;
        public string task = "";
        private int rowNum;
        private int numrows;
        private int PercentageCompletion;


        public AccessTableConnection(string path, string table, WoodStock woodStock)
        {
            try
            {
                this.path = path;
                this.table = table;
                this.woodStock = woodStock;
                dbt = new DBTool();

                AccessTable = new DataTable(table);
                connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + path + ";";
                query = "Select * FROM (" + table + ")";
                Connection = new OleDbConnection(connection_string);
                accessOleAdapter = new OleDbDataAdapter(query, Connection);
                // Derives the insert, update and delete commands from the select query, which the
                // adapter needs before Update can write changed rows.
                myCB = new OleDbCommandBuilder(accessOleAdapter);

                RowsInTable = dbt.CountRowsInTable(path, table);

                //add event which will be triggered to update number of rows impoorted

                accessOleAdapter.RowUpdated += new OleDbRowUpdatedEventHandler(OnRowUpdated);
                Connection.Open();

                rowNum = 0;
                numrows = 0;

                // -1 is the value CountRowsInTable returns when its query throws, so a missing
                // table is reported here but construction still goes on.
                if (RowsInTable == -1)
                {
                    woodStock.updateMessage("Failed to find " + table + " the import will not be complete. Please ensure your tables have been named correctly as follows: Areas, Yields, Transitions, Actions, Themes, Schedule");
                }

            }
            catch (Exception)

            {
                // Any exception above, such as a file that cannot be opened, is reported and
                // swallowed, so fields assigned after the failing step stay null.
                woodStock.updateMessage("Failed to find " + table + " the import will not be complete...Exiting Sorry");

            }
        }


        public void CloseConnection()
        {
            Connection.Close();
        }


        public DataTable FillTable()
        {
            task = " Retrieving " + RowsInTable + " Rows of data from database: " + path + " table: " + table;
            woodStock.updateTask(task);
            accessOleAdapter.Fill(AccessTable);
            task = "";
            return AccessTable;
        }


        public void Update()
        {
            // GetChanges returns null when no row was added, changed or deleted, so that case
            // skips the update.
            DataTable DTable = AccessTable.GetChanges();

            if (DTable != null)
            {
                // Set before the adapter runs so OnRowUpdated has the total to divide by.
                numrows = DTable.Rows.Count;

                if (numrows > 0)
                {
                    task = "Updating " + numrows + " rows of data in database: " + path + " table: " + table;
                    woodStock.updateTask(task);
                    // Passes the full table rather than the copy of changes, so the row states of
                    // AccessTable itself are the ones the adapter works from.
                    accessOleAdapter.Update(AccessTable);
                    task = "";
                }
            }
        }

        protected void OnRowUpdated(object sender, OleDbRowUpdatedEventArgs args)
        {
            // rowNum is reset only in the constructor, so it keeps counting across Update calls.
            // With 40 changed rows, the 10th event gives (10 / 40) * 100 = 25 percent.
            rowNum++;
            if (numrows > 0) //should always be this unless there is a versioning issue
            {
                PercentageCompletion = (int)(((float)rowNum / (float)numrows) * 100.0);
                woodStock.updateProgress(PercentageCompletion);
            }

        }
    }


}
