/*
 * Helpers for Access databases named by a file path, each opening its own Jet 4.0 connection,
 * doing one job and closing it. GetDBTable and SelectQuery fill a new DataTable, from a whole
 * table or from a query. DoesTableExistInAccessDB searches the schema for a user table,
 * ExecuteNonQuery runs a statement, and CountRowsInTable returns a row count, or -1 when the count
 * fails. CompactAccessDB writes a compacted copy to a temporary file through the JRO COM engine
 * and then puts that copy in place of the original. AccessTableConnection uses CountRowsInTable to
 * check that a table exists and to size its progress messages.
 */
using System;
using System.Data;
using System.Data.OleDb;
using System.Runtime.InteropServices;
using System.IO;
using System.Windows.Forms;
using System.Reflection;

namespace WoodStockImportTool
{
    class DBTool
    {
        public string task = "";
        public int PercentageCompletion;

        public DataTable GetDBTable(string dbpath, string tablename)
        {
            string connection_string;
            DataTable dt = new DataTable();

            connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + dbpath + ";";
            OleDbConnection conn = new OleDbConnection(connection_string);
            conn.Open();

            // The table name is put in brackets so that names with spaces or reserved words still
            // parse.
            OleDbCommand oleDbCmd = new OleDbCommand("SELECT * FROM [" + tablename + "]", conn);

            OleDbDataAdapter oleDbReader = new OleDbDataAdapter(oleDbCmd);

            oleDbReader.Fill(dt);

            conn.Close();

            return dt;
        }


        public DataTable SelectQuery(string dbpath, string SelectQuery)
        {
            string connection_string;
            DataTable dt = new DataTable();

            connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + dbpath + ";";
            OleDbConnection conn = new OleDbConnection(connection_string);
            conn.Open();

            OleDbCommand oleDbCmd = new OleDbCommand(SelectQuery, conn);

            OleDbDataAdapter oleDbReader = new OleDbDataAdapter(oleDbCmd);

            oleDbReader.Fill(dt);

            conn.Close();

            return dt;
        }

        public bool DoesTableExistInAccessDB(string targetTable, string dbPath)
        {
            string connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + dbPath + ";";
            OleDbConnection conn = new OleDbConnection(connection_string);

            try
            {
                conn.Open();
            }
            catch (Exception)
            {
                // A file that cannot be opened is treated as not having the table rather than
                // throwing.
                return false;
            }

            // The restriction values filter catalog, schema, name and type, so only rows of type
            // TABLE come back and system tables and views are left out; column 2 of each row holds
            // the table name.
            DataTable userTables = conn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, new object[] { null, null, null, "TABLE" });

            foreach (DataRow tableRow in userTables.Rows)
            {
                // CompareTo is case-sensitive, so "areas" does not match a table named "Areas".
                if (targetTable.CompareTo(tableRow[2]) == 0)
                {
                    conn.Close();
                    return true;
                }
            }
            conn.Close();
            return false;
        }

        public void ExecuteNonQuery(string dbpath, string NonQuery)
        {
            string connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + dbpath + ";";
            OleDbConnection conn = new OleDbConnection(connection_string);
            conn.Open();

            OleDbCommand oleDbCmd = new OleDbCommand(NonQuery, conn);

            OleDbDataAdapter oleDbReader = new OleDbDataAdapter(oleDbCmd);

            OleDbCommandBuilder myCB = new OleDbCommandBuilder(oleDbReader);

            oleDbCmd.ExecuteNonQuery();

            conn.Close();
        }


        /// <summary>
        /// Count the number of rows in the selected table
        /// </summary>
        /// <param name="dbpath"></param>
        /// <param name="tableName"></param>
        /// <returns></returns>
        public int CountRowsInTable(string dbpath, string tableName)
        {
            // Stays -1 when the query throws, for example when the table is missing; an open
            // failure is outside the try and goes to the caller instead.
            int count = -1;
            DataTable dt = new DataTable();
            string connection_string;
            string CountRowsQuery = "SELECT COUNT (*) FROM " + tableName;

            connection_string = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + dbpath + ";";
            OleDbConnection conn = new OleDbConnection(connection_string);
            conn.Open();

            OleDbCommand oleDbCmd = new OleDbCommand(CountRowsQuery, conn);

            try
            {
                // Jet returns COUNT(*) as a 32-bit integer, which is why the direct cast works.
                count = (int)oleDbCmd.ExecuteScalar();
            }
            catch (Exception e)
            {
                String error = "While counting the rows in " + tableName + " in database " + dbpath + " this error occured: " + e.Message;

            }
            conn.Close();
            return count;
        }


        /// <summary>
        /// Attempts to compact the access database - removes the log files
        /// </summary>
        /// <param name="MSAccessDBPath">the path to access database</param>
        
        public void CompactAccessDB(String MSAccessDBPath)
        {
            // The same path serves both as the data source to compact and as the file that is
            // later replaced.
            CompactAccessDB(@"Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + MSAccessDBPath + ";", MSAccessDBPath);
        }

        private static void CompactAccessDB(string connectionString, string mdwfilename)
        {
            string tempmdwfilename = Path.Combine(Path.GetTempPath(), "tempdb.mdb");
            // Engine Type 5 asks Jet to write the compacted copy in Jet 4.0 format.
            string providerString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + tempmdwfilename + ";Jet OLEDB:Engine Type=5";

            //Create an instance of the Microsoft Jet Replication Object COM object
            object objJRO = Activator.CreateInstance(Type.GetTypeFromProgID("JRO.JetEngine"));

            //Invoke a function CompactDatabase to compact the Access Database
            object[] oParams = { connectionString, providerString };
            // Called through reflection on the COM object. It runs before the delete, so if
            // compaction throws, the original file is left in place.
            objJRO.GetType().InvokeMember("CompactDatabase", BindingFlags.InvokeMethod, null, objJRO, oParams);

            //The above step creates a new compacted copy of database in the location given by path in file tempdb.mdb.
            //Delete the old database
            File.Delete(mdwfilename);

            //Move the compacted database to the actual location
            File.Move(tempmdwfilename, mdwfilename);

            //Release the COM object
            System.Runtime.InteropServices.Marshal.ReleaseComObject(objJRO);
            objJRO = null;
        }

    }
}
