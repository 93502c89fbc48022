/*
 * Runs SQL against a single database file through OLE DB, creating a new connection for each call
 * and closing it when the call ends. GetDataTable picks the Excel connection string when the path
 * ends in .xls and the Access string otherwise. ExecuteSQLNonQuery and ReturnSQLScalar always use
 * the Access string. The connection, adapter and command fields are replaced by the Initialize
 * helpers on each call and set to null afterward, so calls on one instance share these fields and
 * must not overlap.
 */
using System;
using System.Data;
using System.Data.Common;
using System.Data.OleDb;
 

namespace VolumeToBioLib
{
    public class DBObject
    {
        /// <summary>
        /// Each connection string is built as prefix + file path, then ends with ';'. The Excel
        /// form also inserts the extended-properties suffix before that.
        /// </summary>
        public static string ACCESS_CONNECTION_STRING = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=";
        public static string EXCEL_CONNECTION_STRING1 = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=";
        public static string EXCEL_CONNECTION_STRING2 = ";Extended Properties=Excel 8.0;";

        private OleDbConnection _connect;
        private OleDbDataAdapter _adapter;
        private OleDbCommand _command;
        private string _nameAndPath;

        public DBObject(string fileNameAndPath)
        {
            _nameAndPath = fileNameAndPath;

        }

        /// <summary>
        /// Opens, fills and closes within the call. The finally block nulls the connection and
        /// adapter fields whether Fill succeeds or throws.
        /// </summary>
        public DataTable GetDataTableFromExcel(string sql)
        {
            var strCn = new System.Text.StringBuilder();
            var cnxString = strCn.AppendFormat("{0}{1}{2};", EXCEL_CONNECTION_STRING1, _nameAndPath, EXCEL_CONNECTION_STRING2).ToString();
            InitializeConnectorAndAdapter(cnxString, sql);
            DataTable dt = new DataTable();
            _connect.Open();
            try
            {
                _adapter.Fill(dt);
            }
            catch (Exception ex)
            {
                throw ex;
            }
                finally
            {
                _connect.Close();
                _connect = null;
                _adapter = null;
            }
          
            return dt;
        }
        public DataTable GetDataTable(string sql)
        {
            // The extension check ignores case, so .XLS also takes the Excel path. A .xlsx path
            // does not end in .xls and goes to the Access path.
            if (_nameAndPath.ToLower().EndsWith(".xls"))
            {
                return GetDataTableFromExcel(sql);
            }
            else
            {
                var strCn = new System.Text.StringBuilder();
                var cnxString = strCn.AppendFormat("{0}{1};", ACCESS_CONNECTION_STRING, _nameAndPath).ToString();
                InitializeConnectorAndAdapter(cnxString, sql);
            }

            DataTable dt = new DataTable();
            _connect.Open();
            try
            {
                _adapter.Fill(dt);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                _connect.Close();
                _connect = null;
                _adapter = null;
            }
            return dt;
        }

        /// <summary>
        /// The connection is opened inside try, so a failed Open still reaches the finally block
        /// that closes it and clears the fields.
        /// </summary>
        public void ExecuteSQLNonQuery(string sql)
        {
            var strCn = new System.Text.StringBuilder();
            var cnxString = strCn.AppendFormat("{0}{1};", ACCESS_CONNECTION_STRING, _nameAndPath).ToString();
            InitializeConnectorAndCommand(cnxString, sql);
            try
            {
                _command.Connection.Open();
                _command.ExecuteNonQuery();
            }
            catch
            {
                throw;
            }
            finally
            {
                _command.Connection.Close();
                _command = null;
                _connect = null;
            }
        }

        /// <summary>
        /// Returns the first column of the first row as text. No row gives "-1", and a database
        /// null gives "0".
        /// </summary>
        public string ReturnSQLScalar(string sql)
        {
            object obj = "";
            try
            {
                var strCn = new System.Text.StringBuilder();
                var cnxString = strCn.AppendFormat("{0}{1};", ACCESS_CONNECTION_STRING, _nameAndPath).ToString();
                InitializeConnectorAndCommand(cnxString, sql);
                _command.Connection.Open();
                obj = _command.ExecuteScalar();
                if (obj == null)
                {
                    obj = -1;
                }
                if (obj == System.DBNull.Value)
                {
                    obj = 0;
                }
            }
            catch (Exception)
            {
                throw;
            }
            finally
            {
                _command.Connection.Close();
                _command = null;
                _connect = null;
            }
            return obj.ToString();
        }

        /// <summary>
        /// A fresh connection is made first so that the new adapter is bound to it rather than to
        /// an earlier one.
        /// </summary>
        private void InitializeConnectorAndAdapter(string cnxString, string sql)
        {
            InitializeConnector(cnxString);

            if (_adapter == null)
            {
                _adapter = new OleDbDataAdapter(sql, _connect);
            }
            else
            {
                _adapter = null;
                _adapter = new OleDbDataAdapter(sql, _connect);
            }
        }

        /// <summary>
        /// The command is bound to the connection just created, which callers reach through
        /// _command.Connection.
        /// </summary>
        private void InitializeConnectorAndCommand(string cnxString, string sql)
        {
            InitializeConnector(cnxString);

            if (_command == null)
            {
                _command = new OleDbCommand(sql, _connect);
            }
            else
            {
                _command = null;
                _command = new OleDbCommand(sql, _connect);
            }
        }

        /// <summary>
        /// Each call makes a new OleDbConnection for cnxString; callers close the connection they
        /// opened in their own finally blocks.
        /// </summary>
        private void InitializeConnector(string cnxString)
        {
            if (_connect == null)
            {
                _connect = new OleDbConnection(cnxString);
            }
            else
            {
                _connect = null;
                _connect = new OleDbConnection(cnxString);
            }
        }

        
    }
}
