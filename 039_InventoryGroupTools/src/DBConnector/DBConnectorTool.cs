/*
 * Writes inventory groups and group-to-inventory links into an Access database over one shared OLE
 * DB connection. OpenConnection must run first, because both inserts build their commands on the
 * connection it stores. If an insert does not affect exactly one row, it closes that connection
 * and throws, so later inserts need OpenConnection again.
 */
using System;
using System.Text;
using System.Data.OleDb;

namespace InventoryGroupTools.DBConnector
{
    public class DBConnectorTool
    {
        public static string ACCESS_CONNECTION_STRING = @"Provider=Microsoft.Jet.OLEDB.4.0; Data Source=";

        /// <summary>
        /// Open connection to database
        /// </summary>
        public void OpenConnection(String _nameAndPath)
        {
            //Creating connection for MS Access database
            strBuilder.Clear();
            // For a path such as C:\data\inv.mdb, the string is the Jet prefix, then that path,
            // then a semicolon.
            string myConnectionString = strBuilder.AppendFormat("{0}{1};", ACCESS_CONNECTION_STRING, _nameAndPath).ToString();
            _connect = new OleDbConnection(myConnectionString);
            _connect.Open();
        }

        private StringBuilder strBuilder = new StringBuilder();

        public void InsertToTblInventoryGroup(int GroupID, string Name)
        {

            // Names longer than 50 characters are cut to their first 50 before the insert.
            if (Name.Length > 50)
            {
                Name = Name.Substring(0, 50);
            }
            string SQLStatement = "INSERT INTO tblInventoryGroup (InventoryGroupID, Name) VALUES (?, ?)";
            
            _command = new OleDbCommand(SQLStatement, _connect);
            // OLE DB binds each question mark by position, not by name, so these AddWithValue
            // calls must follow the column order.
            _command.Parameters.AddWithValue("@GroupID", GroupID);
            _command.Parameters.AddWithValue("@Name", Name);
            int rows = _command.ExecuteNonQuery();
            if (rows != 1)
            {
                _connect.Close();
                throw new Exception();
            }
        }

        public void InsertToTblInventoryGroupLookup(int GroupID, int InventoryID)
        {
            string SQLStatement = "INSERT INTO tblInventoryGroupLookup (InventoryGroupID, InventoryID) VALUES (?, ?)";
            _command = new OleDbCommand(SQLStatement, _connect);
            _command.Parameters.AddWithValue("@GroupID", GroupID);
            _command.Parameters.AddWithValue("@InventoryID", InventoryID);
            int rows = _command.ExecuteNonQuery();
            if (rows != 1)
            {
                _connect.Close();
                throw new Exception();
            }
        }
        private OleDbConnection _connect;
        private OleDbDataAdapter _adapter;
        private OleDbCommand _command;
    }
}
