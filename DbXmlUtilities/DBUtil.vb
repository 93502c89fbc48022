' Fills, commits and deletes rows of DataSet tables over OleDb, and lists a database's tables.
Imports System.Data.OleDb

Public Class DBUtil

    ''' <summary>An open connection to the Access file; Nothing when it cannot be opened.</summary>
    Public Shared Function connectDb(ByVal dbPath As String) As OleDbConnection
        Try
            Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbPath)
            cn.Open()
            Return cn
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Sub qryToFillDs(ByVal ds As DataSet, ByVal cn As OleDbConnection, ByVal tblName As String, ByVal qry As String)
        Dim da As New OleDbDataAdapter(qry, cn)
        da.MissingSchemaAction = MissingSchemaAction.AddWithKey
        If ds.Tables.Contains(tblName) Then ds.Tables(tblName).Clear()
        da.Fill(ds, tblName)
    End Sub

    ''' <summary>Writes the table's changes to the database table of the same name; False on failure.</summary>
    Public Shared Function commitTable(ByVal ds As DataSet, ByVal cn As OleDbConnection, ByVal tblName As String) As Boolean
        Try
            Dim da As New OleDbDataAdapter("SELECT * FROM " & tblName, cn)
            Dim cb As New OleDbCommandBuilder(da)
            da.Update(ds, tblName)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>The row whose key (first column) is keyId; Nothing when there is none.</summary>
    Public Shared Function getOneRecordRowByKeyId(ByVal ds As DataSet, ByVal tblName As String, ByVal keyId As Integer) As DataRow
        Dim tbl As DataTable = ds.Tables(tblName)
        Dim rows() As DataRow = tbl.Select(tbl.Columns(0).ColumnName & " = " & keyId)
        If rows.Length = 0 Then Return Nothing
        Return rows(0)
    End Function

    Public Shared Function getRecordFieldByKeyId(ByVal ds As DataSet, ByVal tblName As String, ByVal keyId As Integer, ByVal fieldName As String) As Object
        Dim row As DataRow = getOneRecordRowByKeyId(ds, tblName, keyId)
        If row Is Nothing Then Return Nothing
        Return row(fieldName)
    End Function

    ''' <summary>Deletes the row of that key from the table and the database; False on failure.</summary>
    Public Shared Function delRecord(ByVal ds As DataSet, ByVal cn As OleDbConnection, ByVal tblName As String, ByVal keyId As Integer) As Boolean
        Dim row As DataRow = getOneRecordRowByKeyId(ds, tblName, keyId)
        If row Is Nothing Then Return False
        row.Delete()
        If commitTable(ds, cn, tblName) Then Return True
        row.RejectChanges()
        Return False
    End Function

    ''' <summary>The names of the user tables of the database.</summary>
    Public Shared Function GetTables(ByVal cn As OleDbConnection) As ArrayList
        Dim tables As New ArrayList
        Dim wasClosed As Boolean = cn.State <> ConnectionState.Open
        If wasClosed Then cn.Open()
        Try
            Dim schema As DataTable = cn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            For Each row As DataRow In schema.Rows
                tables.Add(row("TABLE_NAME").ToString)
            Next
        Finally
            If wasClosed Then cn.Close()
        End Try
        Return tables
    End Function

End Class
