''' <summary>
''' A TreeView carrying a viewNodes ArrayList, created empty on construction, so it is non-Nothing
''' unless reassigned.
''' </summary>
Public Class ViewTreeView
    Inherits TreeView

    Dim _viewNodes As ArrayList

    Public Property viewNodes() As ArrayList
        Get
            Return _viewNodes
        End Get
        Set(ByVal Value As ArrayList)
            _viewNodes = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        _viewNodes = New ArrayList
    End Sub
End Class
