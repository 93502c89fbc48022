''' <summary>The record contract of DataRecord: a row read or written by column position or name, and committed to its table.</summary>
Public Interface Record
    Default Property Item(ByVal intIndex As Integer) As Object
    Default Property Item(ByVal strIndex As String) As Object
    Sub Commit()
End Interface
