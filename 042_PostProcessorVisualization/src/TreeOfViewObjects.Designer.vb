Partial Class TreeOfViewObjects

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        ' 
        ' TreeOfViewObjects
        ' 
        Me.ResumeLayout(False)

    End Sub
End Class
