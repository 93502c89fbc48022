' Dialog asking for the destination folder of a project to copy or move.
Public Class frmCopy

    ''' <summary>
    ''' All captions are passed in, so one dialog can serve both copy and move. fromPathnName is
    ''' shown as the source.
    ''' </summary>
    Public Sub New(ByVal fromPathnName As String, ByVal title As String, ByVal labelText As String, ByVal fromLabelText As String, ByVal toLabelText As String)
        System.Threading.Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci
        InitializeComponent()
        Me.Text = title
        lblText.Text = labelText
        lblFrom.Text = fromLabelText
        lblTo.Text = toLabelText
        txtFrom.Text = fromPathnName
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim folderBrowser As New FolderBrowserDialog()
        ' The browser opens at the current destination. Cancelling leaves the text unchanged.
        folderBrowser.SelectedPath = txtTo.Text
        If folderBrowser.ShowDialog(Me) = DialogResult.OK Then txtTo.Text = folderBrowser.SelectedPath
    End Sub

End Class
