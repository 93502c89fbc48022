Imports System.Threading
Imports System.IO.Path
Imports [Global]

Public Class frmRename

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        ' The UI culture is set before InitializeComponent so that ApplyResources loads the
        ' localized texts and layout for this dialog.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Sub New(ByVal oldPathnName As String)
        Me.New()
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        ' Only the bare file name is shown, but the full original path is kept because its
        ' directory is needed for the existence check.
        Me.txtOrigName.Text = GetFileNameWithoutExtension(oldPathnName)
        _origPathnName = oldPathnName
    End Sub

#End Region

    Private _origPathnName As String

    Private Sub txtNewName_TextChanged(ByVal sender As Object, _
                                       ByVal e As System.EventArgs) _
                                       Handles txtNewName.TextChanged
        ' Rename is allowed only for a non-blank name that does not already exist beside the
        ' original. The trimmed text is checked with its extension replaced by the original's, as
        ' Rename does, so "plots" and "plots.mdb" are both looked up as "plots.mdb".
        Me.btnRename.Enabled = txtNewName.Text IsNot Nothing AndAlso _
         Not txtNewName.Text.Trim = "" AndAlso _
           Not System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(_origPathnName), _
                                       System.IO.Path.ChangeExtension(txtNewName.Text.Trim, System.IO.Path.GetExtension(_origPathnName))))
    End Sub

    Private Sub btnRename_Click(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles btnRename.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
