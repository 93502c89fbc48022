' The runs frmDatasource lists, keyed by run number.
Public Class DBCollection
    ''' <summary>
    ''' Maps simulation ID to DBDesc. _order keeps the IDs in first-add order, which the Hashtable
    ''' does not.
    ''' </summary>
    Private _ht As New Hashtable
    Private _order As New ArrayList

    Public Sub Add(ByVal dbd As DBDesc)
        ' Re-adding an ID replaces its description but keeps its original position.
        If Not _ht.ContainsKey(dbd.simID) Then _order.Add(dbd.simID)
        _ht(dbd.simID) = dbd
    End Sub

    Public Sub Clear()
        _ht.Clear()
        _order.Clear()
    End Sub

    Default Public ReadOnly Property Item(ByVal runNumber As Integer) As DBDesc
        Get
            ' An unknown run number returns Nothing.
            Return CType(_ht(runNumber), DBDesc)
        End Get
    End Property

    ' The list texts, each ending in " (run number)".
    Public ReadOnly Property ListItemCollection() As ArrayList
        Get
            Dim items As New ArrayList
            For Each id As Integer In _order
                ' The text comes from DBDesc.ToString, for example "Base (3)".
                items.Add(_ht(id).ToString)
            Next
            Return items
        End Get
    End Property
End Class
