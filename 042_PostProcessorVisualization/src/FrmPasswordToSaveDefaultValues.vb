Imports StringUtilities

Public Class frmPasswordToSaveDefaultValues

    ''' <summary>
    ''' Compared verbatim and case-sensitively with the typed text when the validate button is
    ''' clicked.
    ''' </summary>
    Const _PASSWORD_FOR_SAVING_DEFAULT_VIEWS As String = "<PASSWORD_PLACEHOLDER>"

    Public Sub New(ByVal PromptMessage As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.lblPasswordPrompt.Text = PromptMessage
    End Sub

    ''' <summary>
    ''' Closes with Cancel so the caller does not save default values.
    ''' </summary>
    Private Sub btnLierForAFace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLierForAFace.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnValidifyPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidifyPassword.Click
        If txtPassword.Text = _PASSWORD_FOR_SAVING_DEFAULT_VIEWS Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            ' On a wrong password, Yes leaves the dialog open for another try and No closes it
            ' with Cancel.
            If MsgBox(GetStringResource("invalidPassword"), MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            End If
        End If
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        ' Enables the validate button only while the box holds text, so an empty entry cannot be
        ' submitted.
        If Not txtPassword Is Nothing AndAlso txtPassword.Text <> "" Then
            btnValidifyPassword.Enabled = True
        Else
            btnValidifyPassword.Enabled = False
        End If
    End Sub
End Class
