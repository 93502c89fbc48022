/*
 * Wraps one table of a Jet (Access) database file so it can be read, edited and saved through a
 * DataTable. The constructor builds a select-all adapter with a command builder, counts the
 * table's rows over a separate short-lived connection, and then opens the main connection, which
 * stays open until CloseConnection. FillTable loads rows into the single AccessTable the object
 * holds. Callers edit that table, and Update writes its pending changes back in one transaction.
 * ExecuteQuery is a static one-off query that needs no instance.
 */
using System;
using System.Windows.Forms;
using System.Data.OleDb;


namespace CBMRunClient
{
    class CBMTableConnection
    {
        private int RowNum;
        private int numrows;

        private int RowsInTable;
        private string RowWritingStatus;

        private string path;
        private string table;
        private string connection_string;
        private string query;

        private OleDbConnection Connection;
        private OleDbDataAdapter accessOleAdapter;
        private OleDbCommandBuilder myCB;
        /// <summary>
        /// Shared by FillTable and Update: callers get this same instance back, so their edits are
        /// what Update saves.
        /// </summary>
        private System.Data.DataTable AccessTable;
        public CBMTableConnection(string path, string table)
        {
            this.path = path;
            this.table = table;

            AccessTable = new System.Data.DataTable(table);

            connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + path + ";";
            query = "Select * FROM (" + table + ")";
            Connection = new OleDbConnection(connection_string);

            accessOleAdapter = new OleDbDataAdapter(query, connection_string);
            
            // Replaces the adapter's select command with one bound to the shared Connection, so
            // the adapter runs on that connection rather than opening its own from the string.
            accessOleAdapter.SelectCommand = new OleDbCommand(query, Connection);
            myCB = new OleDbCommandBuilder(accessOleAdapter);

            RowsInTable = CountRowsInTable(path, table);

            Connection.Open();
        }

        /// <summary>
        /// Opens a connection for this query only, and the using block closes it on return; the
        /// filled DataTable holds its own rows and stays usable afterwards.
        /// </summary>
        public static System.Data.DataTable ExecuteQuery(string path, string Query)
        {
            string connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + path + ";";
            using (OleDbConnection myConnection = new OleDbConnection(connection_string))
            {
                OleDbDataAdapter myDataAdapter = new OleDbDataAdapter(Query, connection_string);
                myDataAdapter.SelectCommand = new OleDbCommand(Query, myConnection);
                OleDbCommandBuilder test = new OleDbCommandBuilder(myDataAdapter);

                myConnection.Open();
                System.Data.DataTable dt = new System.Data.DataTable();
                myDataAdapter.Fill(dt);
                return dt;
            }
        }

        public void CloseConnection()
        {
            Connection.Close();
        }

        public System.Data.DataTable FillTable()
        {

            // A repeat call loads rows into the same AccessTable, next to or merged with those
            // already there.
            accessOleAdapter.Fill(AccessTable);
            return AccessTable;
        }
       
        public void Update() 
        {
            //Save the new data table.

            System.Data.DataTable dataChanges = AccessTable.GetChanges();

            OleDbCommand pommandUpdate;
            OleDbCommand pommandInsert;
            OleDbCommand pommandDelete;
            OleDbTransaction pTransaction;

            // GetChanges returns null when AccessTable has no added, modified or deleted rows, and
            // then nothing is written.
            if (dataChanges != null)
            {
                RowNum = 0;
                numrows = dataChanges.Rows.Count;

                if (numrows > 0)
                {
                    //Create Update, Insert, and Delete Commands for theUpdate Obj
                    pommandUpdate = myCB.GetUpdateCommand();
                    // The builder derives these from the select command; the update and delete
                    // commands need key columns in the table, otherwise the builder throws.
                    pommandInsert = myCB.GetInsertCommand();
                    pommandDelete = myCB.GetDeleteCommand(); ;
                    // Reopens the connection if CloseConnection was called since construction,
                    // because a transaction needs an open connection.
                    if (Connection.State == System.Data.ConnectionState.Closed)
                    {
                        Connection.Open();
                    }

                    // All three commands share one transaction, so the whole batch commits or
                    // rolls back together; OleDb also rejects commands on a connection with a
                    // pending transaction unless they carry it.
                    pTransaction = Connection.BeginTransaction();
                    pommandInsert.Transaction = pTransaction;
                    pommandInsert.Connection = Connection;
                    pommandUpdate.Transaction = pTransaction;
                    pommandUpdate.Connection = Connection;
                    pommandDelete.Transaction = pTransaction;
                    pommandDelete.Connection = Connection;
                    accessOleAdapter.RowUpdated += new OleDbRowUpdatedEventHandler(accessOleAdapter_RowUpdated);
                    try
                    {
                        accessOleAdapter.Update(dataChanges);
                        pTransaction.Commit();
                    }
                    catch
                    {
                        pTransaction.Rollback();
                        // On failure the batch is undone and the error rethrown, AcceptChanges is
                        // skipped, and the edits stay pending in AccessTable.
                        throw;
                    }
                    finally
                    {
                        pTransaction.Dispose();
                    }
                    // Marks rows unchanged only after the commit, so the next Update does not send
                    // them again.
                    AccessTable.AcceptChanges();
                }

            }
            
        }
        private void accessOleAdapter_RowUpdated(object sender, OleDbRowUpdatedEventArgs e)
        {//This event is raised during Update() after each individual row update
        }

        /// <summary>
        /// Runs a COUNT over its own connection and casts the scalar to int, so a missing table
        /// throws rather than returning -1.
        /// </summary>
        public int CountRowsInTable(string dbpath, string tableName)
        {
            int rowCount = -1;
            System.Data.DataTable dTable = new System.Data.DataTable();

            // connect to the database tables
            String connection_string;

            String select_rows = "SELECT COUNT (*) FROM " + tableName;
            connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + dbpath + ";";

            System.Diagnostics.Trace.WriteLine("Connecting to table: " + tableName);
            OleDbConnection pConnection = new OleDbConnection(connection_string);
            pConnection.Open();
            OleDbCommand dCommand = new OleDbCommand(select_rows, pConnection);
            rowCount = (int)dCommand.ExecuteScalar();
            pConnection.Close();

            return rowCount;
        }
    }
}
