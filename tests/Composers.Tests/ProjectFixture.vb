' Each test opens a project of its own: a copy of the shipped input DB template with a small project in it (Project.sql), a copy of the archive DB, and a project file.
Imports System.Data.OleDb
Imports System.IO
Imports NUnit.Framework

''' <summary>
''' Each test gets its own temp folder with copies of both DBs. TearDown puts back the toolbox's own
''' Options object and deletes the folder.
''' </summary>
Public MustInherit Class ProjectFixture
    Protected dbDir As String
    Protected dbFile As String
    Protected archiveFile As String
    Protected Const ProjectID As Integer = 1
    ''' <summary>
    ''' Captured only on the first SetUp, so every test copies the toolbox's own archive DB, not the
    ''' copy an earlier test pointed Options at.
    ''' </summary>
    Private Shared saved() As String
    Private Shared toolboxOptions As [Global].Options
    ''' <summary>
    ''' The private static _instance field of Options is reached by reflection so TearDown can put
    ''' back the Options object captured first.
    ''' </summary>
    Private Shared ReadOnly currentOptions As Reflection.FieldInfo = GetType([Global].Options).GetField("_instance", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)

    <SetUp()> Public Sub OpenProject()
        Dim options As [Global].Options = [Global].Options.getInstance("", True)
        If saved Is Nothing Then
            saved = New String() {options.InputDbPath, options.InputDbFileName, options.ArchiveIndexDbPath, options.ArchiveIndexDbFileName}
            toolboxOptions = options
        End If
        ' The "N" format gives 32 hex digits with no hyphens, so each test's folder name is
        ' unique.
        dbDir = Path.Combine(Path.GetTempPath(), "comptest" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dbDir)
        dbFile = Path.Combine(dbDir, "Project.mdb")
        archiveFile = Path.Combine(dbDir, "Archive.mdb")
        File.Copy(Path.Combine(options.InputDbTemplatePath, options.InputDbTemplateFileName), dbFile)
        File.Copy(Path.Combine(saved(2), saved(3)), archiveFile)
        Using sql As New StreamReader(GetType(ProjectFixture).Assembly.GetManifestResourceStream("Project.sql"))
            ' The script is split on line feeds, empty entries are removed and lines starting with
            ' "--" are dropped. Each remaining line runs as one statement, so a statement cannot
            ' span lines.
            Execute(dbFile, sql.ReadToEnd().Split(New String() {vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) Not l.StartsWith("--")).ToArray())
        End Using
        ' Registers the project DB in the archive copy as InputDBID 1, so tests can find their
        ' runs with InputDBID = 1.
        Execute(archiveFile, "INSERT INTO tblInputDB (InputDBID, Name, Path, Description, InputPermArchID) VALUES (1, 'Project.mdb', '" & dbDir & "', 'Composer tests', 1)")
        options = [Global].Options.getInstance(Path.Combine(dbDir, "Project.cbmproj"), True)
        options.InputDbPath = dbDir
        options.InputDbFileName = "Project.mdb"
        options.ArchiveIndexDbPath = dbDir
        options.ArchiveIndexDbFileName = "Archive.mdb"
        options.ProjectID = ProjectID
        options.save()
        Messages.Clear()
        RefreshAll()
    End Sub

    <TearDown()> Public Sub CloseProject()
        ' The open forms are copied into an ArrayList first, because disposing a form removes it
        ' from Application.OpenForms during the loop.
        For Each f As Form In New ArrayList(Application.OpenForms)
            f.Dispose()
        Next
        GeneratedDataset.Utilities.RollbackTransaction()
        GeneratedDataset.Utilities.EnsureConnectionIsClosed()
        ArchiveIndexDataset.Utilities.EnsureConnectionIsClosed()
        ' Restores the Options object captured on the first SetUp, after the connections are
        ' closed and before the datasets reload.
        currentOptions.SetValue(Nothing, toolboxOptions)
        RefreshAll()
        Try
            ' A folder that cannot be deleted is left behind without failing the test.
            Directory.Delete(dbDir, True)
        Catch
        End Try
    End Sub

    Private Shared Sub RefreshAll()
        GeneratedDataset.RefreshAll.DoRefreshAll()
        ArchiveIndexDataset.Utilities.DoRefreshAll()
    End Sub

    ''' <summary>Shows a composer in a window the size of the toolbox's composer panel.</summary>
    Protected Shared Function Host(ByVal ctrl As Control) As Form
        Dim f As New Form
        ' 920 by 620 pixels, the size the summary gives for the composer panel.
        f.Size = New Size(920, 620)
        f.Controls.Add(ctrl)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Clicks a button as a user does, first opening the tabs it sits on.</summary>
    Protected Shared Sub Click(ByVal parent As Control, ByVal name As String)
        Dim b As Button = Find(Of Button)(parent, name)
        ShowTabOf(b)
        b.PerformClick()
        Application.DoEvents()
    End Sub

    Protected Shared Sub ShowTabOf(ByVal c As Control)
        Dim p As Control = c
        While p IsNot Nothing
            ' Walks up from the control and selects every TabPage on the way in its TabControl, so
            ' nested tabs are all opened.
            If TypeOf p Is TabPage Then CType(p.Parent, TabControl).SelectedTab = CType(p, TabPage)
            p = p.Parent
        End While
        Application.DoEvents()
    End Sub
End Class
