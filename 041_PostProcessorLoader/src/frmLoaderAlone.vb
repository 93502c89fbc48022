''' <summary>
''' Runs as a stand-alone window that gathers an output folder, a results database, a template
''' database, an input database, an archive database and a simulation number, then hands them to a
''' Loader. Main starts the message loop on this form, and the constructor fills every box with a
''' default. Each browse handler overwrites its box only when the dialog returns OK with a non-blank
''' choice. CallLoader splits the database paths into folder and file name on the shared Options
''' instance, runs Load, reports the outcome and releases the loader.
''' </summary>
Public Class frmLoaderAlone

    Public Shared Sub Main()
        ' Application.Run shows this form and pumps its messages, returning only when the form
        ' closes.
        Application.Run(New frmLoaderAlone)
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' These assignments come after InitializeComponent, which creates the text boxes. The
        ' defaults let Load be pressed without browsing, and the simulation number 1 is later
        ' parsed by CInt.
        txtOutPutFilesPath.Text = "C:\Program Files\Op Scale - Jan 07\Temp\CBMRun\output"
        txtDBPathAndName.Text = "C:\Program Files\Op Scale - Jan 07\Projects\NewDefault_ws\NewDefault_ws Default Simulation 1 Results\NewDefault_ws Default Simulation 1 Results.mdb"
        txtRRDBTemplate.Text = "C:\Program Files\Op Scale - Jan 07\Admin\DBs\RRDB_TemplateV4.mdb"
        txtInputDBPathAndName.Text = "C:\Program Files\Op Scale - Jan 07\Projects\NewDefault_ws\NewDefault_ws.mdb"
        txtAiDBPathandName.Text = "C:\Program Files\Op Scale - Jan 07\Admin\DBs\ArchiveIndex_Beta_Install.mdb"
        txtSimID.Text = "1"
    End Sub

    Private Sub btnOutPutFilesPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutPutFilesPath.Click
        Dim fldrBrowserDialog As FolderBrowserDialog = New FolderBrowserDialog
        Dim eResult As DialogResult = fldrBrowserDialog.ShowDialog

        ' Cancel leaves the box unchanged, and the chosen path is trimmed before it is stored.
        If eResult = DialogResult.OK Then
            If Not fldrBrowserDialog.SelectedPath Is Nothing Then
                If fldrBrowserDialog.SelectedPath.Trim <> "" Then
                    txtOutPutFilesPath.Text = fldrBrowserDialog.SelectedPath.Trim
                End If
            End If
        End If

    End Sub

    Private Sub btnDBPathAndName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDBPathAndName.Click
        Dim fldrBrowserDialog As OpenFileDialog = New OpenFileDialog
        ' The results DB may be a new one, which the loader creates from the template.
        fldrBrowserDialog.CheckFileExists = False
        Dim eResult As DialogResult = fldrBrowserDialog.ShowDialog

        If eResult = DialogResult.OK Then
            If Not fldrBrowserDialog.FileName Is Nothing Then
                If fldrBrowserDialog.FileName.Trim <> "" Then
                    ' This box takes a file chosen here. CallLoader still splits its text into a
                    ' directory and a last segment.
                    txtDBPathAndName.Text = fldrBrowserDialog.FileName.Trim
                End If
            End If
        End If
    End Sub

    Private Sub btnRRDBTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRRDBTemplate.Click
        Dim fldrBrowserDialog As OpenFileDialog = New OpenFileDialog
        ' CheckFileExists keeps its default of True here, so unlike the results database, only an
        ' existing template file can be chosen.
        Dim eResult As DialogResult = fldrBrowserDialog.ShowDialog

        If eResult = DialogResult.OK Then
            If Not fldrBrowserDialog.FileName Is Nothing Then
                If fldrBrowserDialog.FileName.Trim <> "" Then
                    txtRRDBTemplate.Text = fldrBrowserDialog.FileName.Trim
                End If
            End If
        End If
    End Sub


    Private Sub btnInputDBPathAndName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputDBPathAndName.Click
        Dim fldrBrowserDialog As OpenFileDialog = New OpenFileDialog
        Dim eResult As DialogResult = fldrBrowserDialog.ShowDialog

        If eResult = DialogResult.OK Then
            If Not fldrBrowserDialog.FileName Is Nothing Then
                If fldrBrowserDialog.FileName.Trim <> "" Then
                    txtInputDBPathAndName.Text = fldrBrowserDialog.FileName.Trim
                End If
            End If
        End If
    End Sub

    Private Sub btnAiDBPathandName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAiDBPathandName.Click
        Dim fldrBrowserDialog As OpenFileDialog = New OpenFileDialog
        Dim eResult As DialogResult = fldrBrowserDialog.ShowDialog

        If eResult = DialogResult.OK Then
            If Not fldrBrowserDialog.FileName Is Nothing Then
                If fldrBrowserDialog.FileName.Trim <> "" Then
                    txtAiDBPathandName.Text = fldrBrowserDialog.FileName.Trim
                End If
            End If
        End If
    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        CallLoader()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closing the form that Main passed to Application.Run ends the message loop and the
        ' program.
        Me.Close()
    End Sub

    Private Sub CallLoader()
        Dim oLoader As Loader = Nothing

        Try

            ' Each setting is written to the instance that getInstance returns, before the Loader
            ' is created. For C:\Data\Ai.mdb, GetDirectoryName yields C:\Data and GetFileName
            ' yields Ai.mdb. The template path is stored whole instead of being split.
            [Global].Options.getInstance("", True).AiDbPath = System.IO.Path.GetDirectoryName(Me.txtAiDBPathandName.Text)
            [Global].Options.getInstance("", True).AiDbFileName = System.IO.Path.GetFileName(Me.txtAiDBPathandName.Text)
            [Global].Options.getInstance("", True).RunResultsTemplateDbPath = Me.txtRRDBTemplate.Text
            [Global].Options.getInstance("", True).RunResultsDbPath = System.IO.Path.GetDirectoryName(Me.txtDBPathAndName.Text)
            [Global].Options.getInstance("", True).RunResultsDbFileName = System.IO.Path.GetFileName(Me.txtDBPathAndName.Text)
            [Global].Options.getInstance("", True).InputDbPath = System.IO.Path.GetDirectoryName(Me.txtInputDBPathAndName.Text)
            [Global].Options.getInstance("", True).InputDbFileName = System.IO.Path.GetFileName(Me.txtInputDBPathAndName.Text)

            ' Both buttons stay disabled while Load runs. They are re-enabled after success and
            ' again in Finally, so an exception does not leave them disabled. CInt throws on
            ' non-numeric simulation text, such as a blank box, and that lands in Catch.
            Me.btnLoad.Enabled = False
            Me.btnClose.Enabled = False

            'create a loader
            oLoader = New Loader()
            'call the loader
            oLoader.Load(Me.txtOutPutFilesPath.Text, Me.txtDBPathAndName.Text, CInt(Me.txtSimID.Text))
            Me.btnLoad.Enabled = True
            Me.btnClose.Enabled = True
            MsgBox("Finished loading")

        Catch ex As Exception
            ' Chr(13) & Chr(10) is a line break, so the message, a gap and the stack trace appear
            ' on separate lines. Path characters rejected by GetDirectoryName or GetFileName are
            ' reported here too.
            MsgBox("Message of the exception is: " & Chr(13) & Chr(10) & ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & ex.StackTrace)

        Finally

            Me.btnLoad.Enabled = True
            Me.btnClose.Enabled = True
            ' As the scheduler does after each load: the loader's last file and its archive database (one shared
            ' instance, holding the archive's rules) are released, so the next Load in this window starts afresh.
            If oLoader IsNot Nothing Then
                ' oLoader is still Nothing when the failure came from the settings or the Loader
                ' constructor, so nothing is released. Otherwise this cleanup runs whether Load
                ' succeeded or threw.
                oLoader.CloseLastFile()
                oLoader.ArchiveIndexDB.Dispose(True)
            End If

        End Try

    End Sub



End Class
