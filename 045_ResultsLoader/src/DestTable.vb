''' <summary>
''' Wraps a DataTable and hands out blank rows with its schema, each wrapped in a DataRecord.
''' </summary>
Public Class DestTable
    Private _tblData As DataTable
    Public Sub New(ByRef dt As DataTable)
        _tblData = dt
    End Sub

    Public Function NewRecord() As Record
        Dim dRow As DataRow
        ' NewRow only builds a detached row; nothing here adds it to the table.
        dRow = _tblData.NewRow()
        Return New DataRecord(dRow)
    End Function
End Class
