Imports System
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.Data.Odbc

''' <summary>
''' Reads table names, column lists and table contents through the OLE DB connection from
''' DBConnector. Each public method writes any exception to the console and returns Nothing.
''' </summary>
Public Class SchemaFetcher
    Inherits DBConnector

#Region " Specialized member variables "
    Private _colNameContainingTableNames As String = "TABLE_NAME"
#End Region


    'Type of constructor depends on it being OLEDB
    Public Sub New(ByVal pathToDB As String, ByVal connectionInfo As String)
        MyBase.New(pathToDB, connectionInfo, DBConnector.connectionType.oledb)
    End Sub

    Public Sub New(ByVal pathToDB As String, ByVal dbType As DBConnector.DatabaseType)
        MyBase.New(pathToDB, dbType, DBConnector.connectionType.oledb)
    End Sub

    ''' <summary>
    ''' Only rows of type TABLE are requested, so views and system tables are left out. Names keep
    ''' the provider's order.
    ''' </summary>
    Public Function GetTableNames() As String()
        'LIMITATION: only OLEDB is supported
        Try
            'Note: The GetOleDbSchemaTable() returns a DataTable object which is used
            ' to collect the names of tables in the database. This DataTable can also
            ' be used for collecting the column names in the each tables in the database
            ' e.g., Select * From theDataTable where TableName='Employee'
            Dim tblTableNames As DataTable = getOLEDBConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables_Info, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            Dim ctr As Integer
            ' When there are no tables, the upper bound is -1, which gives a zero-length array.
            Dim strTableNames(tblTableNames.Rows.Count - 1) As String


            For ctr = 0 To tblTableNames.Rows.Count - 1
                strTableNames.SetValue(tblTableNames.Rows(ctr).Item(Me._colNameContainingTableNames).ToString, ctr)
            Next

            Return strTableNames
        Catch ex As Exception
            Console.WriteLine("Could not retur the name of tables in the database; This exception is caught by schemaFetcher::GetTableNames()" + ControlChars.NewLine + ControlChars.NewLine + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds one DataTable per table, holding untyped columns named after the source columns. No
    ''' rows, types or keys are copied. Column data comes from a single Columns schema fetch for the
    ''' whole database.
    ''' </summary>
    Public Function GetSchemaForAllTablesInDB() As DataSet
        'NOTE: This function is more expensive than the above, in terms of
        ' connecting and disconnecting to the database.
        ' Only use this function if you need to only cache full database
        ' schema at once in the cache at ones. But if you do not need it
        ' that you just want to get schema one table at a time then 
        ' it is too expansive to use this function in accordance of the abouve function twhen
        Try
            Dim dsSchema As New Dataset
            Dim strTableNames() As String = GetTableNames()
            Dim columnDefArray As DataRow()
            Dim tblColumnDefinitions As DataTable = getOLEDBConnection.GetOleDbSchemaTable(Data.OleDb.OleDbSchemaGuid.Columns, Nothing)
            Dim tblTempColumnDefinitions As New Datatable
            Dim strTableName As String
            For Each strTableName In strTableNames
                'Datarow object for enumeration
                Dim dr As Object
                columnDefArray = tblColumnDefinitions.Select("TABLE_NAME = '" + strTableName + "'")
                tblTempColumnDefinitions.TableName = strTableName
                'Get Schema Individual Tables
                For Each dr In columnDefArray
                    Dim objectName As String
                    ' Index 3 of the OLE DB Columns schema rowset is COLUMN_NAME.
                    objectName = CType(dr, DataRow).Item(3).ToString
                    Dim col As New DataColumn(objectName)
                    tblTempColumnDefinitions.Columns.Add(col)

                Next

                dsSchema.Tables.Add(tblTempColumnDefinitions)
                ' A new DataTable is needed for each table because a DataTable can belong to only
                ' one DataSet.
                tblTempColumnDefinitions = New DataTable()

            Next
            Return dsSchema
        Catch ex As Exception
            Console.WriteLine("Could not get the schema fo all tables in the database; This exception is caught by schemaFetcher::GetSchemaForAllTablesInDB " + ControlChars.NewLine + ControlChars.NewLine + ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Returns an array the length of the database's table list, holding a name at the index of
    ''' each requested table found and Nothing elsewhere. The comparison is exact and
    ''' case-sensitive. Matched names are removed from the caller's ListOfTablesToGet, which ends up
    ''' holding only the names not found.
    ''' </summary>
    Public Function GetMySpecifiedTables(ByVal ListOfTablesToGet As ArrayList) As String()
        Try
            Dim tblTableNames As DataTable = getOLEDBConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables_Info, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            Dim strTableNames(tblTableNames.Rows.Count - 1) As String
            Dim ctr1, ctr2 As Integer

            For ctr1 = 0 To tblTableNames.Rows.Count - 1

                For ctr2 = 0 To ListOfTablesToGet.Count - 1

                    If tblTableNames.Rows(ctr1).Item(Me._colNameContainingTableNames).ToString = ListOfTablesToGet.Item(ctr2).ToString Then
                        strTableNames.SetValue(tblTableNames.Rows(ctr1).Item(Me._colNameContainingTableNames).ToString, ctr1)
                        ' Exiting right after RemoveAt keeps the inner index from running past the
                        ' shortened list.
                        ListOfTablesToGet.RemoveAt(ctr2)
                        Exit For
                    End If
                Next

            Next

            Return strTableNames
        Catch ex As Exception
            Console.WriteLine("Could not return the list of specified tables from the Database; This error is generated by SchemaFetcher::GetMySpecifiedTables(listOfTablesToGet)" + ControlChars.NewLine + ControlChars.NewLine + ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Table names come from the OLE DB connection, but rows are read through a separate ODBC
    ''' connection from connectionString, so both must reach the same database. Each table is read
    ''' in full, without keys.
    ''' </summary>
    Public Function GetAllTables(ByVal connectionString As String) As DataSet
        ' NOTE: Its very expensive to make a call to database every time
        ' so, only use this function if you only need this function to cache
        ' full database content, data and schema, every time in the cache 
        ' at once.
        Try
            Dim strTableNames() As String = GetTableNames()
            Dim table As New DataTable
            Dim strTableName, strSQL As String
            Dim MyDataSet As New DataSet
            Dim DA As New OdbcDataAdapter
            Using MyConnection As New OdbcConnection(connectionString)
            MyConnection.Open()
            For Each strTableName In strTableNames
                table = New DataTable()
                ' Brackets let names containing spaces or reserved words be used as they are.
                strSQL = "Select * From [" + strTableName + "]"
                DA = New OdbcDataAdapter(strSQL, MyConnection)
                'Note: This does not populate any key columns. 
                DA.Fill(table)
                ' The DataSet table is named after the source table.
                table.TableName = strTableName
                MyDataSet.Tables.Add(table)

            Next
            MyConnection.Close()
            Return MyDataSet
            End Using
        Catch ex As Exception
            Console.WriteLine("There is a problem in getting tables from Database... This error is generated by SchemaFetcher::GetAllTables(connectionString) " + ControlChars.NewLine + ControlChars.NewLine + ex.Message)
        End Try
    End Function


End Class
