' Reads table and column metadata over the OLE DB connection the DBConnector base opens.
' GetTableNames lists user tables from the OLE DB schema. GetSchemaForAllTablesInDB and
' GetAllTables build on that list: the first makes empty tables with column names only, and the
' second fills tables with rows over a separate ODBC connection. Each public method catches its
' own errors, shows a message box and returns Nothing.
Imports System.Data.OleDb
Imports Microsoft.Data.Odbc
Public Class SchemaFetcher
    Inherits DBConnector


    ''' <summary>
    ''' Column of the Tables_Info schema rows holding each table's name, read by GetTableNames and
    ''' GetMySpecifiedTables.
    ''' </summary>
    Private _colNameContainingTableNames As String = "TABLE_NAME" 'Default name of the column whhich contains table names in any db.


    ' ==============
    ' OVERLOADED CONSTRUCTOR(S)
    ' ===============
    Public Sub New(ByVal pathToDB As String, ByVal connectionInfo As String)
        MyBase.New(pathToDB, connectionInfo, connectionType.oledb)

    End Sub


    Public Sub New(ByVal pathToDB As String, ByVal dbType As DBConnector.DatabaseType)
        MyBase.New(pathToDB, dbType, connectionType.oledb)

    End Sub

    ' ==============
    ' DEDICATED METHODS OF SCHEMAFETCHER CLASS
    ' ==============
    Public Function GetTableNames() As String()

        Try

            ' The four restrictions are catalog, schema, table name and table type; only the type
            ' is given, so views and system tables are left out.
            Dim schemaTable As DataTable = _
            getOLEDBConnection.GetOleDbSchemaTable( _
                        System.Data.OleDb.OleDbSchemaGuid.Tables_Info, _
                        New Object() {Nothing, Nothing, Nothing, "TABLE"})


            ' The upper bound is Count - 1, so a database without tables yields a zero-length
            ' array rather than Nothing.
            Dim arrayTables(schemaTable.Rows.Count - 1) As String

            For tblCount As Int32 = 0 To schemaTable.Rows.Count - 1

                arrayTables.SetValue(schemaTable.Rows(tblCount).Item(_colNameContainingTableNames).ToString, tblCount)

            Next


            Return arrayTables

        Catch ex As Exception

            MsgBox("Could not retur the name of tables in the database; This exception is caught by schemaFetcher::GetTableNames()" & vbNewLine & vbNewLine & ex.Message)
            Return Nothing
        End Try
    End Function


    Public Function GetSchemaForAllTablesInDB() As DataSet

        Try

            Dim colName As String
            Const columnSchemaInfoColIndice As Int32 = 3 'Name of the columns is stored under this coloumn in the schema table
            Dim atableSchema As DataColumn
            Dim allRowsForATable As DataRow()

            Dim emptySchema As New DataSet

            ' If GetTableNames fails it returns Nothing, the For Each below then throws, and this
            ' method shows a second message and returns Nothing.
            Dim tableNamesFromNonEmptyDB() As String = GetTableNames()
            ' All columns of all tables are fetched once and split per table in memory below.
            Dim dtColsFromNonEmptyDB As DataTable = _
                getOLEDBConnection.GetOleDbSchemaTable( _
                System.Data.OleDb.OleDbSchemaGuid.Columns, Nothing)
            Dim table As DataTable = New DataTable

            For Each tableName As String In tableNamesFromNonEmptyDB


                ' Single quotes are doubled for the Select filter, so a'b is matched as 'a''b'.
                allRowsForATable = dtColsFromNonEmptyDB.Select("TABLE_NAME = '" & tableName.Replace("'", "''") & "'")


                table.TableName = tableName


                For Each row As Object In allRowsForATable


                    colName = CType(row, DataRow).Item(columnSchemaInfoColIndice).ToString


                    ' The column type defaults to String, so the result carries names only, not
                    ' database types.
                    atableSchema = New DataColumn(colName)

                    table.Columns.Add(atableSchema)

                Next

                emptySchema.Tables.Add(table)

                ' A fresh DataTable is needed because one instance can belong to only one DataSet;
                ' adding it again would throw.
                table = New DataTable


            Next


            Return emptySchema

        Catch ex As Exception

            MsgBox("Could not get the schema fo all tables in the database; This exception is caught by schemaFetcher::GetSchemaForAllTablesInDB " & vbNewLine & vbNewLine & ex.Message)
            Return Nothing
        End Try
    End Function


    Public Function GetMySpecifiedTables(ByVal ListOfTablesToGet As ArrayList) As String()
        Try

            Dim schemaTable As DataTable = _
            getOLEDBConnection.GetOleDbSchemaTable( _
                        System.Data.OleDb.OleDbSchemaGuid.Tables_Info, _
                        New Object() {Nothing, Nothing, Nothing, "TABLE"})


            ' One slot per database table; slots of tables not asked for stay Nothing, e.g. tables
            ' A, B, C with request C, A give A, Nothing, C.
            Dim arrayTables(schemaTable.Rows.Count - 1) As String

            For tblCount As Int32 = 0 To schemaTable.Rows.Count - 1
                For nameIndex As Int32 = 0 To ListOfTablesToGet.Count - 1

                    If schemaTable.Rows(tblCount).Item(_colNameContainingTableNames).ToString = ListOfTablesToGet.Item(nameIndex).ToString Then
                        arrayTables.SetValue(schemaTable.Rows(tblCount).Item(_colNameContainingTableNames).ToString, tblCount)
                        ' Matched names are removed from the caller's list, so it ends holding
                        ' only names not found; Exit For is needed because removal shifts the
                        ' remaining indexes.
                        ListOfTablesToGet.RemoveAt(nameIndex)
                        Exit For
                    End If
                Next
            Next


            Return arrayTables

        Catch ex As Exception
            MsgBox("Could not return the list of specified tables from the Database; This error is generated by SchemaFetcher::GetMySpecifiedTables(listOfTablesToGet)" & vbNewLine & vbNewLine & ex.Message)
            Return Nothing
        End Try
    End Function


    Public Function GetAllTables(ByVal connectionString As String) As DataSet
        Dim connection As OdbcConnection = Nothing
        Try
            Dim table As DataTable
            Dim tableNames() As String
            Dim dAdapter As OdbcDataAdapter
            Dim query As String
            Dim allTables As DataSet


            ' Names come from this instance's OLE DB connection while rows come through the given
            ' ODBC string, so both must reach the same database.
            tableNames = GetTableNames()
            table = New DataTable
            allTables = New DataSet
            dAdapter = New OdbcDataAdapter
            connection = New OdbcConnection(connectionString)
            connection.Open()

            For Each tableName As String In tableNames
                table = New DataTable
                query = "Select * From [" & tableName.Replace("]", "]]") & "]"
                dAdapter = New OdbcDataAdapter(query, connection)
                dAdapter.Fill(table)

                table.TableName = tableName
                allTables.Tables.Add(table)
            Next


            ' Filled tables keep their rows after closing; on failure the catch disposes the
            ' connection instead.
            connection.Close()

            Return allTables

        Catch ex As Exception

            If connection IsNot Nothing Then connection.Dispose()

            MsgBox("There is a problem in getting tables from Database... This error is generated by SchemaFetcher::GetAllTables(connectionString) " & vbNewLine & vbNewLine & ex.Message)

            Return Nothing
        End Try
    End Function


End Class
