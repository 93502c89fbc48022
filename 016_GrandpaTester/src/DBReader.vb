' Reads a whole database into memory as a DataSet with one DataTable per user table. The
' constructors forward to DBConnector and default to OLE DB. getAllDBTables asks a separate
' SchemaFetcher for the table names, then fills each table through this reader's own OLE DB
' connection.
Imports Microsoft.Data.Odbc
Imports System.Data.OleDb
Public Class DBReader
    Inherits DBConnector


    ' ==============
    ' OVERLOADED CONSTRUCTOR(S)
    ' ===============

    Public Sub New(ByVal dbPath As String, ByVal connectionInfo As String)

        MyBase.New(dbPath, connectionInfo, connectionType.oledb)

    End Sub


    Public Sub New(ByVal dbPath As String, ByVal dbType As DBConnector.DatabaseType)
        MyBase.New(dbPath, dbType, connectionType.oledb)
    End Sub

    Public Sub New(ByVal dbPath As String, ByVal dbType As DBConnector.DatabaseType, ByVal connectionType As DBConnector.connectionType)
        MyBase.New(dbPath, dbType, connectionType)
    End Sub


    Public Sub New(ByVal dbPath As String, ByVal connectionInfo As String, ByVal connectionType As DBConnector.connectionType)
        MyBase.New(dbPath, connectionInfo, connectionType)
    End Sub


    Public Function getAllDBTables() As DataSet


        Dim da As OleDbDataAdapter
        Dim ds As DataSet = New DataSet

        ' The SchemaFetcher opens a second connection from the same path and connection prefix; if
        ' that fails, the base class shows the error and rethrows it out of this method.
        Dim sf As New SchemaFetcher(dbPath, dbConnectionInfo)
        ' GetTableNames returns Nothing after showing a message when it fails, and then
        ' an empty DataSet is returned.
        Dim myTables As String() = sf.GetTableNames
        If myTables Is Nothing Then
            Return ds
        End If


        Dim tbltoGet As DataTable
        tbltoGet = New DataTable
        For tableIndex As Int32 = 0 To myTables.Length - 1
            tbltoGet = New DataTable
            ' Closing brackets in the name are doubled so it stays one bracketed identifier, e.g.
            ' a]b becomes [a]]b].
            da = New OleDbDataAdapter("Select * " & "From [" & myTables.GetValue(tableIndex).ToString.Replace("]", "]]") & "]", Me.getOLEDBConnection)
            da.Fill(tbltoGet)
            tbltoGet.TableName = myTables.GetValue(tableIndex).ToString
            ds.Tables.Add(tbltoGet)
        Next

        Return ds
    End Function

End Class
