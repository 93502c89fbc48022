' Wraps a DataRow so callers read and write its fields by column position or name through Record,
' and add the row to its table only when Commit is called. Field writes made before Commit fill in
' the row without adding it to the table.
Imports System.Data
Imports Welvevik.VB.Comments

<VBXmlComment("DataRecord encapsulates a DataRow returned by a DestTable.")> _
Public Class DataRecord
    Implements Record

    Private _row As DataRow ' The encapsulated DataRow.

    <VBXC_Param("dr", "The DataRow containing the data for this DataRecord object.")> _
    <VBXmlComment("Makes a DataRecord out of a DataRow.", _
                  "Called only by the DestTable object.  Do not call this constructor directly from your code.")> _
    Public Sub New(ByRef dr As DataRow)
        MyBase.New()
        ' Keeps a reference to the caller's row, so writes through Item change that same DataRow
        ' object.
        _row = dr

    End Sub

    Default Public Property Item(ByVal intIndex As Integer) As Object Implements Record.Item
        Get
            Return _row.Item(intIndex)
        End Get
        Set(ByVal Value As Object)
            _row.Item(intIndex) = Value
        End Set
    End Property

    Default Public Property Item(ByVal strIndex As String) As Object Implements Record.Item
        Get
            Return _row.Item(strIndex)
        End Get
        Set(ByVal Value As Object)
            _row.Item(strIndex) = Value
        End Set
    End Property

    <VBXmlComment("Adds the encapsulated DataRow to its source DestTable.  This interface offers no way to remove such a DataRecord from its DestTable ojbect once committed.")> _
    Public Sub Commit() Implements Record.Commit
        ' The row is added to the table it came from. DataRowCollection.Add throws for a row
        ' already in a table, so Commit succeeds only once per record.
        _row.Table.Rows.Add(_row)
    End Sub
End Class
