' The main window's jobs, run through its menus as the user does.
Imports System.IO
Imports System.Data.OleDb
Imports NUnit.Framework
Imports Toolbox
Imports [Global]

''' <summary>
''' Windows Forms windows and the WebBrowser pane need a single-threaded apartment, so every test in
''' the fixture runs on an STA thread.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MainWindowTests

    ''' <summary>
    ''' An empty projectFile starts the window with no project open. A database path makes the
    ''' window open it as a project.
    ''' </summary>
    Private Shared Function Start(Optional ByVal projectFile As String = "") As frmToolbox
        Dim tb As New frmToolbox(projectFile)
        tb.Show()
        ' Pumps the queued messages once, so work posted while the window is shown has run before
        ' the caller checks it.
        Application.DoEvents()
        Return tb
    End Function

    ''' <summary>
    ''' Each call gets a fresh input database from TestBed.NewInputDb, so tests never share project
    ''' state through one file.
    ''' </summary>
    Private Shared Function OpenNewProject(ByVal name As String) As frmToolbox
        Return Start(TestBed.NewInputDb(name))
    End Function

    ''' <summary>File > Recent Projects on a new start opens the last project (Close is enabled).</summary>
    Private Shared Sub ReopenTheRecentProject()
        ' Starts with no project, so the only way a project gets opened here is through the recent
        ' list.
        Dim tb As frmToolbox = Start()
        Try
            ' The first item of the recent list is the one clicked. The callers make sure the
            ' project they just closed is in that list.
            Dim recent As TD.SandBar.MenuButtonItem = CType(TestBed.Member(tb, "mnuRecentProj"), TD.SandBar.MenuButtonItem)
            ' Clicks the menu item's underlying ToolStripItem with PerformClick, which runs the
            ' same handler as a user's click.
            CType(TestBed.Member(recent.Items(0), "Strip"), ToolStripItem).PerformClick()
            Assert.That(CType(TestBed.Member(tb, "mnuClose"), TD.SandBar.MenuButtonItem).Enabled, [Is].True)
        Finally
            ' Quit sits in Finally, so the window is closed and disposed even when the assertion
            ' fails and the next test starts clean.
            Quit(tb)
        End Try
    End Sub

    Private Shared Sub Quit(ByVal tb As frmToolbox)
        ' Goes through File > Close only while a project is open, since Close is disabled
        ' otherwise. Closing is what writes the layout file that
        ' ToolbarToggles_AndTheProjectLayoutComesBack reads back, so disposing alone would skip
        ' that.
        If CType(TestBed.Member(tb, "mnuClose"), TD.SandBar.MenuButtonItem).Enabled Then TestBed.Click(tb, "mnuClose")
        tb.Dispose()
    End Sub

    <Test>
    Public Sub StartGoesThroughDisclaimerAndLanguageToAnEmptyMainWindow()
        ' Both startup prompts are turned on and saved before Start, so the constructor shows them
        ' as modal windows. The Finally block turns them off again so later starts go straight to
        ' the main window.
        Options.getInstance("", True).ShowDisclaimerAtStartup = True
        Options.getInstance("", True).ShowLanguageSelectionAtStartup = True
        Options.getInstance("", True).save()
        Dim tb As frmToolbox = Nothing
        Try
            ' The driver's handler runs for each window that opens and answers it. It also records
            ' the type names of opened windows in Opened, which the assertions below check.
            Using driver As New TestBed.DialogDriver(Sub(f As Form)
                                                         If TypeOf f Is frmDisclaimer Then
                                                             TestBed.Find(Of CheckBox)(f, "chkAccept").Checked = True
                                                             TestBed.Find(Of Button)(f, "btnContinue").PerformClick()
                                                         ElseIf TypeOf f Is frmLanguageSelector Then
                                                             TestBed.Find(Of Button)(f, "btnSelectLangauge").PerformClick()
                                                         End If
                                                     End Sub)
                tb = Start()
                ' Both prompts must have appeared, and the disclaimer must have come first.
                CollectionAssert.IsSubsetOf({"frmDisclaimer", "frmLanguageSelector"}, driver.Opened)
                Assert.That(driver.Opened.IndexOf("frmDisclaimer"), [Is].LessThan(driver.Opened.IndexOf("frmLanguageSelector")))
            End Using
            ' With no project open, the title is the plain resource string, and Close and the
            ' Project menu stay disabled.
            Assert.That(tb.Text, [Is].EqualTo(StringUtilities.GetStringResource("TB_Title")))
            Assert.That(CType(TestBed.Member(tb, "mnuClose"), TD.SandBar.MenuButtonItem).Enabled, [Is].False)
            Assert.That(CType(TestBed.Member(tb, "mmnuProject"), TD.SandBar.MenuBarItem).Enabled, [Is].False)
            Assert.That(tb.Controls.OfType(Of TD.SandBar.StatusBar)().Count, [Is].EqualTo(1))
        Finally
            Options.getInstance("", True).ShowDisclaimerAtStartup = False
            Options.getInstance("", True).ShowLanguageSelectionAtStartup = False
            Options.getInstance("", True).save()
            If tb IsNot Nothing Then tb.Dispose()
        End Try
    End Sub

    <Test>
    Public Sub ProjectOnTheCommandLineGetsAnArchiveRecordAndOpens()
        ' Giving an .mdb path makes the window create a project file beside it, with the same base
        ' name and extension .cbmproj. For example, CommandLine.mdb gives CommandLine.cbmproj,
        ' which is then stored as the options' ProjectFile.
        Dim db As String = TestBed.NewInputDb("CommandLine")
        Dim tb As frmToolbox = Start(db)
        Try
            Dim projectFile As String = Path.ChangeExtension(db, ".cbmproj")
            Assert.That(File.Exists(projectFile), [Is].True)
            Assert.That(Options.getInstance("", True).ProjectFile, [Is].EqualTo(projectFile))
            ' Reloads the archive index tables, so the row the window wrote for this input
            ' database is visible to Select.
            ArchiveIndexDataset.Utilities.DoRefreshAll()
            Assert.That(ArchiveIndexDataset.InputDBForm.Table.Select("Name = 'CommandLine.mdb'").Length, [Is].EqualTo(1))
            Assert.That(CType(TestBed.Member(tb, "mnuClose"), TD.SandBar.MenuButtonItem).Enabled, [Is].True)
        Finally
            Quit(tb)
        End Try
    End Sub

    <Test>
    Public Sub AProjectInAFolderNamedWithAnApostropheGetsItsArchiveRecordAndOpens()
        ' The apostrophe in the folder and file name checks that the quoting used when the archive
        ' record is written and read copes with it.
        Dim db As String = TestBed.NewInputDb("O'Neil")
        Dim tb As frmToolbox = Start(db)
        Try
            ArchiveIndexDataset.Utilities.DoRefreshAll()
            ' DataTable.Select filter expressions escape a single quote by doubling it, so
            ' 'O''Neil.mdb' matches the name O'Neil.mdb.
            Assert.That(ArchiveIndexDataset.InputDBForm.Table.Select("Name = 'O''Neil.mdb'").Length, [Is].EqualTo(1))
            Assert.That(CType(TestBed.Member(tb, "mnuClose"), TD.SandBar.MenuButtonItem).Enabled, [Is].True)
        Finally
            Quit(tb)
        End Try
    End Sub

    <Test>
    Public Sub DisplayLanguageIsSavedForTheNextStart()
        Dim tb As frmToolbox = Start()
        Try
            Using New TestBed.DialogDriver(Sub(f As Form)
                                               If TypeOf f Is frmLanguageSelectorFromMenu Then
                                                   ' The test expects index 0 of the available-language
                                                   ' list to be French, so picking it must store
                                                   ' "french" as the startup language.
                                                   TestBed.Find(Of ComboBox)(f, "ComboBoxAvailableLanguages").SelectedIndex = 0
                                                   TestBed.Find(Of Button)(f, "btnSelectLanguage").PerformClick()
                                               End If
                                           End Sub, tb)
                TestBed.Click(tb, "mnuDisplayLanguage")
            End Using
            Assert.That(Options.getInstance("", True).StartupLanguage, [Is].EqualTo("french"))
        Finally
            ' Puts the startup language back to English and saves it, so later tests do not start
            ' in French.
            Options.getInstance("", True).StartupLanguage = "english"
            Options.getInstance("", True).save()
            tb.Dispose()
        End Try
    End Sub

    <Test>
    Public Sub ToolbarToggles_AndTheProjectLayoutComesBack()
        Dim db As String = TestBed.NewInputDb("Toolbars")
        Dim tb As frmToolbox = Start(db)
        Dim toolbar As TD.SandBar.ToolBar = CType(TestBed.Member(tb, "ToolBar"), TD.SandBar.ToolBar)
        ' Each click of View > Toolbar flips the toolbar's visibility, so two clicks must bring it
        ' back.
        TestBed.Click(tb, "mnuToolbar")
        Assert.That(toolbar.Visible, [Is].False)
        TestBed.Click(tb, "mnuToolbar")
        Assert.That(toolbar.Visible, [Is].True)
        ' A height no default layout would give. Seeing 222 after the restart proves the saved
        ' layout was read.
        CType(TestBed.Member(tb, "bottomSandDock"), Control).Height = 222
        Quit(tb)
        ' The layout is saved next to the project file under the project file's name plus .layout,
        ' for example Toolbars.cbmproj.layout.
        Dim layoutFile As String = Path.ChangeExtension(db, ".cbmproj") & ".layout"
        Assert.That(File.ReadAllText(layoutFile), Does.Contain("<layout"))

        tb = Start(db)
        Try
            Assert.That(CType(TestBed.Member(tb, "bottomSandDock"), Control).Height, [Is].EqualTo(222))
        Finally
            Quit(tb)
        End Try
    End Sub

    <Test>
    Public Sub LogLinesReachTheMessageWindow_AndCloseClearsIt()
        Dim tb As frmToolbox = OpenNewProject("MessageWindow")
        Try
            Dim output As TextBox = CType(TestBed.Member(tb, "txtOutput"), TextBox)
            ' A line written to the shared log must show up in the main window's output box, and
            ' the output pane must be open.
            Logger.Log.WriteLine("A message window line")
            ' Lets queued UI work run before the text box is read.
            Application.DoEvents()
            Assert.That(output.Text, Does.Contain("A message window line"))
            Assert.That(CType(TestBed.Member(tb, "dcOutput"), TD.SandDock.DockControl).IsOpen, [Is].True)
            ' Closing the project must empty the message window. Because the project is already
            ' closed here, the Finally block only disposes the window.
            TestBed.Click(tb, "mnuClose")
            Assert.That(output.Text, [Is].Empty)
        Finally
            tb.Dispose()
        End Try
    End Sub

    <Test>
    Public Sub HelpKnownIssuesAndTutorialsOpenTheirDocuments()
        Dim record As String = Path.Combine(TestBed.Work, "viewer.txt")
        Dim viewer As String = Path.Combine(TestBed.Work, "viewer.sh")
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & record & "'" & vbLf)
        ' The script must be executable before it can be launched.
        Process.Start("chmod", "+x '" & viewer & "'").WaitForExit()
        ' The test expects the window to launch help documents through the program named by
        ' MONO_HELP_VIEWER. The Finally block clears the variable again.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        Dim tb As frmToolbox = Start()
        Try
            TestBed.Click(tb, "mnuHelp")
            TestBed.Click(tb, "mnuKnownIssues")
            Dim deadline As Date = Now.AddSeconds(10)
            ' The viewer runs as a separate process, so the loop polls every 100 ms for up to 10
            ' seconds until Help and Known Issues have written their two lines.
            While (Not File.Exists(record) OrElse File.ReadAllLines(record).Length < 2) AndAlso Now < deadline
                Threading.Thread.Sleep(100)
            End While
            Dim opened As String = File.ReadAllText(record)
            Assert.That(opened, Does.Contain("hs100.htm"))
            Assert.That(opened, Does.Contain("KnownIssues.htm"))
            ' Sends WM_KEYDOWN (&H100) for F1 straight into the window's key preprocessing, as a
            ' key press would, without needing keyboard focus.
            tb.PreProcessMessage(Message.Create(tb.Handle, &H100, New IntPtr(Keys.F1), IntPtr.Zero))
            deadline = Now.AddSeconds(10)
            While File.ReadAllLines(record).Length < 3 AndAlso Now < deadline
                Threading.Thread.Sleep(100)
            End While
            ' F1 must write a third line, and that line must name the same page, hs100.htm, that
            ' Help > Help opened.
            Assert.That(File.ReadAllLines(record).Last(), [Is].EqualTo(File.ReadAllLines(record).First(Function(l) l.Contains("hs100.htm"))), "F1 opens the page Help > Help opens")
            ' The page must exist in an html folder under either the application's startup path or
            ' the toolbox's own startup path.
            Assert.That(File.Exists(Path.Combine(Application.StartupPath, "html/hs100.htm")) OrElse File.Exists(Path.Combine(Options.StartupPath, "html/hs100.htm")), [Is].True)

            TestBed.Click(tb, "mnuTutorials")
            Dim tutorials As TD.SandDock.DockControl = CType(TestBed.Member(tb, "dcTutorials"), TD.SandDock.DockControl)
            ' Tutorials opens a docked pane that holds exactly one WebBrowser.
            Assert.That(tutorials.IsOpen, [Is].True)
            Assert.That(tutorials.Controls.OfType(Of WebBrowser)().Count, [Is].EqualTo(1))
        Finally
            Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
            tb.Dispose()
        End Try
    End Sub

    <Test>
    Public Sub AboutShowsTheVersion()
        Dim tb As frmToolbox = Start()
        Dim shown As String = Nothing
        Try
            Using New TestBed.DialogDriver(Sub(f As Form)
                                               If TypeOf f Is frmAbout Then
                                                   ' Reads the build label before pressing OK, because
                                                   ' the label's text can only be read while the dialog
                                                   ' is open.
                                                   shown = TestBed.Find(Of Label)(f, "LabelBuild").Text
                                                   TestBed.Find(Of Button)(f, "btnOK").PerformClick()
                                               End If
                                           End Sub, tb)
                TestBed.Click(tb, "mnuAbout")
            End Using
            ' The About box must show the toolbox assembly's version in Version.ToString form.
            Assert.That(shown, [Is].EqualTo(GetType(frmToolbox).Assembly.GetName().Version.ToString()))
        Finally
            tb.Dispose()
        End Try
    End Sub

    <Test>
    Public Sub RecentProjectReopensWithExplorersAndTaskList()
        Dim db As String = TestBed.NewInputDb("Recent")
        ' Opening and quitting a project puts it in the recent list for the next start.
        Quit(Start(db))
        Dim tb As frmToolbox = Start()
        Try
            Dim recent As TD.SandBar.MenuButtonItem = CType(TestBed.Member(tb, "mnuRecentProj"), TD.SandBar.MenuButtonItem)
            Dim item As TD.SandBar.MenuButtonItem = CType(recent.Items(0), TD.SandBar.MenuButtonItem)
            ' The menu text may use backslashes, while the test's own path uses forward slashes.
            ' Both are normalised to "/" before comparing.
            Assert.That(item.Text.Replace("\", "/"), [Is].EqualTo(Path.ChangeExtension(db, ".cbmproj")))
            CType(TestBed.Member(item, "Strip"), ToolStripItem).PerformClick()
            Assert.That(CType(TestBed.Member(tb, "mnuClose"), TD.SandBar.MenuButtonItem).Enabled, [Is].True)
            ' Reopening from the recent list must also open the Project Explorer and Task List
            ' panes, not just the project.
            Assert.That(CType(TestBed.Member(tb, "dcProjExp"), TD.SandDock.DockControl).IsOpen, [Is].True)
            Assert.That(CType(TestBed.Member(tb, "dcTaskList"), TD.SandDock.DockControl).IsOpen, [Is].True)
        Finally
            Quit(tb)
        End Try
    End Sub

    <Test>
    Public Sub AProjectWhoseSimulationHasAResultsDbReopensValid()
        Dim db As String = TestBed.NewInputDb("RecentResults")
        ' Builds the least a simulation needs: run 1 and stand initialization 1, which simulation
        ' 1 refers to. ResultsDBName and ResultsDBPath start empty.
        Insert(db, "tblRunTable", {"RunID", "Name", "Description"}, 1, "run", "")
        Insert(db, "tblStandInitialization", {"StandInitID", "Name", "Description"}, 1, "stand init", "")
        Insert(db, "tblSimulation", {"SimulationID", "Name", "Description", "RunID", "StandInitID", "NumberOfYearsInTimestep", "RulesVersionID", "ResultsDBName", "ResultsDBPath"}, 1, "simulation", "", 1, 1, 1, 4, "", "")
        ' The lambdas read answer when each window opens, not when they are built. So changing
        ' answer to "No" later changes how every later prompt is answered.
        Dim answer As String = "Yes"
        Using New TestBed.DialogDriver(Sub(f As Form) TestBed.Press(f, answer))
            ' Opens the project once so it gets its archive record and enters the recent list.
            Quit(Start(db))
            ' What a run leaves: the results DB, copied from the template as the loader makes it, named by the simulation in both DBs.
            Dim results As String = Path.Combine(Path.GetDirectoryName(db), "Simulation Results")
            Directory.CreateDirectory(results)
            ' A copy of the results template named Simulation.mdb stands in for what a run leaves
            ' behind.
            File.Copy(Options.getInstance("", True).RunResultsTemplateDbPath, Path.Combine(results, "Simulation.mdb"))
            ArchiveIndexDataset.Utilities.DoRefreshAll()
            ' Single throws unless exactly one archive row exists for this input database. Its
            ' InputDBID picks the archive's simulation rows to update.
            Dim id As Object = ArchiveIndexDataset.InputDBForm.Table.Select("Name = 'RecentResults.mdb'").Single()("InputDBID")
            ' The results location is written in two places: the input database's tblSimulation,
            ' and the archive index copy of it in the work folder.
            For Each target As String() In {New String() {db, "SimulationID = 1"}, New String() {Path.Combine(TestBed.Work, "ArchiveIndex_Beta_Install.mdb"), "InputDBID = " & id.ToString}}
                Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & target(0)), cmd As New OleDbCommand("UPDATE tblSimulation SET ResultsDBPath = ?, ResultsDBName = ? WHERE " & target(1), cn)
                    ' OleDb binds "?" placeholders by position, not by name. The AddWithValue
                    ' calls must therefore stay in the order path, then name, whatever the
                    ' parameter names are.
                    cmd.Parameters.AddWithValue("p0", results)
                    cmd.Parameters.AddWithValue("p1", "Simulation.mdb")
                    cn.Open()
                    cmd.ExecuteNonQuery()
                End Using
            Next

            answer = "No"
            ' The test passes if the project with a results database reopens from the recent list
            ' with Close enabled, answering No to any question asked on the way.
            ReopenTheRecentProject()
        End Using
    End Sub

    <Test>
    Public Sub AddDataWithTheStandardImportToolKeepsItsDefaultSimulationAcrossAReopen()
        Dim db As String = TestBed.NewInputDb("StandardImport")
        Dim answer As String = "OK"
        Using New TestBed.DialogDriver(Sub(f As Form)
                                           If TypeOf f Is frmAddNewData Then
                                               ' The window looks for its import tools beside the running program, here the test runner: it is given those beside the toolbox.
                                               GetType(frmAddNewData).GetField("creators", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, Interfaces.PluginServices.FindPlugins(Options.StartupPath, "Interfaces.IDBCreate"))
                                               ' Adds the standard import tool's entry to the
                                               ' template list and selects it, which is the choice
                                               ' the OK button then acts on.
                                               TestBed.Find(Of ListView)(f, "lvProjectTemplates").Items.Add(StringUtilities.GetStringResource("Universal_CBMstandardImportTool")).Selected = True
                                               ' Posts the OK click so it runs after this handler
                                               ' returns, instead of inside the code that just
                                               ' handed over the window.
                                               f.BeginInvoke(New Action(Sub() TestBed.Find(Of Button)(f, "btnOK").PerformClick()))
                                           Else
                                               TestBed.Press(f, answer)
                                           End If
                                       End Sub)
            Dim tb As frmToolbox = Start(db)
            TestBed.Click(tb, "mnuAddToProj")
            ' The stand initialization composer reads the default stand initialization that the import left, as the project's next open loads it.
            Dim logged As New List(Of String)
            ' Collects every log message raised while the generated data is refreshed and the
            ' stand initialization composer loads. Any message at all fails the test.
            Dim handler As New Logger.LogJamCollection.NewLogJamEventEventHandler(Sub(lj) logged.Add(lj.Message))
            AddHandler Logger.LogJamCollection.GetInstance.NewLogJamEvent, handler
            ' Reloads the generated datasets from the project's database, which is the data the
            ' composer reads.
            GeneratedDataset.RefreshAll.DoRefreshAll()
            Using f As New Form
                ' The composer control is hosted in a throwaway form and shown, so its load code
                ' runs. The form is disposed at End Using.
                f.Controls.Add(SimulationComposer.SimulationComposer.FrmStand.getInstance())
                f.Show()
                Application.DoEvents()
            End Using
            ' The handler is removed before asserting, so later log lines from other tests cannot
            ' land in this list.
            RemoveHandler Logger.LogJamCollection.GetInstance.NewLogJamEvent, handler
            Assert.That(logged, [Is].Empty)
            Quit(tb)
            answer = "No"
            ReopenTheRecentProject()
        End Using
        ArchiveIndexDataset.Utilities.DoRefreshAll()
        Dim id As Object = ArchiveIndexDataset.InputDBForm.Table.Select("Name = 'StandardImport.mdb'").Single()("InputDBID")
        ' After the reopen, the archive must hold exactly one simulation of this input database
        ' whose name starts with "StandardImport Default Simulation". Here * is the wildcard of
        ' DataTable LIKE expressions.
        Assert.That(ArchiveIndexDataset.SimulationController.Table.Select("InputDBID = " & id.ToString & " AND Name LIKE 'StandardImport Default Simulation*'").Length, [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub CloseSavesLayoutResetsOptions_ExitAsksFirst()
        Dim db As String = TestBed.NewInputDb("CloseAndExit")
        Dim tb As frmToolbox = Start(db)
        ' File > Close must save the layout file, clear the options' ProjectFile and disable
        ' Close.
        TestBed.Click(tb, "mnuClose")
        Assert.That(File.Exists(Path.ChangeExtension(db, ".cbmproj") & ".layout"), [Is].True)
        Assert.That(Options.getInstance("", True).ProjectFile, [Is].Empty)
        Assert.That(CType(TestBed.Member(tb, "mnuClose"), TD.SandBar.MenuButtonItem).Enabled, [Is].False)

        ' Answering No to the exit question must leave the window alive. Answering Yes on the
        ' second Exit must close and dispose it.
        Dim answer As String = "No"
        Using New TestBed.DialogDriver(Sub(f As Form) TestBed.Press(f, answer), tb)
            TestBed.Click(tb, "mnuExit")
            Assert.That(tb.IsDisposed, [Is].False)
            answer = "Yes"
            TestBed.Click(tb, "mnuExit")
        End Using
        Assert.That(tb.IsDisposed, [Is].True)
    End Sub

    <Test>
    Public Sub ProjectSummaryReportsTheOpenProject()
        Dim tb As frmToolbox = OpenNewProject("Summary")
        Try
            TestBed.Click(tb, "mnuProjectSummary")
            ' Single fails unless the menu opened exactly one summary window.
            Dim summary As Form = Application.OpenForms.OfType(Of frmProjectSummary)().Single()
            ' The summary text must not be empty for an open project.
            Assert.That(TestBed.Find(Of RichTextBox)(summary, "txtProjectSummary").Text, [Is].Not.Empty)
            TestBed.Click(tb, "mnuProjectSummary")
        Finally
            Quit(tb)
        End Try
    End Sub

    <Test>
    Public Sub PropertiesShowTheProjectOptions()
        Dim tb As frmToolbox = OpenNewProject("Properties")
        Try
            TestBed.Click(tb, "mnuProp")
            Dim dock As TD.SandDock.DockControl = CType(TestBed.Member(tb, "dcProp"), TD.SandDock.DockControl)
            Assert.That(dock.IsOpen, [Is].True)
            Dim grid As PropertyGrid = dock.Controls(0).Controls.OfType(Of PropertyGrid)().Single()
            ' With a project open, the properties pane edits the project's options, shown by the
            ' selected-project properties type.
            Assert.That(grid.SelectedObject, [Is].InstanceOf(Of ToolboxProperties.ProjSelectedToolboxProperties)())
        Finally
            Quit(tb)
        End Try
    End Sub

    <Test>
    Public Sub TheShippedViewRulesDbIsTakenAsTheToolboxRules()
        Dim tb As frmToolbox = Start()
        Try
            TestBed.Click(tb, "mnuProp")
            Dim grid As PropertyGrid = CType(TestBed.Member(tb, "dcProp"), Control).Controls(0).Controls.OfType(Of PropertyGrid)().Single()
            ' With no project open, the grid holds the no-project properties type. The cast throws
            ' if it holds anything else.
            Dim props As ToolboxProperties.ProjUnSelToolboxProperties = CType(grid.SelectedObject, ToolboxProperties.ProjUnSelToolboxProperties)
            Dim rules As String = Path.Combine(Options.StartupPath, "Admin/DBs/BVERules.mdb")
            ' Any window that opens is closed at once and recorded in Opened. An empty Opened
            ' therefore means setting the shipped rules database raised no dialog.
            Using driver As New TestBed.DialogDriver(Sub(f As Form) f.Close(), Application.OpenForms.Cast(Of Form).ToArray())
                props.BasicViewEditorRule = rules
                Assert.That(driver.Opened, [Is].Empty)
            End Using
            Assert.That(props.BasicViewEditorRule, [Is].EqualTo(rules))
            ' A fresh properties object reads the saved settings, and the input database template
            ' it names must exist on disk.
            Assert.That(File.Exists(New ToolboxProperties.ProjUnSelToolboxProperties().InputDBTemplate), [Is].True, "the saved input DB template")
        Finally
            Quit(tb)
        End Try
    End Sub

    <Test>
    Public Sub ExplorersShowTheOpenProject()
        Dim tb As frmToolbox = OpenNewProject("Explorers")
        Try
            Dim projectTree As TreeView = TestBed.Find(Of TreeView)(CType(TestBed.Member(tb, "dcProjExp"), Control), "trvPro")
            Dim simulationTree As TreeView = TestBed.Find(Of TreeView)(CType(TestBed.Member(tb, "dcSimExp"), Control), "trvSim")
            ' The project tree's root must carry the project's name, and the simulation tree must
            ' have at least one node.
            Assert.That(projectTree.Nodes(0).Text, Does.Contain("Explorers"))
            Assert.That(simulationTree.Nodes.Count, [Is].GreaterThan(0))
        Finally
            Quit(tb)
        End Try
    End Sub

    <Test>
    Public Sub ToolbarServesTheEditorInFront()
        Dim tb As frmToolbox = Start()
        Try
            ' Walks Default Editor > Edit DM > Search, then edits the first matrix found. This
            ' opens the matrix list grid in the dcDME2ndPartMain pane.
            TestBed.Click(tb, "mnuDEDefault")
            Dim defaults As Form = Application.OpenForms.OfType(Of DefaultInputEditor.FrmDefaultInputEditor)().Single()
            TestBed.Find(Of Button)(defaults, "btnEditDM").PerformClick()
            Dim search As Form = Application.OpenForms.OfType(Of DMEditor.frmDMDefaultSearch)().Single()
            TestBed.Find(Of Button)(search, "btnSearch").PerformClick()
            TestBed.Find(Of ListBox)(search, "lstDMs").SelectedIndex = 0
            TestBed.Find(Of Button)(search, "btnEdit").PerformClick()

            Dim matrices As TD.SandDock.DockControl = CType(TestBed.Member(tb, "dcDME2ndPartMain"), TD.SandDock.DockControl)
            Assert.That(matrices.IsOpen, [Is].True)
            Dim editor As DMEditor.ctrDMListGrid = CType(matrices.Controls.Find("ctrDMListGrid", True).FirstOrDefault(), DMEditor.ctrDMListGrid)
            Dim button As Func(Of String, TD.SandBar.ButtonItem) = Function(n) CType(TestBed.Member(tb, n), TD.SandBar.ButtonItem)
            ' The shared toolbar must follow the editor in front. Edit is enabled and Open is not.
            ' Save is enabled exactly when the grid's Save says there is something to save, and
            ' turns on after Edit is clicked.
            Assert.That(button("mbtnEdit").Enabled, [Is].True)
            Assert.That(button("mbtnOpen").Enabled, [Is].False)
            Assert.That(button("mbtnSave").Enabled, [Is].EqualTo(editor.Save))
            TestBed.Click(tb, "mbtnEdit")
            Assert.That(button("mbtnSave").Enabled, [Is].True)
            defaults.Close()
        Finally
            tb.Dispose()
        End Try
    End Sub

    ' After an add or delete inside a folder the Results Explorer draws its tree again; the toolbar then reads a node of that tree and follows the next selection.
    <Test>
    Public Sub ResultsExplorerToolbarFollowsTheSelectionAfterARedrawInAFolder()
        Dim tb As frmToolbox = OpenNewProject("ResultsToolbar")
        ' The views registry path is read before Try, so the Finally block can delete the folders
        ' this test creates.
        Dim viewsKey As String = Options.getInstance("", True).GetViewsRegistryPath
        Try
            TestBed.Click(tb, "mnuResExp")
            Dim tree As TreeView = TestBed.Find(Of TreeView)(CType(TestBed.Member(tb, "dcResExp"), Control), "trvViews")
            Dim edit As TD.SandBar.ButtonItem = CType(TestBed.Member(tb, "mbtnEdit"), TD.SandBar.ButtonItem)
            ' Finds a node by FullPath one or two levels below the root, or returns Nothing. For
            ' example, "Views\ResultsToolbar\Sub" is a grandchild of the root "Views". Nodes
            ' deeper than that are never found.
            Dim nodeAt As Func(Of String, TreeNode) = Function(p) tree.Nodes(0).Nodes.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(n.Nodes.Cast(Of TreeNode))).FirstOrDefault(Function(n) n.FullPath = p)
            Dim name As String = "ResultsToolbar"
            ' The handler types the current value of name into the rename window and then presses
            ' OK or Yes. Changing name between clicks names each new folder.
            Using New TestBed.DialogDriver(Sub(f As Form)
                                               If TypeOf f Is PostProcessorVisualization.frmViewRenameTV Then TestBed.Find(Of TextBox)(f, "txtName").Text = name
                                               TestBed.Press(f, "OK", "Yes")
                                           End Sub, tb)
                TestBed.Click(tb, "mbtnNewFolder")
                ' The first folder is created under the root. Selecting it makes the second new
                ' folder go inside it.
                tree.SelectedNode = nodeAt("Views\ResultsToolbar")
                name = "Sub"
                TestBed.Click(tb, "mbtnNewFolder")
                ' Adding inside a folder redraws the tree, so nothing is selected and Edit must be
                ' disabled.
                Assert.That(tree.SelectedNode, [Is].Null)
                Assert.That(edit.Enabled, [Is].False)
                tree.SelectedNode = nodeAt("Views\ResultsToolbar\Sub")
                Assert.That(edit.Enabled, [Is].True)
                ' Removing the selected folder redraws the tree again. The node must be gone and
                ' Edit disabled.
                TestBed.Click(tb, "mbtnRemove")
                Assert.That(nodeAt("Views\ResultsToolbar\Sub"), [Is].Null)
                Assert.That(edit.Enabled, [Is].False)
            End Using
        Finally
            Quit(tb)
            ' Passing False means no exception is thrown if the key is already gone.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(viewsKey, False)
        End Try
    End Sub

    <Test>
    Public Sub SecondPartDocumentOpensAgainAfterItsPaneWasClosed()
        Dim tb As frmToolbox = Start()
        Try
            TestBed.Click(tb, "mnuDEDefault")
            Dim defaults As Form = Application.OpenForms.OfType(Of DefaultInputEditor.FrmDefaultInputEditor)().Single()
            Dim matrices As TD.SandDock.DockControl = CType(TestBed.Member(tb, "dcDME2ndPartMain"), TD.SandDock.DockControl)
            ' Each pass reopens the matrix document. Pass 1 closes only the editor's own dock
            ' control, and passes 2 and 3 close the whole pane. Every reopen must still show the
            ' pane.
            For Each pass As Integer In {1, 2, 3}
                TestBed.Find(Of Button)(defaults, "btnEditDM").PerformClick()
                ' Each pass fetches the search window from the main window's member, since it may
                ' not be the same instance every time.
                Dim search As Form = CType(TestBed.Member(tb, "_frmDMEDefaultSearch"), Form)
                TestBed.Find(Of Button)(search, "btnSearch").PerformClick()
                TestBed.Find(Of ListBox)(search, "lstDMs").SelectedIndex = 0
                TestBed.Find(Of Button)(search, "btnEdit").PerformClick()
                Application.DoEvents()
                Assert.That(matrices.IsOpen, [Is].True, "pass " & pass)
                ' Editors from earlier passes may remain hidden. Single requires exactly one
                ' visible grid.
                Dim editor As Control = matrices.Controls.Find("ctrDMListGrid", True).Single(Function(c) c.Visible)
                If pass = 1 Then CType(editor.Parent, TD.SandDock.DockControl).Close() Else matrices.Close()
            Next
            defaults.Close()
        Finally
            tb.Dispose()
        End Try
    End Sub

    <Test>
    Public Sub EachEventsSummaryIsShownInTheDisturbanceEventsPane()
        Dim db As String = TestBed.NewInputDb("DEE")
        ' Two disturbance groups, with IDs 1 and 2, give the search list two entries to view in
        ' turn.
        Insert(db, "tblDisturbanceGroupScenario", {"DisturbanceGroupScenarioID", "Name", "Description"}, 1, "first group", "")
        Insert(db, "tblDisturbanceGroupScenario", {"DisturbanceGroupScenarioID", "Name", "Description"}, 2, "second group", "")
        Dim tb As frmToolbox = Start(db)
        Try
            Dim pane As TD.SandDock.DockControl = CType(TestBed.Member(tb, "dcDEE2ndPartMain"), TD.SandDock.DockControl)
            Dim shown As New List(Of Control)
            For Each index As Integer In {0, 1}
                TestBed.Click(tb, "mnuDEDistEvents")
                Dim search As Form = CType(TestBed.Member(tb, "_frmDEESearch"), Form)
                Dim groups As ListBox = TestBed.Find(Of ListBox)(search, "lstDistGrp")
                ' Clears any earlier selection before selecting, so each view shows exactly one
                ' group.
                groups.ClearSelected()
                groups.SelectedIndex = index
                TestBed.Find(Of Button)(search, "btnViewEvents").PerformClick()
                Application.DoEvents()
                shown.Add(pane.Controls.Find("ctrGraphSummary", True).Single(Function(c) c.Visible))
            Next
            Assert.That(pane.IsOpen, [Is].True)
            ' The second group's summary must be a different control instance from the first, not
            ' the first one reused.
            Assert.That(shown(1), [Is].Not.SameAs(shown(0)))
        Finally
            Quit(tb)
        End Try
    End Sub

    <Test>
    Public Sub TheSplashGivesWayToTheDisclaimer()
        Options.getInstance("", True).ShowDisclaimerAtStartup = True
        Options.getInstance("", True).save()
        ' Starts as True, so the test fails if the disclaimer never opens and the handler never
        ' runs.
        Dim splashShown As Boolean = True
        Dim tb As frmToolbox = Nothing
        Try
            Using New TestBed.DialogDriver(Sub(f As Form)
                                               If TypeOf f Is frmDisclaimer Then
                                                   ' Pumps messages for four seconds while the
                                                   ' disclaimer is up. A splash screen still visible
                                                   ' after that counts as not giving way.
                                                   Dim until As Date = Now.AddSeconds(4)
                                                   While Now < until
                                                       Application.DoEvents()
                                                       Threading.Thread.Sleep(20)
                                                   End While
                                                   splashShown = Application.OpenForms.OfType(Of frmSplash3)().Any(Function(s) s.Visible)
                                                   TestBed.Find(Of CheckBox)(f, "chkAccept").Checked = True
                                                   TestBed.Find(Of Button)(f, "btnContinue").PerformClick()
                                               End If
                                           End Sub)
                tb = Start()
            End Using
            Assert.That(splashShown, [Is].False)
        Finally
            Options.getInstance("", True).ShowDisclaimerAtStartup = False
            Options.getInstance("", True).save()
            If tb IsNot Nothing Then tb.Dispose()
        End Try
    End Sub

    <Test>
    Public Sub EachStartLanguageFindsItsArchiveAndViews()
        Dim op As Options = Options.getInstance("", True)
        ' The three option values are saved first so the Finally block can put them back.
        Dim archivePath As String = op.ArchiveIndexDbPath, archiveName As String = op.ArchiveIndexDbFileName, views As String = op.PreMadeViewsNameAndPath
        Try
            op.ArchiveIndexDbPath = Path.Combine(Options.StartupPath, "Admin/DBs/")
            ' Selects each of the first five languages in the startup selector, indices 0 through
            ' 4.
            For language As Integer = 0 To 4
                Using selector As New frmLanguageSelector
                    TestBed.Find(Of ComboBox)(selector, "ComboBoxAvailableLanguages").SelectedIndex = language
                    TestBed.Find(Of Button)(selector, "btnSelectLangauge").PerformClick()
                End Using
                ' After each choice, the archive index database named by the options must open
                ' without throwing, and the pre-made views file must exist.
                Assert.DoesNotThrow(Sub() Call New ProjectManager2.ArchiveIndexDB(op.ArchiveIndexDbPath, op.ArchiveIndexDbFileName).ToString())
                Assert.That(File.Exists(op.PreMadeViewsNameAndPath), [Is].True, op.PreMadeViewsNameAndPath)
            Next
        Finally
            ' Resets the culture, tutorials folder, startup language and archive and views paths
            ' to their English values and saves them, so later tests start as before this one.
            StringUtilities.ci = New Globalization.CultureInfo("en-CA")
            Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
            Options.Defaults.tutorialsDirectory = "Tutorials\"
            op.StartupLanguage = "english"
            op.ArchiveIndexDbPath = archivePath
            op.ArchiveIndexDbFileName = archiveName
            op.PreMadeViewsNameAndPath = views
            op.save()
        End Try
    End Sub

End Class
