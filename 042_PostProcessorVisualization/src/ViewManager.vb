''' <summary>
''' Keeps one shared ViewManager, created on the first GetInstance call; creating it also calls
''' ViewsCollection.GetInstance.
''' </summary>
Public Class ViewManager
    Dim _mdiParent As System.Windows.Forms.Form
    Private Shared _instance As ViewManager
    Private somthingToSeparateAboveAndBelow As String
    Private Sub New()
        ViewsCollection.GetInstance()

    End Sub

    Public Shared Function GetInstance() As ViewManager
        If _instance Is Nothing Then
            _instance = New ViewManager
        End If
        Return _instance
    End Function

End Class
