Option Explicit On 

''' <summary>
''' Keeps the whole row while the combobox displays only its Name column.
''' </summary>
Public Class InventoryGroupContainer
    Public InventoryGroupRow As DataRow
    ' the combobox just needs a string holding the dropdown data
    Public Overrides Function ToString() As String
        ' A DBNull Name makes CStr throw InvalidCastException.
        Return CStr(InventoryGroupRow.Item("Name"))
    End Function

    Public Sub New(ByVal InventoryGroupRow As DataRow)
        Me.InventoryGroupRow = InventoryGroupRow
    End Sub

End Class
