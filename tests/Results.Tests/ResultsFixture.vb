' Each test runs on copies of the shipped databases: two results DBs made from the results DB template with a few
' result rows, the archive index listing them, and no saved views, results list or cached results.
Imports System.IO
Imports System.Reflection
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports NUnit.Framework
Imports PostProcessorVisualization

Public MustInherit Class ResultsFixture

    ''' <summary>
    ''' A new folder under the temp path for each test, named with a 32-digit GUID so no two tests
    ''' share one. It holds the three database copies and any file a test writes there
    ''' (ViewsFileTests puts its views file here), and DropCopies deletes all of it.
    ''' </summary>
    Protected dbDir As String
    ''' <summary>
    ''' Option values read before CopyDatabases points the options at dbDir, keyed by property name,
    ''' so DropCopies can write each one back.
    ''' </summary>
    Private saved As New Dictionary(Of String, String)
    ''' <summary>
    ''' A byte copy of the results list taken before the test; it stays Nothing when no list
    ''' existed, and then teardown only deletes what the test wrote.
    ''' </summary>
    Private savedResultsList As Byte()
    ''' <summary>
    ''' A byte copy of the options file; it stays Nothing when the file was absent, and then
    ''' teardown leaves whatever the test wrote there.
    ''' </summary>
    Private savedOptionsFile As Byte()
    Private Shared ReadOnly OptionNames() As String = {"RunResultsDbPath", "RunResultsDbFileName", "AiDbPath", "AiDbFileName"}

    <SetUp>
    Public Sub CopyDatabases()
        Dim options As [Global].Options = [Global].Options.getInstance("", True)
        ' Assert.Ignore throws, so the test stops as ignored before any folder is made or any
        ' option is changed.
        If Not File.Exists(options.RunResultsTemplateDbPath) Then Assert.Ignore("The results DB template (Databases/RRDB_TemplateV4.sql) is not built.")
        dbDir = Path.Combine(Path.GetTempPath(), "res_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dbDir)
        For Each name As String In OptionNames
            saved(name) = CStr(CallByName(options, name, CallType.Get))
        Next
        ' The options file is kept because Use This Result writes the current results DB into it.
        If File.Exists(OptionsFile) Then savedOptionsFile = File.ReadAllBytes(OptionsFile)
        ' Both results DBs come from the same template and the same rows. MakeResultsDb makes them
        ' differ only in RunID (901 and 902) and in the doubled SW_Merch of the second one.
        MakeResultsDb(ResultsDb, 1)
        MakeResultsDb(SecondResultsDb, 2)
        ' File.Copy throws if the target exists; the fresh dbDir rules that out.
        File.Copy(Path.Combine([Global].Options.StartupPath, "Admin", "DBs", "ArchiveIndex_Beta_Install.mdb"), ArchiveDb)
        ' One project, InputDBID 901, whose Path is dbDir, so the archive index points only at the
        ' copies.
        Execute(ArchiveDb, "INSERT INTO tblInputDB (InputDBID, Name, Path, Description) VALUES (901, 'Project One', '" & dbDir & "', 'test project')")
        For Each sim As Integer In New Integer() {1, 2}
            ' Simulation IDs are 900 + sim, the same as the RunIDs that MakeResultsDb writes: 901
            ' goes with Results.mdb and 902 with Results2.mdb. Their names, Run 1 and Run 2, are
            ' the ones the tests find in column names and in the results list.
            Execute(ArchiveDb, "INSERT INTO tblSimulation (SimulationID, InputDBID, Name, Author, Description, ResultsDBPath, ResultsDBName, RulesVersionID) VALUES (" & (900 + sim) & ", 901, 'Run " & sim & "', 'tester', 'simulation " & sim & "', '" & dbDir & "', '" & Path.GetFileName(If(sim = 1, ResultsDb, SecondResultsDb)) & "', 4)")
        Next
        options.AiDbPath = dbDir
        options.AiDbFileName = "Archive.mdb"
        options.RunResultsDbPath = dbDir
        options.RunResultsDbFileName = "Results.mdb"
        ' The colon puts both statements under the If, so the list is copied and then removed only
        ' when it exists.
        If File.Exists(ResultsList) Then savedResultsList = File.ReadAllBytes(ResultsList) : File.Delete(ResultsList)
        ' This runs after the options point at dbDir, so every singleton rebuilt here reads the
        ' copies.
        ResetSingletons()
    End Sub

    <TearDown>
    Public Sub DropCopies()
        Try
            ' The timers are stopped before any form closes, so no pending tick answers a form
            ' that is being closed.
            If messageBoxes IsNot Nothing Then messageBoxes.Stop()
            messageBoxes = Nothing
            For Each timer As Timer In timers
                timer.Stop()
            Next
            timers.Clear()
            ' Closing a WinForms form disposes its child controls. Detaching the shared
            ' options-manager control first keeps it from being disposed with the form that hosts
            ' it.
            ucRRDBofOptionsManager.GetInstance.Parent = Nothing
            ' OpenForms is copied because closing a form removes it from the collection while the
            ' loop walks it.
            For Each frm As Form In New ArrayList(Application.OpenForms)
                frm.Close()
            Next
        Finally
            Dim options As [Global].Options = [Global].Options.getInstance("", True)
            For Each pair As KeyValuePair(Of String, String) In saved
                CallByName(options, pair.Key, CallType.Let, pair.Value)
            Next
            If savedOptionsFile IsNot Nothing Then File.WriteAllBytes(OptionsFile, savedOptionsFile)
            ' Whatever list the test wrote is deleted first; the saved one is written back only if
            ' there was one.
            If File.Exists(ResultsList) Then File.Delete(ResultsList)
            If savedResultsList IsNot Nothing Then File.WriteAllBytes(ResultsList, savedResultsList)
            ' The singletons are reset again, now under the restored options, so no instance keeps
            ' pointing at the test databases.
            ResetSingletons()
            ' Failures while refreshing the archive index or deleting the folder are swallowed;
            ' the temp folder may be left behind, but teardown does not fail.
            Try
                ArchiveIndexDataset.Utilities.DoRefreshAll()
                Directory.Delete(dbDir, True)
            Catch
            End Try
        End Try
    End Sub

    ' The program keeps its views, results list and caches in singletons; every test starts without them.
    Private Shared Sub ResetSingletons()
        ' The saved views live under this HKEY_CURRENT_USER key. The key is deleted outright, not
        ' saved and restored, both before and after each test.
        Dim key As String = [Global].Options.getInstance("", True).GetViewsRegistryPath
        If Registry.CurrentUser.OpenSubKey(key) IsNot Nothing Then Registry.CurrentUser.DeleteSubKeyTree(key)
        ' With the key gone, the rebuilt collection holds only the shipped views;
        ' KeepsAFolderTreeOfViews checks that one of them, Total Ecosystem Stocks, is present.
        ViewsCollection.GetInstance.CreateNewViewsCollection()
        ResultsCache.GetInstance().Referesh()
        For Each t As Type In New Type() {GetType(RRDBsCollection), GetType(frmRRDBs4Analysis)}
            ' Setting the private static _instance to Nothing makes the next GetInstance build a
            ' fresh object. This throws if either type has no such field.
            t.GetField("_instance", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        Next
        ' The instance is created again here because DropCopies later sets its Parent.
        ucRRDBofOptionsManager.GetInstance()
    End Sub

    ''' <summary>
    ''' Copies the template to file, runs every statement of the embedded ResultRows.sql on it, then
    ''' stamps the run ID.
    ''' </summary>
    Private Sub MakeResultsDb(ByVal file As String, ByVal simulationID As Integer)
        Dim template As String = [Global].Options.getInstance("", True).RunResultsTemplateDbPath
        IO.File.Copy(template, file)
        ' GetManifestResourceStream returns Nothing for a name that is not embedded, and the
        ' StreamReader constructor then throws, so the resource name must match exactly.
        Using reader As New StreamReader(GetType(ResultsFixture).Assembly.GetManifestResourceStream("ResultRows.sql"))
            ' The file is split only where a semicolon ends an LF line: "A;\nB;\n" gives "A" and
            ' "B". A file with CRLF line ends has no ";\n" in it, so it would stay one statement.
            For Each statement As String In reader.ReadToEnd().Split(New String() {";" & vbLf}, StringSplitOptions.RemoveEmptyEntries)
                If statement.Trim <> "" Then Execute(file, statement)
            Next
        End Using
        ' This UPDATE has no WHERE, so every row of tblRunID gets 901 or 902, matching the
        ' tblSimulation rows in the archive index.
        Execute(file, "UPDATE tblRunID SET RunID = " & (900 + simulationID))
        ' Only the second DB doubles SW_Merch, so a comparison can tell the two runs apart by
        ' value.
        If simulationID = 2 Then Execute(file, "UPDATE tblPoolIndicators SET SW_Merch = SW_Merch * 2")
    End Sub

    Protected ReadOnly Property ResultsDb() As String
        Get
            Return Path.Combine(dbDir, "Results.mdb")
        End Get
    End Property

    Protected ReadOnly Property SecondResultsDb() As String
        Get
            Return Path.Combine(dbDir, "Results2.mdb")
        End Get
    End Property

    Protected ReadOnly Property ArchiveDb() As String
        Get
            Return Path.Combine(dbDir, "Archive.mdb")
        End Get
    End Property

    ' The options file that Use This Result saves the current results DB into.
    Private Shared ReadOnly Property OptionsFile() As String
        Get
            Return Path.Combine([Global].Options.StartupPath, "CBMToolbox.xml")
        End Get
    End Property

    Protected Shared ReadOnly Property ResultsList() As String
        Get
            Return Path.Combine([Global].Options.DefaultProjectFilePath, "Current_ResultsList_UnderAnalysis.xml")
        End Get
    End Property

    ''' <summary>The Results Explorer as 020 hosts it: docked in a window that is shown.</summary>
    Protected Function OpenExplorer() As frmViewManager
        ' The host form is shown modelessly, so the test goes on, and the manager fills the form.
        Dim host As New Form()
        host.Size = New Size(300, 500)
        Dim manager As New frmViewManager()
        manager.Dock = DockStyle.Fill
        host.Controls.Add(manager)
        host.Show()
        Return manager
    End Function

    ''' <summary>Defines a view in the view editor as a user does: category link, checked items, Add (or Add as Sum), title, Done.</summary>
    Protected Sub DefineView(ByVal editor As frmBVEvTwo, ByVal categoryLink As String, ByVal title As String, ByVal sum As Boolean, ByVal ParamArray items() As String)
        ' Clicking the link fills pnlQueryContainer; its first control is the category just
        ' opened.
        Click(editor, categoryLink)
        Dim category As Control = CType(Field(editor, "pnlQueryContainer"), Panel).Controls(0)
        For Each clb As CheckedListBox In CLBFiller.GetCLBs(category)
            For i As Integer = 0 To clb.Items.Count - 1
                ' Array.IndexOf matches exact, case-sensitive text. An item name that no list
                ' holds is skipped without any error.
                If Array.IndexOf(items, clb.Items(i).ToString) >= 0 Then clb.SetItemChecked(i, True)
            Next
        Next
        Click(editor, If(sum, "btnSummation", "btnSubmit"))
        ' The title is set after Add. A title of Nothing leaves whatever the editor put there.
        If title IsNot Nothing Then CType(Field(Field(editor, "_propertyManager"), "txtGraphTitle"), TextBox).Text = title
    End Sub

    ''' <summary>Applies a filter in the view editor: the category whose name ends with filter, one value checked, Not as given.</summary>
    Protected Shared Sub ApplyFilter(ByVal editor As frmBVEvTwo, ByVal filter As String, ByVal value As String, ByVal negated As Boolean)
        Dim filters As Control = CType(Field(editor, "pnlFilterContainer"), Panel).Controls(0)
        Dim filterList As ComboBox = CType(Field(filters, "cmbFilterCategories"), ComboBox)
        For i As Integer = 0 To filterList.Items.Count - 1
            ' The loop does not stop at the first match, so if several categories end with filter,
            ' the last one is selected. If none does, the selection does not change.
            If filterList.Items(i).ToString.EndsWith(filter) Then filterList.SelectedIndex = i
        Next
        Dim values As CheckedListBox = CType(Field(filters, "clbFilterValues"), CheckedListBox)
        ' FindString takes the first item that begins with value, ignoring case. It returns -1
        ' when none does, and SetItemChecked then throws.
        values.SetItemChecked(values.FindString(value), True)
        CType(Field(filters, "chkNot"), CheckBox).Checked = negated
        Click(editor, "btnApplyFilter")
    End Sub

    ''' <summary>New in the Results Explorer: the view editor defines the view (items added, not summed) and Done saves it.</summary>
    Protected Sub NewView(ByVal manager As frmViewManager, ByVal categoryLink As String, ByVal title As String, ByVal ParamArray items() As String)
        ' The answer must be registered first: NewHandler shows the editor modally and returns
        ' only after Done closes it.
        WhenOpen(Of frmBVEvTwo)(Sub(editor)
                                    DefineView(editor, categoryLink, title, False, items)
                                    Click(editor, "btnDone")
                                End Sub)
        manager.NewHandler(Nothing, EventArgs.Empty)
    End Sub

    Protected Function TreePaths(ByVal manager As frmViewManager) As List(Of String)
        Dim paths As New List(Of String)
        ' Full paths use the TreeView's path separator, which is "\" by default, as in
        ' "Views\Carbon".
        AddPaths(CType(Field(manager, "trvViews"), TreeView).Nodes, paths)
        Return paths
    End Function

    Private Shared Sub AddPaths(ByVal nodes As TreeNodeCollection, ByVal paths As List(Of String))
        ' Paths are collected depth-first, each parent before its children.
        For Each node As TreeNode In nodes
            paths.Add(node.FullPath)
            AddPaths(node.Nodes, paths)
        Next
    End Sub

    Protected Shared Function Node(ByVal manager As frmViewManager, ByVal fullPath As String) As TreeNode
        Return TreeViewOperations.GetNode(CType(Field(manager, "trvViews"), TreeView), fullPath)
    End Function

    ''' <summary>Raises a control's event as a user's click does (Click, or LinkClicked on a link).</summary>
    Protected Shared Sub Click(ByVal owner As Object, ByVal controlName As String)
        Dim ctrl As Object = Field(owner, controlName)
        If TypeOf ctrl Is LinkLabel Then
            ' Invoking the protected On methods raises the event handlers directly, with no mouse
            ' input. The link event args carry no Link.
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctrl, New Object() {New LinkLabelLinkClickedEventArgs(Nothing)})
        ElseIf TypeOf ctrl Is ToolStripItem Then
            CType(ctrl, ToolStripItem).PerformClick()
        Else
            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctrl, New Object() {EventArgs.Empty})
        End If
    End Sub

    ''' <summary>Runs answer on the first open form of type T once it shows (a modal dialog the code opens).</summary>
    Protected Shared Sub WhenOpen(Of T As Form)(ByVal answer As Action(Of T))
        ' Wraps the type test and the cast around the general overload.
        WhenOpen(Function(frm) TypeOf frm Is T, Sub(frm) answer(CType(frm, T)))
    End Sub

    Protected Shared Sub WhenOpen(ByVal match As Func(Of Form, Boolean), ByVal answer As Action(Of Form))
        ' A WinForms timer ticks on the UI thread. Its ticks also run inside the message loop of a
        ' modal dialog, which is how the answer reaches a form that blocks the calling code.
        Dim timer As New Timer()
        timer.Interval = 50
        ' The timer is kept in the list so teardown stops any timer whose form never showed.
        timers.Add(timer)
        AddHandler timer.Tick, Sub()
                                   For Each frm As Form In New ArrayList(Application.OpenForms)
                                       ' A form can be in OpenForms before it is visible;
                                       ' answering only a visible form waits until it is shown.
                                       If match(frm) AndAlso frm.Visible Then
                                           ' The timer stops before answer runs, so each WhenOpen
                                           ' answers one form at most, even if answer opens
                                           ' further dialogs.
                                           timer.Stop()
                                           Try
                                               answer(frm)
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

    ''' <summary>Types fileName into the next open or save file dialog and presses its Open/Save button.</summary>
    Protected Shared Sub AnswerFileDialog(ByVal fileName As String)
        ' The file dialog's form is found by its type name. The dialog object hangs on its owner
        ' field, and the answer works on that object's file-name box and Open/Save button.
        WhenOpen(Function(frm) frm.GetType().Name = "DialogForm",
                 Sub(frm)
                     Dim dialog As Object = Field(frm, "owner")
                     CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = fileName
                     CType(Field(dialog, "openSaveButton"), Button).PerformClick()
                 End Sub)
    End Sub

    Private Shared timers As New List(Of Timer)
    ''' <summary>
    ''' This timer is kept apart from timers and is stopped by DropCopies on its own.
    ''' </summary>
    Private Shared messageBoxes As Timer
    ''' <summary>
    ''' The texts of the message boxes answered during the test; WrongPasswordSavesNothing searches
    ''' them.
    ''' </summary>
    Protected Shared messages As New List(Of String)

    ''' <summary>Answers every message box with answer (Yes/OK) until the test ends, keeping their texts.</summary>
    Protected Shared Sub AnswerMessageBoxes(Optional ByVal answer As DialogResult = DialogResult.Yes)
        ' The list is shared, so it is cleared here; otherwise texts from an earlier test would
        ' remain.
        messages.Clear()
        messageBoxes = New Timer()
        messageBoxes.Interval = 50
        AddHandler messageBoxes.Tick, Sub()
                                          For Each frm As Form In New ArrayList(Application.OpenForms)
                                              If frm.GetType().Name = "MessageBoxForm" AndAlso frm.Visible Then
                                                  messages.Add(CStr(Field(frm, "msgbox_text")))
                                                  ' Setting DialogResult on a modal form closes it and
                                                  ' makes ShowDialog return answer. The timer keeps
                                                  ' running, so every later box is answered too.
                                                  frm.DialogResult = answer
                                              End If
                                          Next
                                      End Sub
        messageBoxes.Start()
    End Sub
End Class
