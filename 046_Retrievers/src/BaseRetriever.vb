' Base of the retrievers: one project input database (_db) and one DataSet, filled by getTable and written back by commitTbl.
Imports System.Data.OleDb

Public Class BaseRetriever
    Implements IDBRetriever, IDisposable

    Protected _db As String
    Protected _cn As OleDbConnection
    Protected _cm As OleDbCommand
    Protected _da As OleDbDataAdapter
    Protected _dr As OleDbDataReader
    Protected _cb As OleDbCommandBuilder
    Protected _cs As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="
    Protected _ds As New DataSet

    Public Sub New(ByVal path As String)
        _db = IO.Path.Combine([Global].Options.getInstance("", True).InputDbPath, [Global].Options.getInstance("", True).InputDbFileName)
        If IO.File.Exists(path) Then _db = path
        _cn = New OleDbConnection(_cs & _db)
    End Sub

    Public Property ds() As DataSet Implements IDBRetriever.ds
        Get
            Return _ds
        End Get
        Set(ByVal value As DataSet)
            _ds = value
        End Set
    End Property

    Protected ReadOnly Property _dsTables() As DataSet
        Get
            Return _ds
        End Get
    End Property

    Public Sub getTable(ByVal TableName As String) Implements IDBRetriever.getTable
        getTable(TableName, "SELECT * FROM " & TableName)
    End Sub

    ''' <summary>
    ''' Fills the named table with the query's rows, replacing what it held. A query that fails is
    ''' logged and leaves the table as it was (Nothing when it was never filled).
    ''' </summary>
    Public Sub getTable(ByVal TargetTableName As String, ByVal SelQuery As String, Optional ByVal TableID As Integer = -999) Implements IDBRetriever.getTable
        If TableID <> -999 Then Return
        Try
            _cn = New OleDbConnection(_cs & _db)
            _cm = New OleDbCommand(SelQuery, _cn)
            _da = New OleDbDataAdapter(_cm)
            ClearTable(_ds.Tables(TargetTableName))
            _da.Fill(_ds, TargetTableName)
        Catch ex As Exception
            Logger.Log.WriteLine(TargetTableName & ": " & ex.Message & vbCrLf & SelQuery, Logger.EnumModule.LogIcons.Error)
        End Try
    End Sub

    Public Sub ClearTable(ByVal myTable As DataTable)
        If myTable IsNot Nothing Then myTable.Clear()
    End Sub

    ''' <summary>
    ''' Writes the named table's pending rows back to the database, with commands built from the
    ''' select query (which must return the table's key).
    ''' </summary>
    Public Sub commitTbl(ByVal _qrySel As String, ByVal tblSel As String) Implements IDBRetriever.commitTbl
        _cn = New OleDbConnection(_cs & _db)
        _cm = New OleDbCommand(_qrySel, _cn)
        _da = New OleDbDataAdapter(_cm)
        _cb = New OleDbCommandBuilder(_da)
        _da.Update(_ds, tblSel)
    End Sub

    ''' <summary>
    ''' The first column of the first row of the query, or Nothing when it returns no row.
    ''' </summary>
    Public Function getSingleValue(ByVal query As String) As Object
        _cn = New OleDbConnection(_cs & _db)
        _cm = New OleDbCommand(query, _cn)
        _cn.Open()
        Try
            Return _cm.ExecuteScalar()
        Finally
            _cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' True when the table exists in the database and holds at least one row.
    ''' </summary>
    Public Function DataExists(ByVal tableName As String) As Boolean
        Try
            Return CInt(getSingleValue("SELECT Count(*) FROM " & tableName)) > 0
        Catch
            Return False
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If _cn IsNot Nothing Then _cn.Close()
        _ds.Dispose()
    End Sub

End Class
