using System.Data;
using System.Data.OleDb;
using System.Windows.Forms;
using Global;

namespace DefaultParameterUpdater {
    /// <summary>
    /// Wraps one Access table for a fill-edit-write cycle: the connection opens in the constructor
    /// and stays open until CloseConnection, so each instance holds a live connection.
    /// </summary>
    class AccessTableConnection {
        // delegate for a callback used during archive index updates. This event is triggered by the "changes_rowChanged" event,
        // and this class notifies the calling class when each transaction in an update statement is complete.
        public delegate void RowChanged(string TableName, int NumRows, int RowNum);
        /// <summary>
        /// Starts as an empty delegate so Changes_RowChanged can invoke it without a null check
        /// when no caller has subscribed.
        /// </summary>
        public RowChanged RowChangedEvent = delegate(string c, int d, int e) { };

        // properties for tracking the percent complete during an update statement.
        public int ChangesNumRows;
        public int ChangesCurrentRow;
        private int RowsInTable;
        // database objects
        private string path;
        private string table;
        private string connection_string;
        private string query;
        private OleDbConnection Connection;
        private OleDbDataAdapter accessOleAdapter;
        private OleDbCommandBuilder myCB;
        private DataTable AccessTable;
        private DBTool dbt;
        public string task = "";

        public AccessTableConnection(string path, string table) {
            this.path = path;
            this.table = table;


            dbt = new DBTool();
            AccessTable = new DataTable(table);
            connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + path + ";";
            // The table name is concatenated into the SQL, so it must be a plain Access table
            // name.
            query = "Select * FROM (" + table + ")";
            Connection = new OleDbConnection(connection_string);
            accessOleAdapter = new OleDbDataAdapter(query, Connection);
            // The command builder produces the INSERT, UPDATE and DELETE commands that Update
            // relies on; without it the adapter has no write commands.
            myCB = new OleDbCommandBuilder(accessOleAdapter);
            // Counted on a separate connection, and only used in the progress text; it is -1 if
            // the count query failed.
            RowsInTable = dbt.CountRowsInTable(path, table);

            Connection.Open();
        }

        /// <summary>
        /// closes the database connection for this instance of AccessTableConnection
        /// </summary>
        public void CloseConnection() {
            Connection.Close();
        }

        /// <summary>
        /// fills the DataTable with the data from the specified table.
        /// </summary>
        /// <returns></returns>
        public DataTable FillTable() {
            task = " Retriving " + RowsInTable + " Rows of data from database: " + path + " table: " + table;
            accessOleAdapter.Fill(AccessTable);
            task = "";

            return AccessTable;
        }

        /// <summary>
        /// Updates (writes back) the additions, modifications, and deletions to the DataTable to the access database.
        /// </summary>
        public void Update() {
            // Only added, modified or deleted rows are written back; GetChanges returns null when
            // nothing changed.
            DataTable Changes = AccessTable.GetChanges();

            if (Changes != null) {
                ChangesCurrentRow = 0;
                ChangesNumRows = Changes.Rows.Count;
                if (ChangesNumRows > 0) {
                    // Attached only for this write and removed afterwards, so ChangesCurrentRow
                    // counts rows of this batch alone and progress reads ChangesCurrentRow out of
                    // ChangesNumRows.
                    Changes.RowChanged += new DataRowChangeEventHandler(Changes_RowChanged);
                    task = string.Format(StringUtilities.GetStringResource("PM_UpdateMessage"), table);
                    accessOleAdapter.Update(Changes);
                    AccessTable.AcceptChanges();
                    task = "";
                    Changes.RowChanged -= new DataRowChangeEventHandler(Changes_RowChanged);
                }
            }
        }
        /// <summary>
        /// Row Update event handler used during an update statement. Notifies the calling class when each transaction in an update statement is complete.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void Changes_RowChanged(object sender, DataRowChangeEventArgs e) {
            ChangesCurrentRow++;
            RowChangedEvent(table, ChangesNumRows, ChangesCurrentRow);
        }
    }
}
