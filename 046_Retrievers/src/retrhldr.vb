''' <summary>
''' One shared ArrayList, created lazily by inst. ClearAll late-binds clear() on each item, then
''' drops the instance so inst builds a new one.
''' </summary>
Public Class retrhldr

    Inherits ArrayList

    Private Shared _inst As retrhldr
    Public Shared ReadOnly Property inst() As retrhldr
        Get
            If _inst Is Nothing Then _inst = New retrhldr
            Return _inst
        End Get
    End Property

    Public Sub ClearAll()
        Dim item As Object
        For Each item In Me
            item.clear()
        Next
        _inst = Nothing
    End Sub
    Private Sub New()


    End Sub

End Class
