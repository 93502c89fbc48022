' Maps each control's Text to the DockControl hosting it, in one shared instance that GetInstance
' creates on first use; Refresh discards it so the next GetInstance starts with an empty table.
Imports TD.SandDock


Public Class MainDocksCollection
    Private _hst As New Hashtable()
    Private Shared _instance As MainDocksCollection

    Private Sub New()
        _hst = New Hashtable()
    End Sub

    Public Shared Function GetInstance() As MainDocksCollection
        If _instance Is Nothing Then _instance = New MainDocksCollection
        Return _instance
    End Function
    Public Sub Refresh()
        ' Callers still holding the old instance keep its entries.
        _instance = Nothing
    End Sub

    Public Sub Add(ByVal ctrl As Control, ByVal dcc As DockControl)
        ' Entries are keyed by Text, so a control whose Text is already present is skipped, not
        ' replaced.
        If Not Contains(ctrl) Then _hst.Add(ctrl.Text, dcc)
    End Sub


    Public Sub Modify(ByVal ctrl As Control, ByVal dcc As DockControl)
    End Sub
    Public Sub Remove(ByVal ctrl As Control)
        If Contains(ctrl) Then _hst.Remove(ctrl.Text)
    End Sub

    Default Public ReadOnly Property Item(ByVal ctrl As Control) As DockControl
        Get
            If Contains(ctrl) Then
                Return CType(_hst(ctrl.Text), DockControl)
            Else : Return Nothing
            End If
        End Get
    End Property

    Public Function Contains(ByVal ctrl As Control) As Boolean
        If _hst Is Nothing OrElse Not _hst.Contains(ctrl.Text) Then Return False
        Return True
    End Function



End Class
