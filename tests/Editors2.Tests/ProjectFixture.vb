' Each test works on a fresh copy of the shipped input DB template (and of the archive DB), as a project the toolbox opened.
Imports System.IO
Imports System.Reflection
Imports System.Data.OleDb
Imports NUnit.Framework

''' <summary>
''' Gives each test its own project and archive databases. CopyTemplate copies the shipped input
''' template and archive index into a new temp folder, points the shared Options at the copies and
''' reloads both datasets. DropCopy closes every open form, reloads, restores the saved Options
''' values and deletes the folder. Subclasses drive editors with Click. They answer the modal
''' dialogs those clicks open with WhenOpen and AnswerMessageBoxes, which poll the open forms on a
''' 50 ms WinForms timer so they fire inside the dialog's message loop.
''' </summary>
Public MustInherit Class ProjectFixture

    ''' <summary>
    ''' A new GUID-named folder per test keeps runs apart and lets DropCopy delete both copies at
    ''' once.
    ''' </summary>
    Protected dbDir As String
    Private archiveCopy As String
    Private savedArchive As String
    Private savedArchivePath As String
    ''' <summary>
    ''' Holds InputDbPath then InputDbFileName as they were before the test, and DropCopy restores
    ''' them by those indices.
    ''' </summary>
    Private savedInputDb() As String

    <SetUp>
    Public Sub CopyTemplate()
        Dim options As [Global].Options = [Global].Options.getInstance("", True)
        dbDir = Path.Combine(Path.GetTempPath(), "ed2_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dbDir)
        Dim shipped As String = Path.Combine([Global].Options.StartupPath, Path.Combine("Admin", "DBs"))
        File.Copy(Path.Combine(shipped, "InputDB_Template.mdb"), Path.Combine(dbDir, "Project.mdb"))
        ' Saved before being overwritten so DropCopy can put the shared Options back for the next
        ' test.
        savedInputDb = New String() {options.InputDbPath, options.InputDbFileName}
        options.InputDbPath = dbDir
        options.InputDbFileName = "Project.mdb"
        savedArchive = options.ArchiveIndexDbFileName
        savedArchivePath = options.ArchiveIndexDbPath
        archiveCopy = Path.Combine(dbDir, "Archive.mdb")
        File.Copy(Path.Combine(shipped, "ArchiveIndex_Beta_Install.mdb"), archiveCopy)
        options.ArchiveIndexDbPath = dbDir
        options.ArchiveIndexDbFileName = "Archive.mdb"
        ' Reloading after redirecting makes both datasets read the fresh copies instead of
        ' whatever was loaded before.
        RefreshAll()
    End Sub

    <TearDown>
    Public Sub DropCopy()
        ' Stops the message box answerer so it does not outlive the test.
        If messageBoxes IsNot Nothing Then messageBoxes.Stop()
        messageBoxes = Nothing
        ' Copied into an ArrayList because closing forms changes Application.OpenForms during the
        ' loop.
        For Each frm As Form In New ArrayList(Application.OpenForms)
            frm.Close()
        Next
        RefreshAll()
        Dim options As [Global].Options = [Global].Options.getInstance("", True)
        options.ArchiveIndexDbPath = savedArchivePath
        options.InputDbPath = savedInputDb(0)
        options.InputDbFileName = savedInputDb(1)
        options.ArchiveIndexDbFileName = savedArchive
        ' Connections are closed first so the .mdb files can be removed, and a delete that still
        ' fails is ignored so cleanup cannot fail the test.
        GeneratedDataset.Utilities.EnsureConnectionIsClosed()
        Try
            Directory.Delete(dbDir, True)
        Catch
        End Try
    End Sub

    Private Shared Sub RefreshAll()
        GeneratedDataset.RefreshAll.DoRefreshAll()
        ArchiveIndexDataset.Utilities.DoRefreshAll()
    End Sub

    ''' <summary>Clicks a control of an editor as a user does: its Click event runs the handlers the editor joined.</summary>
    Protected Shared Sub Click(ByVal owner As Object, ByVal controlName As String)
        Dim ctrl As Object = Field(owner, controlName)
        If TypeOf ctrl Is MenuItem Then
            CType(ctrl, MenuItem).PerformClick()
        Else
            ' OnClick is protected on Control, so it is invoked through reflection; this raises
            ' Click even when the control is not visible or enabled.
            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctrl, New Object() {EventArgs.Empty})
        End If
    End Sub

    ''' <summary>Runs answer on the first open form of type T once it shows (a modal dialog the editor opens), then lets the test go on.</summary>
    Protected Shared Sub WhenOpen(Of T As Form)(ByVal answer As Action(Of T))
        Dim timer As New Timer()
        timer.Interval = 50
        AddHandler timer.Tick, Sub()
                                   For Each frm As Form In Application.OpenForms
                                       If TypeOf frm Is T AndAlso frm.Visible Then
                                           ' Stopped before answer runs so the next tick cannot
                                           ' answer the same form again. If answer throws, the
                                           ' exception is printed and the form closed so the
                                           ' blocked caller returns.
                                           timer.Stop()
                                           Try
                                               answer(CType(frm, T))
                                           Catch ex As Exception
                                               Console.WriteLine(ex)
                                               frm.Close()
                                           End Try
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Private Shared messageBoxes As Timer

    ''' <summary>Answers Yes (or OK) to every message box the editors show until the test ends.</summary>
    Protected Shared Sub AnswerMessageBoxes()
        messageBoxes = New Timer()
        messageBoxes.Interval = 50
        AddHandler messageBoxes.Tick, Sub()
                                          For Each frm As Form In New ArrayList(Application.OpenForms)
                                              ' Matches the dialog by its type name; setting
                                              ' DialogResult on a modal form closes it and returns
                                              ' Yes to the code that showed it.
                                              If frm.GetType().Name = "MessageBoxForm" AndAlso frm.Visible Then frm.DialogResult = DialogResult.Yes
                                          Next
                                      End Sub
        messageBoxes.Start()
    End Sub

    Protected ReadOnly Property ProjectDb() As String
        Get
            Return Path.Combine(dbDir, "Project.mdb")
        End Get
    End Property

    Protected ReadOnly Property ArchiveDb() As String
        Get
            Return Path.Combine(dbDir, "Archive.mdb")
        End Get
    End Property
End Class
