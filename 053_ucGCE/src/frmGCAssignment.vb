' Dialog of the growth composer's Assign GC: the growth-curve associations (ucGcAss) of one SPU-group growth assumption.
Public Class frmGCAssignment
    Inherits System.Windows.Forms.Form

    Private gcAssControl As ucGcAss

    Public Sub New(ByVal spuGaId As Short)
        Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        ucGcAss.commited = False
        gcAssControl = New ucGcAss(spuGaId)
        Me.ClientSize = gcAssControl.Size
        gcAssControl.Dock = DockStyle.Fill
        Me.Controls.Add(gcAssControl)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = gcAssControl.Text
    End Sub

End Class
