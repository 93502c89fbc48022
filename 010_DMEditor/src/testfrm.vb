Partial Public Class testfrm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Try
            ' If the grid constructor throws, the form opens without it.
            Dim a As New ctrDMListGrid(10, CType(1, String), 2, True)
            Me.Controls.Add(a)
        Catch e As Exception

        End Try
    End Sub

End Class
