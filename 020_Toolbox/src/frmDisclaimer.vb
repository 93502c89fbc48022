' Disclaimer form that enables Continue only while the acceptance box is ticked. Continue stores
' whether the disclaimer shows at startup.
Imports [Global]

Public Class frmDisclaimer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub chkAccept_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAccept.CheckedChanged
        ' Unticking acceptance disables Continue again.
        If chkAccept.Checked = True Then
            btnContinue.Enabled = True
        Else
            btnContinue.Enabled = False
        End If
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        ' The option is written in both branches, so leaving the box unticked turns the startup
        ' display back on.
        If CheckBoxDontShowAgain.Checked Then
            Options.getInstance.ShowDisclaimerAtStartup = False
        Else
            Options.getInstance.ShowDisclaimerAtStartup = True
        End If
    End Sub
End Class
