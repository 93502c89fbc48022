' Project-creation wizard: a new input DB from the template, its project file and archive record, filled by an optional template plugin.
Imports System.IO
Imports [Global]
Imports ProjectManager2

Public Class frmNewProject

    ''' <summary>
    ''' This class raises only closeExistingProject and openNewProject.
    ''' </summary>
    Public Event enableMenus(ByVal bEnableMenus As Boolean)
    Public Event openNewProject(ByVal projNameAndPath As String)
    Public Event launchExplorers()
    Public Event closeExistingProject()
    Public Event restoreDefaultLayout()

    Private _host As frmToolbox
    ''' <summary>
    ''' creators stays Nothing when the plugin search throws, and the template list is then left
    ''' empty.
    ''' </summary>
    Private creators As Interfaces.PluginServices.AvailablePlugin()

    Public Sub New(ByRef host As frmToolbox)
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        InitializeComponent()
        _host = host
        txtLocation.Text = Options.ProjectsPath
        Try
            ' IDBCreate plugins are looked for in the executable's folder. A failure is logged as
            ' a warning and not shown.
            creators = Interfaces.PluginServices.FindPlugins(Path.GetDirectoryName(Application.ExecutablePath), "Interfaces.IDBCreate")
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString(), Logger.EnumModule.LogIcons.Warning)
        End Try
        If creators IsNot Nothing Then
            For Each creator As Interfaces.PluginServices.AvailablePlugin In creators
                ' Each item's Tag keeps its plugin so btnOK_Click can create an instance from the
                ' selection.
                lvProjectTemplates.Items.Add(New ListViewItem(creator.Name)).Tag = creator
            Next
        End If
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim folderDialog As New FolderBrowserDialog()
        folderDialog.SelectedPath = txtLocation.Text
        If folderDialog.ShowDialog(Me) = DialogResult.OK Then txtLocation.Text = folderDialog.SelectedPath
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim projectName As String = txtName.Text.Trim
        ' A missing name or location does nothing, and the dialog stays open.
        If projectName = "" OrElse txtLocation.Text.Trim = "" Then Exit Sub
        ' For example, name Forest at C:\Projects gives C:\Projects\Forest\Forest.mdb.
        Dim inputDbPathnName As String = Path.Combine(Path.Combine(txtLocation.Text.Trim, projectName), projectName & ".mdb")
        ' An existing database is never overwritten. Its path is shown and the dialog stays open.
        If File.Exists(inputDbPathnName) Then
            MsgBox(inputDbPathnName, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If

        ' The open project is closed before any new files are created.
        RaiseEvent closeExistingProject()
        Dim op As Options = Options.getInstance("", True)
        Directory.CreateDirectory(Path.GetDirectoryName(inputDbPathnName))
        ' The new input DB starts as a copy of the template configured in Options.
        File.Copy(Path.Combine(op.InputDbTemplatePath, op.InputDbTemplateFileName), inputDbPathnName)

        Dim aiDb As New ArchiveIndexDB(op.ArchiveIndexDbPath, op.ArchiveIndexDbFileName)
        Dim newProject As New Project(aiDb, New InputDB(inputDbPathnName, False))
        ' The archive index record is created before any template plugin runs.
        ProjectOperators.PerformOperation(newProject, ProjectOperators.ProjectOperationType.CreateArchiveIndexRecord, inputDbPathnName, aiDb)

        ' With no template selected, the project keeps the template copy's contents unchanged.
        If lvProjectTemplates.SelectedItems.Count > 0 Then
            Dim template As Interfaces.IDBCreate = CType(Interfaces.PluginServices.CreateInstance(CType(lvProjectTemplates.SelectedItems(0).Tag, Interfaces.PluginServices.AvailablePlugin)), Interfaces.IDBCreate)
            ' The plugin gets the new database, the archive index path and the host toolbox.
            template.Run(inputDbPathnName, Path.Combine(op.ArchiveIndexDbPath, op.ArchiveIndexDbFileName), _host)
            ' The stand initializations, runs and simulations the template wrote get their archive records.
            ProjectOperators.PerformOperation(newProject, ProjectOperators.ProjectOperationType.Validate)
        End If

        Me.DialogResult = DialogResult.OK
        ' Listeners receive the project file path, not the .mdb path.
        RaiseEvent openNewProject(newProject.CBMProjFilePathnName)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
