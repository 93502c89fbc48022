' Runs a Windows Forms window whose constructor adds FrmDomTurnoverComposer.getInstance as a
' control.
Partial Public Class TestForm
    Inherits System.Windows.Forms.Form

    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New TestForm())
    End Sub

    Public Sub New()
        InitializeComponent()
        Me.Controls.Add(FrmDomTurnoverComposer.getInstance)

    End Sub

End Class
