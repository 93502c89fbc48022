' Project jobs: the new-project wizard and the Project Manager panel, driven through their buttons.
Imports System.IO
Imports System.Data.OleDb
Imports NUnit.Framework
Imports Toolbox
Imports ProjectManager2
Imports [Global]

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ProjectManagerTests

    Private _tb As frmToolbox

    <TearDown>
    Public Sub CloseWindow()
        If _tb Is Nothing OrElse _tb.IsDisposed Then Return
        If CType(TestBed.Member(_tb, "mnuClose"), TD.SandBar.MenuButtonItem).Enabled Then TestBed.Click(_tb, "mnuClose")
        _tb.Dispose()
    End Sub

    Private Function StartWith(ByVal db As String, Optional ByVal closeProject As Boolean = False) As frmProjectManager
        _tb = New frmToolbox(db)
        _tb.Show()
        If closeProject Then TestBed.Click(_tb, "mnuClose")
        TestBed.Click(_tb, "mnuProjManager")
        Application.DoEvents()
        Return CType(TestBed.Member(_tb, "_frmProjManager"), frmProjectManager)
    End Function

    Private Shared Function Listed(ByVal list As ListBox, ByVal name As String) As Project
        Return list.Items.Cast(Of Project)().FirstOrDefault(Function(p) p.ToString() = name)
    End Function

    Private Shared Function InArchive(ByVal mdbName As String) As Integer
        ArchiveIndexDataset.Utilities.DoRefreshAll()
        Return ArchiveIndexDataset.InputDBForm.Table.Select("Name = '" & mdbName & "'").Length
    End Function

    <Test>
    Public Sub NewProjectWizardCreatesAndOpensTheProject()
        ' The toolbox starts with an empty path here, so no project is open until the wizard
        ' creates one.
        _tb = New frmToolbox("")
        _tb.Show()
        Dim location As String = Path.Combine(TestBed.Work, "WizardNew")
        ' The driver fills in the wizard as soon as it appears and presses OK; the modal dialog's
        ' message loop keeps the driver's timer ticking while mnuNewProj's click is still running.
        Using New TestBed.DialogDriver(Sub(f As Form)
                                           If TypeOf f Is frmNewProject Then
                                               TestBed.Find(Of TextBox)(f, "txtName").Text = "Wizard"
                                               TestBed.Find(Of TextBox)(f, "txtLocation").Text = location
                                               TestBed.Find(Of Button)(f, "btnOK").PerformClick()
                                           End If
                                       End Sub, _tb)
            TestBed.Click(_tb, "mnuNewProj")
        End Using
        ' The wizard makes a subfolder named after the project under the chosen location and puts
        ' both the .mdb and the .cbmproj inside it.
        Assert.That(File.Exists(Path.Combine(location, "Wizard/Wizard.mdb")), [Is].True)
        Assert.That(File.Exists(Path.Combine(location, "Wizard/Wizard.cbmproj")), [Is].True)
        ' Exactly one archive row must carry the new database's file name, so the project is
        ' indexed once and not twice.
        Assert.That(InArchive("Wizard.mdb"), [Is].EqualTo(1))
        Assert.That(Path.GetFileName(Options.getInstance("", True).ProjectFile), [Is].EqualTo("Wizard.cbmproj"))
    End Sub

    <Test>
    Public Sub AStandLevelProjectFromTheNewProjectWindowOpensAsListed()
        _tb = New frmToolbox("")
        _tb.Show()
        ' Messages is cleared so that the final assertion sees only what this test adds.
        Messages.Clear()
        Using New TestBed.DialogDriver(Sub(f As Form)
                                           If TypeOf f Is frmNewProject Then
                                               Find(Of TextBox)(f, "txtName").Text = "StandLevel"
                                               Find(Of TextBox)(f, "txtLocation").Text = Path.Combine(TestBed.Work, "StandLevelNew")
                                               ' The window lists the templates beside the running executable; under the test runner, those of bin/.
                                               Dim template = Interfaces.PluginServices.FindPlugins(Options.StartupPath, "Interfaces.IDBCreate").Single(Function(p) p.Name = "Stand Level Project Creator")
                                               With Find(Of ListView)(f, "lvProjectTemplates").Items.Add(template.Name)
                                                   .Tag = template
                                                   .Selected = True
                                               End With
                                               ' OK is posted with BeginInvoke so that this Tick
                                               ' callback returns before the click opens the stand
                                               ' level wizard; that wizard's forms are then
                                               ' answered on later ticks.
                                               f.BeginInvoke(New Action(AddressOf Find(Of Button)(f, "btnOK").PerformClick))
                                           ElseIf f.Name = "frmMain" Then
                                               ' The seven steps are also posted, so the driver is
                                               ' not blocked while each step form opens and closes.
                                               f.BeginInvoke(New Action(Sub() ThroughTheSevenSteps(f)))
                                           ElseIf f.Name = "frmStepSummary" Then
                                               Find(Of Button)(f, "btnDone").PerformClick()
                                           ElseIf f.GetType().Name = "MessageBoxForm" Then
                                               ' Each message box raised during creation is
                                               ' answered Yes.
                                               Answer(f, DialogResult.Yes)
                                           End If
                                       End Sub, _tb)
            TestBed.Click(_tb, "mnuNewProj")
        End Using
        Assert.That(Path.GetFileName(Options.getInstance("", True).ProjectFile), [Is].EqualTo("StandLevel.cbmproj"))
        ' The project must open directly, without the prompt that asks to add it to the list and
        ' open it.
        Assert.That(Messages, Has.No.Member(StringUtilities.GetStringResource("TBaddProjectToListAndOpenPrompt")))
    End Sub

    ''' <summary>The wizard's steps as a user takes them: Spruce, one forest stand, the rest as offered.</summary>
    Private Shared Sub ThroughTheSevenSteps(ByVal main As Form)
        ' Looks up a step form by its Name among the visible open forms; Single throws if the step
        ' is not showing, or if two are.
        Dim stepForm As Func(Of String, Form) = Function(name) Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Name = name AndAlso f.Visible)
        Find(Of Button)(main, "btnNext").PerformClick()
        Dim species As ListBox = Find(Of ListBox)(stepForm("frmStep1"), "lbDefaultSpecies")
        ' Spruce is chosen by its displayed text, not by its index, because GetItemText gives the
        ' text the list box shows.
        species.SelectedIndex = Enumerable.Range(0, species.Items.Count).Single(Function(i) species.GetItemText(species.Items(i)) = "Spruce")
        Find(Of Button)(stepForm("frmStep1"), "btnSelectSpecies").PerformClick()
        Find(Of Button)(stepForm("frmStep1"), "btnNextStep1").PerformClick()
        Find(Of Button)(stepForm("frmStep2"), "btnNextStep2").PerformClick()
        Dim s3 As Form = stepForm("frmStep3")
        ' selFT is set through late binding on CObj because clucFTC is reached as a plain Control
        ' here; the value is built from "?,Spruce," plus a resource string.
        CObj(Find(Of Control)(s3, "clucFTC")).selFT = "?,Spruce," & StringUtilities.GetStringResource("SLPCForestOnlyClassifierValue")
        Find(Of TextBox)(s3, "txtStandAge").Text = "20"
        Find(Of TextBox)(s3, "txtStandArea").Text = "100"
        Find(Of Button)(s3, "btnSetStand").PerformClick()
        ' Step 3 is clicked again here after btnSetStand. Each Next click shows the following step
        ' form, and DoEvents lets it become visible before the next iteration's stepForm lookup.
        For Each s As Integer In {3, 4, 5, 6, 7}
            Find(Of Button)(stepForm("frmStep" & s), "btnNextStep" & s).PerformClick()
            Application.DoEvents()
        Next
    End Sub

    <Test>
    Public Sub ProjectManagerListsConnectedProjectsAndFindsOthersOnDisk()
        ' The project is left open here, so the database should appear under the connected
        ' projects as soon as the panel shows.
        Dim pm As frmProjectManager = StartWith(TestBed.NewInputDb("Listed"))
        Assert.That(CType(TestBed.Member(_tb, "dcProjectManager"), TD.SandDock.DockControl).IsOpen, [Is].True)
        Assert.That(Listed(TestBed.Find(Of ListBox)(pm, "lstConnecteds"), "Listed"), [Is].Not.Null)

        Dim other As String = TestBed.NewInputDb("OnDisk")
        Dim folders As ComboBox = TestBed.Find(Of ComboBox)(pm, "cmbProjPath")
        ' The folder must be in the combo's items before SelectedItem can pick it; the assertion
        ' below expects that selecting it fills lstDisconnecteds with the projects found on disk
        ' there.
        folders.Items.Add(Path.GetDirectoryName(other))
        folders.SelectedItem = Path.GetDirectoryName(other)
        Assert.That(Listed(TestBed.Find(Of ListBox)(pm, "lstDisconnecteds"), "OnDisk"), [Is].Not.Null)
    End Sub

    <Test>
    Public Sub CopyRenameAndDeleteKeepFilesAndArchiveInStep()
        Dim db As String = TestBed.NewInputDb("CopyRenameDelete")
        ' The project is closed first so that the manager can copy, rename and delete its files.
        Dim pm As frmProjectManager = StartWith(db, True)
        Dim connected As ListBox = TestBed.Find(Of ListBox)(pm, "lstConnecteds")
        Dim copyTo As String = Path.Combine(TestBed.Work, "Copies")
        Directory.CreateDirectory(copyTo)
        ' The toolbox and the manager's own form are passed to be ignored, so only dialogs opened
        ' by the buttons reach this handler; every other dialog gets its Yes or OK pressed.
        Using New TestBed.DialogDriver(Sub(f As Form)
                                           If TypeOf f Is frmCopy Then
                                               TestBed.Find(Of TextBox)(f, "txtTo").Text = copyTo
                                               TestBed.Find(Of Button)(f, "btnOK").PerformClick()
                                           ElseIf TypeOf f Is frmRename Then
                                               TestBed.Find(Of TextBox)(f, "txtNewName").Text = "Renamed"
                                               TestBed.Find(Of Button)(f, "btnRename").PerformClick()
                                           Else
                                               TestBed.Press(f, "Yes", "OK")
                                           End If
                                       End Sub, _tb, pm.FindForm())
            connected.SelectedItem = Listed(connected, "CopyRenameDelete")
            TestBed.Find(Of Button)(pm, "btnCopy").PerformClick()
            ' The wildcard matches any file name ending in "CopyRenameDelete.mdb", so the copy may
            ' carry a prefix; exactly one such file must exist.
            Dim copies() As String = Directory.GetFiles(copyTo, "*CopyRenameDelete.mdb")
            Assert.That(copies.Length, [Is].EqualTo(1))
            ' The copy's project file sits next to it and has the same base name.
            Assert.That(File.Exists(Path.ChangeExtension(copies(0), ".cbmproj")), [Is].True)
            Assert.That(InArchive(Path.GetFileName(copies(0))), [Is].EqualTo(1))

            ' Clearing first makes the reassignment a real change of selection before the next
            ' button is used.
            connected.ClearSelected()
            connected.SelectedItem = Listed(connected, "CopyRenameDelete")
            TestBed.Find(Of Button)(pm, "btnRename").PerformClick()
            ' A rename keeps the folder and changes only the file name; the old .mdb must be gone
            ' and the archive must list the new name once.
            Assert.That(File.Exists(Path.Combine(Path.GetDirectoryName(db), "Renamed.mdb")), [Is].True)
            Assert.That(File.Exists(db), [Is].False)
            Assert.That(InArchive("Renamed.mdb"), [Is].EqualTo(1))

            connected.ClearSelected()
            connected.SelectedItem = Listed(connected, "Renamed")
            ' The list is focused before Delete, as a user's click on it would leave it.
            connected.Focus()
            TestBed.Find(Of Button)(pm, "btnDelete").PerformClick()
        End Using
        ' After the delete, neither the file nor its archive row remains.
        Assert.That(File.Exists(Path.Combine(Path.GetDirectoryName(db), "Renamed.mdb")), [Is].False)
        Assert.That(InArchive("Renamed.mdb"), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub DisconnectAndConnectMoveTheProjectBetweenLists()
        Dim pm As frmProjectManager = StartWith(TestBed.NewInputDb("MovedBetweenLists"), True)
        Dim connected As ListBox = TestBed.Find(Of ListBox)(pm, "lstConnecteds")
        Dim disconnected As ListBox = TestBed.Find(Of ListBox)(pm, "lstDisconnecteds")
        connected.SelectedItem = Listed(connected, "MovedBetweenLists")
        TestBed.Find(Of Button)(pm, "btnDisconnect").PerformClick()
        Assert.That(Listed(disconnected, "MovedBetweenLists"), [Is].Not.Null)
        ' Disconnecting removes the archive row (count 0); connecting adds it back (count 1).
        Assert.That(InArchive("MovedBetweenLists.mdb"), [Is].EqualTo(0))

        disconnected.SelectedItem = Listed(disconnected, "MovedBetweenLists")
        TestBed.Find(Of Button)(pm, "btnConnect").PerformClick()
        Assert.That(Listed(connected, "MovedBetweenLists"), [Is].Not.Null)
        Assert.That(InArchive("MovedBetweenLists.mdb"), [Is].EqualTo(1))
    End Sub

    <Test>
    Public Sub ProjectInfoShowsPathsSimulationStandInitAndRun()
        Dim db As String = TestBed.NewInputDb("ProjectInfo")
        ' One run, one stand initialization and one simulation are inserted, and the simulation
        ' refers to both through RunID 1 and StandInitID 1.
        Insert(db, "tblRunTable", {"RunID", "Name", "Description"}, 1, "ProjectInfo run", "")
        Insert(db, "tblStandInitialization", {"StandInitID", "Name", "Description"}, 1, "ProjectInfo stand init", "")
        Insert(db, "tblSimulation", {"SimulationID", "Name", "Description", "RunID", "StandInitID", "NumberOfYearsInTimestep", "RulesVersionID", "ResultsDBName", "ResultsDBPath"}, 1, "ProjectInfo simulation", "", 1, 1, 1, 1, "", "")
        ' Values are copied out while the dialog is open, because its controls are gone after
        ' btnDone closes it.
        Dim shown As New Dictionary(Of String, String)
        ' No forms are ignored here, because the toolbox is created inside the Using block; forms
        ' other than the info dialog only get top-level Yes or OK buttons pressed.
        Using New TestBed.DialogDriver(Sub(f As Form)
                                           If TypeOf f Is frmProjInfo Then
                                               shown("path") = TestBed.Find(Of TextBox)(f, "txtInputDBPathnName").Text
                                               shown("simulation") = TestBed.Find(Of ComboBox)(f, "cmbSimNames").Text
                                               shown("stand") = TestBed.Find(Of TextBox)(f, "txtStandInit").Text
                                               shown("run") = TestBed.Find(Of TextBox)(f, "txtCBMRun").Text
                                               TestBed.Find(Of Button)(f, "btnDone").PerformClick()
                                           Else
                                               TestBed.Press(f, "Yes", "OK")
                                           End If
                                       End Sub)
            Dim pm As frmProjectManager = StartWith(db, True)
            Dim connected As ListBox = TestBed.Find(Of ListBox)(pm, "lstConnecteds")
            connected.SelectedItem = Listed(connected, "ProjectInfo")
            connected.Focus()
            Application.DoEvents()
            ' The context menu item is clicked through its Strip member, as TestBed.Click does for
            ' menu items.
            CType(TestBed.Member(TestBed.Member(pm, "cmuProjectInfo"), "Strip"), ToolStripItem).PerformClick()
        End Using
        ' Backslashes are replaced before comparing so that the shown path matches the form of the
        ' path NewInputDb returned.
        Assert.That(shown("path").Replace("\", "/"), [Is].EqualTo(db))
        Assert.That(shown("simulation"), [Is].EqualTo("ProjectInfo simulation"))
        Assert.That(shown("stand"), [Is].EqualTo("ProjectInfo stand init"))
        Assert.That(shown("run"), [Is].EqualTo("ProjectInfo run"))
    End Sub

    <Test>
    Public Sub ProjectStatus_RecordsUsedByACompletedRunBecomeNonEditable()
        Dim db As String = TestBed.NewInputDb("StatusLock")
        ' Run 1 uses growth scenario 3 and DM scenario 2; the lookups chain 3 to SPU group 5, 2 to
        ' DM group 6, and group 6's association to matrix 7.
        Insert(db, "tblRunTable", {"RunID", "Name", "RunGrowthScenarioID", "RunClimateScenarioID", "RunBiomassConversionScenarioID", "RunBiomassTurnoverScenarioID", "RunDOMTurnoverScenarioID", "RunDMScenarioID", "RunDisturbanceScenarioID"}, 1, "run", 3, 1, 1, 1, 1, 2, 1)
        Insert(db, "tblRunGrowthScenarioLookup", {"RunGrowthScenarioID", "SPUGroupGrowthScenarioID", "SPUID"}, 3, 5, 1)
        Insert(db, "tblRunDMScenarioLookup", {"RunDMScenarioID", "SPUGroupDMScenarioID", "SPUID", "DistTypeID"}, 2, 6, 1, 1)
        Insert(db, "tblDMAssociation", {"SPUGroupDMScenarioID", "DistTypeID", "DMID", "AnnualOrder", "Name"}, 6, 1, 7, 1, "association")
        ' The options are pointed at the test database so that the generated dataset refreshed
        ' below reads these rows.
        Dim op As Options = Options.getInstance("", True)
        op.InputDbPath = Path.GetDirectoryName(db)
        op.InputDbFileName = Path.GetFileName(db)
        Dim archiveRunId As Integer
        Try
            ' A Done run is added to the archive with 4343 as its sixth argument, the same value
            ' then handed to updateProjectStatus; archiveRunId is read afterwards as the run's
            ' archive id.
            ArchiveIndexDataset.CbmRunController.AddRow(archiveRunId, "run", "", "test", 1, 4343, CInt(ArchiveIndexDataset.Utilities.ScheduleStatus.Done), 1, 1, Now, Now)
            GeneratedDataset.RefreshAll.DoRefreshAll()
            ProjectStatus.ProjectStatus.updateProjectStatus(4343)

            Assert.That(ProjectStatus.ProjectStatus.isRunEditable(archiveRunId), [Is].False)
            ' Every record on the chain from the completed run is locked, while ids 4 and 8, which
            ' no run uses, stay editable.
            Assert.That(ProjectStatus.ProjectStatus.isRunGrowthAssumptionEditable(3), [Is].False)
            Assert.That(ProjectStatus.ProjectStatus.isSPUGroupGrowthAssumptionEditable(5), [Is].False)
            Assert.That(ProjectStatus.ProjectStatus.isSPUGroupDMAssumptionEditable(6), [Is].False)
            Assert.That(ProjectStatus.ProjectStatus.isDisturbanceMatrixEditable(7), [Is].False)
            Assert.That(ProjectStatus.ProjectStatus.isRunGrowthAssumptionEditable(4), [Is].True)
            Assert.That(ProjectStatus.ProjectStatus.isDisturbanceMatrixEditable(8), [Is].True)
        Finally
            ' The archive row is removed and the options are reset to the template database, so
            ' later tests do not see this run or this database.
            ArchiveIndexDataset.CbmRunController.DeleteRow(archiveRunId)
            op.InputDbPath = op.InputDbTemplatePath
            op.InputDbFileName = op.InputDbTemplateFileName
            GeneratedDataset.RefreshAll.DoRefreshAll()
        End Try
    End Sub

    <Test>
    Public Sub NewProjectWizardRefusesANameThatIsTaken()
        Dim location As String = Path.Combine(TestBed.Work, "TakenLocation")
        Directory.CreateDirectory(Path.Combine(location, "Taken"))
        ' A database already sits where the wizard would create "Taken", which makes the name
        ' unavailable.
        File.Copy(Path.Combine(Options.StartupPath, "Admin/DBs/InputDB_Template.mdb"), Path.Combine(location, "Taken/Taken.mdb"))
        _tb = New frmToolbox("")
        _tb.Show()
        Dim stillOpen As Boolean
        Using New TestBed.DialogDriver(Sub(f As Form)
                                           If TypeOf f Is frmNewProject Then
                                               TestBed.Find(Of TextBox)(f, "txtName").Text = "Taken"
                                               TestBed.Find(Of TextBox)(f, "txtLocation").Text = location
                                               ' The clicks are posted so that they run after this
                                               ' handler returns. Visibility is read right after
                                               ' OK, and Cancel then closes the wizard so that the
                                               ' menu click can finish.
                                               f.BeginInvoke(New Action(Sub()
                                                                            TestBed.Find(Of Button)(f, "btnOK").PerformClick()
                                                                            stillOpen = f.Visible
                                                                            TestBed.Find(Of Button)(f, "btnCancel").PerformClick()
                                                                        End Sub))
                                           Else
                                               ' Any other dialog, such as a refusal message, has
                                               ' every one of its top-level buttons clicked.
                                               For Each b As Button In f.Controls.OfType(Of Button)()
                                                   b.PerformClick()
                                               Next
                                           End If
                                       End Sub, _tb)
            TestBed.Click(_tb, "mnuNewProj")
        End Using
        ' The wizard must stay open after OK and leave no project file, archive row or open
        ' project behind.
        Assert.That(stillOpen, [Is].True)
        Assert.That(File.Exists(Path.Combine(location, "Taken/Taken.cbmproj")), [Is].False)
        Assert.That(InArchive("Taken.mdb"), [Is].EqualTo(0))
        Assert.That(Options.getInstance("", True).ProjectFile, [Is].Empty)
    End Sub

    <Test>
    Public Sub ReconnectingAProjectIndexesItsRecordsOnceAndTellsItsResultsDbItsSimulation()
        Dim db As String = TestBed.NewInputDb("Reconnect")
        ' The simulation has run: its results DB, made from the template, is named in the project.
        Dim results As String = Path.Combine(Path.GetDirectoryName(db), "Simulation.mdb")
        ' The results database is made from its template, and the simulation row below names it
        ' through ResultsDBName and ResultsDBPath.
        File.Copy(Path.Combine(Options.StartupPath, "Admin/DBs/RRDB_TemplateV4.mdb"), results)
        Insert(db, "tblRunTable", {"RunID", "Name", "Description"}, 1, "run", "")
        Insert(db, "tblStandInitialization", {"StandInitID", "Name", "Description"}, 1, "stand init", "")
        Insert(db, "tblSimulation", {"SimulationID", "Name", "Description", "RunID", "StandInitID", "NumberOfYearsInTimestep", "RulesVersionID", "ResultsDBName", "ResultsDBPath"}, 1, "simulation", "", 1, 1, 1, 4, "Simulation.mdb", Path.GetDirectoryName(db))
        Using New TestBed.DialogDriver(Sub(f As Form)
                                           ' Buttons are matched on their exact text, so a caption
                                           ' with an access-key ampersand would not be pressed
                                           ' here.
                                           For Each b As Button In f.Controls.OfType(Of Button)()
                                               If b.Text = "OK" OrElse b.Text = "Yes" Then b.PerformClick()
                                           Next
                                       End Sub)
            Dim pm As frmProjectManager = StartWith(db, True)
            Dim connected As ListBox = TestBed.Find(Of ListBox)(pm, "lstConnecteds")
            Dim disconnected As ListBox = TestBed.Find(Of ListBox)(pm, "lstDisconnecteds")
            connected.SelectedItem = Listed(connected, "Reconnect")
            TestBed.Find(Of Button)(pm, "btnDisconnect").PerformClick()
            disconnected.SelectedItem = Listed(disconnected, "Reconnect")
            TestBed.Find(Of Button)(pm, "btnConnect").PerformClick()
        End Using
        ArchiveIndexDataset.Utilities.DoRefreshAll()
        ' Single asserts that reconnecting leaves exactly one archive row for the database; its
        ' InputDBID then filters the child tables.
        Dim id As Object = ArchiveIndexDataset.InputDBForm.Table.Select("Name = 'Reconnect.mdb'").Single()("InputDBID")
        Assert.That(ArchiveIndexDataset.StandInitController.Table.Select("InputDBID = " & id.ToString).Length, [Is].EqualTo(1))
        Assert.That(ArchiveIndexDataset.CbmRunController.Table.Select("InputDBID = " & id.ToString).Length, [Is].EqualTo(1))
        Dim simulations() As DataRow = ArchiveIndexDataset.SimulationController.Table.Select("InputDBID = " & id.ToString)
        Assert.That(simulations.Length, [Is].EqualTo(1))
        ' The results DB's tblRunID must hold exactly one row, whose first column is the
        ' simulation's archive id.
        Assert.That(Query(results, "SELECT * FROM tblRunID").Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0))), [Is].EqualTo({CInt(simulations(0)("SimulationID"))}))
    End Sub

    <Test>
    Public Sub SavingASimulationWhoseInputDbIsGoneFailsAloud()
        Dim db As String = TestBed.NewInputDb("SaveGone")
        ' The simulation points at the scratch database by folder and file name.
        Dim sim As New Simulation(GeneratedDataset.SimulationAssumptionForm.Table, GeneratedDataset.StandInitializationForm.Table, GeneratedDataset.RunTableForm.Table, 0, "simulation", "", Path.GetDirectoryName(db), Path.GetFileName(db), 1, 1, "", "", 1, 1)
        ' The dataset's connection is closed so that the .mdb can be deleted while the Simulation
        ' object still refers to it.
        GeneratedDataset.Utilities.EnsureConnectionIsClosed()
        File.Delete(db)
        ' Save must throw rather than return quietly.
        Assert.That(Sub() sim.Save(), Throws.Exception)
    End Sub

    <Test>
    Public Sub RelocatingToAPlaceTheArchiveCannotIndexKeepsTheSource()
        Dim db As String = TestBed.NewInputDb("RelocateUnindexed")
        Dim pm As frmProjectManager = StartWith(db, True)
        Dim connected As ListBox = TestBed.Find(Of ListBox)(pm, "lstConnecteds")
        Dim moveTo As String = Directory.CreateDirectory(Path.Combine(TestBed.Work, "MoveTo")).FullName
        ' Two stale archive records for the destination: indexing the moved copy fails.
        For i As Integer = 1 To 2
            ' Both rows carry the same name and path that the moved file would have.
            Insert(Path.Combine(TestBed.Work, "ArchiveIndex_Beta_Install.mdb"), "tblInputDB", {"Name", "Path"}, "RelocateUnindexed.mdb", moveTo)
        Next
        Using New TestBed.DialogDriver(Sub(f As Form)
                                           If TypeOf f Is frmCopy Then
                                               TestBed.Find(Of TextBox)(f, "txtTo").Text = moveTo
                                               TestBed.Find(Of Button)(f, "btnOK").PerformClick()
                                           Else
                                               ' Only OK is pressed, which dismisses the messages
                                               ' the failed move reports.
                                               TestBed.Press(f, "OK")
                                           End If
                                       End Sub, _tb, pm.FindForm())
            connected.SelectedItem = Listed(connected, "RelocateUnindexed")
            TestBed.Find(Of Button)(pm, "btnMove").PerformClick()
        End Using
        ' When the move fails, the source file stays in place and the project stays in the
        ' connected list.
        Assert.That(File.Exists(db), [Is].True)
        Assert.That(Listed(connected, "RelocateUnindexed"), [Is].Not.Null)
    End Sub

    <Test>
    Public Sub ContextMenuOffersWhatTheButtonsOfferForTheSelectedProject()
        Dim pm As frmProjectManager = StartWith(TestBed.NewInputDb("Menu"), True)
        Dim connected As ListBox = TestBed.Find(Of ListBox)(pm, "lstConnecteds")
        connected.SelectedItem = Listed(connected, "Menu")
        For Each item As String In {"cmuOpen", "cmuRename", "cmuRelocate", "cmuCopyTo", "cmuDisconnect"}
            ' The item name is passed as the assertion message, so a failure names the disabled
            ' entry.
            Assert.That(CType(TestBed.Member(pm, item), TD.SandBar.MenuButtonItem).Enabled, [Is].True, item)
        Next
    End Sub

    <Test>
    Public Sub AdvancedViewKeepsTheFolderBrowserAndProgressInside()
        Dim pm As frmProjectManager = StartWith(TestBed.NewInputDb("Advanced"), True)
        Dim toggle As LinkLabel = TestBed.Find(Of LinkLabel)(pm, "llblAdvanceViewToggle")
        ' OnLinkClicked is protected, so it is called through reflection with the label's first
        ' link to toggle the view as a click would.
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(toggle, {New LinkLabelLinkClickedEventArgs(toggle.Links(0))})
        ' DoEvents lets the layout change from the toggle take effect before the bounds are
        ' measured.
        Application.DoEvents()
        ' Each control's right edge must fit inside its group box's client width, and the projects
        ' panel's bottom must fit inside the manager's client height.
        Assert.That(TestBed.Find(Of Button)(pm, "btnBrowseProjRoot").Right, [Is].LessThanOrEqualTo(TestBed.Find(Of GroupBox)(pm, "grbProjRoot").ClientSize.Width))
        Assert.That(TestBed.Find(Of ProgressBar)(pm, "pBar").Right, [Is].LessThanOrEqualTo(TestBed.Find(Of GroupBox)(pm, "grbPBar").ClientSize.Width))
        Assert.That(TestBed.Find(Of Panel)(pm, "pnlProjects").Bottom, [Is].LessThanOrEqualTo(pm.ClientSize.Height))
    End Sub

End Class
