' The climate and growth composers of 031 (run and SPU-group assumptions, the climate editor and the growth-curve assignment they open).
Imports NUnit.Framework
Imports AssumptionComposers

''' <summary>
''' Each test works a composer through its named buttons and controls and checks the rows that land
''' in the project DB. The fixture gives each test a fresh project, so fixed IDs such as SPU group 1
''' rest on the rows its script loads.
''' </summary>
<TestFixture()> Public Class ClimateGrowthTests
    Inherits ProjectFixture

    ''' <summary>
    ''' The steps share IDs. The SPU-group climate scenario saved first is then added to a run
    ''' climate scenario, opened in the climate editor and copied.
    ''' </summary>
    <Test()> Public Sub RunAndSpuGroupClimateAssumptions()
        Dim clm As FrmClimateAssumptionComposer = FrmClimateAssumptionComposer.getInstance()
        Host(clm)
        Click(clm, "btnAddSpuRc")
        Find(Of TextBox)(clm, "txtSpuRcName").Text = "Warm SPUs"
        Find(Of ComboBox)(clm, "cbSpuGrp").SelectedValue = CShort(1)
        Click(clm, "btnSaveSpuRc")
        Dim spuClm As DataTable = Query(dbFile, "SELECT SPUGroupClimateScenarioID, SPUGroupID FROM tblSPUGroupClimateScenario WHERE Name = 'Warm SPUs'")
        Assert.AreEqual(1, CInt(spuClm.Rows(0)("SPUGroupID")))
        Dim spuClmID As Integer = CInt(spuClm.Rows(0)(0))
        ' Saving the SPU-group scenario also writes one tblClimateEffects row for it.
        Assert.AreEqual(1, Query(dbFile, "SELECT * FROM tblClimateEffects WHERE SPUGroupClimateScenarioID = " & spuClmID).Rows.Count)

        Click(clm, "btnAddRc")
        Find(Of TextBox)(clm, "txtRcName").Text = "Warming"
        Click(clm, "btnSaveRc")
        Dim runClmID As Integer = CInt(Query(dbFile, "SELECT RunClimateScenarioID FROM tblRunClimateScenario WHERE Name = 'Warming'").Rows(0)(0))
        Dim available As ListBox = Find(Of ListBox)(clm, "lstAvaSpuGrpClms")
        ' The tabs holding the list are selected before its value is set, so the list is on screen
        ' as a user would see it.
        ShowTabOf(available)
        available.SelectedValue = spuClmID
        Click(clm, "btnAddAva")
        Dim lookup As DataTable = Query(dbFile, "SELECT SPUGroupClimateScenarioID, SPUID FROM tblRunClimateScenarioLookup WHERE RunClimateScenarioID = " & runClmID)
        Assert.AreEqual(spuClmID, CInt(lookup.Rows(0)(0)))
        ' The run lookup row records both the added scenario and SPUID 1.
        Assert.AreEqual(1, CInt(lookup.Rows(0)(1)))

        Dim opened As CeEvent = Nothing
        ' The handler keeps the event arguments so the assertion after the click can read which
        ' scenario the editor was asked to open. If the event is not raised, opened stays Nothing
        ' and the assertion fails.
        AddHandler clm.launchCeEvent, Sub(sender As Object, e As CeEvent) opened = e
        Dim groups As ListBox = Find(Of ListBox)(clm, "lstSpuGrpClms")
        ShowTabOf(groups)
        groups.SelectedValue = spuClmID
        Click(clm, "btnEdtClm")
        Assert.AreEqual(spuClmID, CInt(opened.sgsClimId))

        ' Counts entries of Error type in the shared LogJamCollection. Taking the count before the
        ' copy means errors logged earlier do not count against it.
        Dim errors As Func(Of Integer) = Function() Logger.LogJamCollection.GetInstance.Cast(Of Logger.LogJam)().Count(Function(lj) lj.Type = Logger.LogIcons.Error)
        Dim errorsBefore As Integer = errors()
        ' A climate row is added to the scenario before copying, so a single tblClimate row under
        ' the copy's ID shows the row was carried over.
        GeneratedDataset.ClimateForm.AddRow(spuClmID, 1, 500, 5)
        Click(clm, "btnCopySpuRc")
        ' The copy is found by a name ending in the original name while excluding the original's
        ' own ID.
        Dim copyID As Integer = CInt(Query(dbFile, "SELECT SPUGroupClimateScenarioID FROM tblSPUGroupClimateScenario WHERE Name LIKE '%Warm SPUs' AND SPUGroupClimateScenarioID <> " & spuClmID).Rows(0)(0))
        Assert.AreEqual(1, Query(dbFile, "SELECT * FROM tblClimateEffects WHERE SPUGroupClimateScenarioID = " & copyID).Rows.Count)
        Assert.AreEqual(1, Query(dbFile, "SELECT * FROM tblClimate WHERE SPUGroupClimateScenarioID = " & copyID).Rows.Count)
        Assert.AreEqual(errorsBefore, errors())
    End Sub

    <Test()> Public Sub RunClimateTreeShowsTheFirstRunClimateOfAProject()
        ' Lookup rows are deleted before the run climate scenarios they point to by
        ' RunClimateScenarioID, leaving the project with no run climate scenarios.
        Execute(dbFile, "DELETE FROM tblRunClimateScenarioLookup", "DELETE FROM tblRunClimateScenario")
        ' Reloads the shared dataset so the composer opens on the emptied tables.
        GeneratedDataset.RefreshAll.DoRefreshAll()
        Dim clm As FrmClimateAssumptionComposer = FrmClimateAssumptionComposer.getInstance()
        Host(clm)
        Click(clm, "btnAddRc")
        Find(Of TextBox)(clm, "txtRcName").Text = "Warming"
        Click(clm, "btnSaveRc")
        Dim trv As TreeView = Find(Of TreeView)(clm, "trvClm")
        Assert.AreEqual("Warming", trv.Nodes(0).Text)
        ' Checks that the first node is actually visible, not only present in the tree.
        Assert.IsTrue(trv.Nodes(0).IsVisible)
    End Sub

    ''' <summary>
    ''' Follows the climate pattern: save an SPU-group growth scenario, save a run growth scenario,
    ''' add the first to the second, then check the lookup row.
    ''' </summary>
    <Test()> Public Sub RunAndSpuGroupGrowthAssumptions()
        Dim gc As FrmGCAssumptionComposer = FrmGCAssumptionComposer.getInstance()
        Host(gc)
        Click(gc, "btnAddSgs")
        Find(Of TextBox)(gc, "txtSpuGcNameGcTab_2").Text = "Spruce SPUs"
        Find(Of ComboBox)(gc, "cbSpuGrpGcTab_2").SelectedValue = CShort(1)
        Click(gc, "btnSaveSgs")
        Dim sgs As DataTable = Query(dbFile, "SELECT SPUGroupGrowthScenarioID, SPUGroupID FROM tblSPUGroupGrowthScenario WHERE Name = 'Spruce SPUs'")
        Assert.AreEqual(1, CInt(sgs.Rows(0)("SPUGroupID")))
        Dim sgsID As Integer = CInt(sgs.Rows(0)(0))

        Click(gc, "btnAddRgc")
        Find(Of TextBox)(gc, "txtRgsNameGcTab_1").Text = "Managed growth"
        Click(gc, "btnSaveRgc")
        Dim rgsID As Integer = CInt(Query(dbFile, "SELECT RunGrowthScenarioID FROM tblRunGrowthScenario WHERE Name = 'Managed growth'").Rows(0)(0))
        Dim available As ListBox = Find(Of ListBox)(gc, "lstAvaSgs")
        ShowTabOf(available)
        available.SelectedValue = CShort(sgsID)
        Click(gc, "btnAddAva")
        Dim lookup As DataTable = Query(dbFile, "SELECT SPUGroupGrowthScenarioID, SPUID FROM tblRunGrowthScenarioLookup WHERE RunGrowthScenarioID = " & rgsID)
        Assert.AreEqual(sgsID, CInt(lookup.Rows(0)(0)))
        Assert.AreEqual(1, CInt(lookup.Rows(0)(1)))
    End Sub

    <Test()> Public Sub AssignGrowthCurvesToClassifierSets()
        Dim gc As FrmGCAssumptionComposer = FrmGCAssumptionComposer.getInstance()
        Host(gc)
        Dim groups As ListBox = Find(Of ListBox)(gc, "lstSpuGa")
        ShowTabOf(groups)
        groups.SelectedValue = CShort(1)
        ' The callback is registered before the click, because the click does not return while the
        ' modal dialog it opens is still showing. The callback answers Yes to the message box,
        ' presses btnUseDefault and closes the dialog.
        WhenModalOpens(Sub(dialog)
                           AnswerMessageBox(DialogResult.Yes)
                           Find(Of Button)(dialog, "btnUseDefault").PerformClick()
                           dialog.Close()
                       End Sub)
        Click(gc, "btnAssignGc")
        Dim assoc As DataTable = Query(dbFile, "SELECT ClassifierSetID, GCID FROM tblGCAssociation WHERE SPUGroupGrowthScenarioID = 1 AND GCID > 0 ORDER BY GCID")
        ' Group 1 should end up with two associations that have a GCID above zero, and the second
        ' of these, in GCID order, should be on classifier set 2.
        Assert.AreEqual(2, assoc.Rows.Count)
        Assert.AreEqual(2, CInt(assoc.Rows(1)("ClassifierSetID")))
        ' Also checks that the assignment control reports its changes as committed.
        Assert.IsTrue(ucGCE.ucGcAss.commited)
    End Sub

    <Test()> Public Sub GrowthCurveClassifierValuesStandUnderTheirClassifier()
        ' Adds a third classifier, Region, with the value North in classifier set 1. The grid is
        ' expected to gain a column named after that classifier.
        Execute(dbFile, "INSERT INTO tblClassifiers (ClassifierID, Name, RepdOrderDist, RepdOrderInd, RepdOrderSVOs) VALUES (3, 'Region', 2, 2, 2)", _
                "INSERT INTO tblClassifierValues (ClassifierID, ClassifierValueID, Description, Name) VALUES (3, 1, 'North', 'North')", _
                "INSERT INTO tblClassifierSetValues (ClassifierID, ClassifierSetID, ClassifierValueID) VALUES (3, 1, 1)")
        Dim rows As DataTable = GrowthCurveGridOfFirstGroup()
        Assert.AreEqual("Spruce", rows.Rows(0)("Species"))
        Assert.AreEqual("North", rows.Rows(0)("Region"))
    End Sub

    <Test()> Public Sub AGrowthCurveClassifierValueWithNoName_ShowsAsUnknownAndTheNextCurvesStillShow()
        ' Clearing the name of one classifier value should show "???" in that curve's row. The
        ' added GCID 2 association on set 2 must still show as the next row.
        Execute(dbFile, "UPDATE tblClassifierValues SET Name = NULL WHERE ClassifierID = 1 AND ClassifierValueID = 2", _
                "INSERT INTO tblGCAssociation (ClassifierSetID, GCID, SPUGroupGrowthScenarioID) VALUES (2, 2, 1)")
        Dim rows As DataTable = GrowthCurveGridOfFirstGroup()
        Assert.AreEqual(2, rows.Rows.Count)
        Assert.AreEqual("???", rows.Rows(0)("Species"))
        Assert.AreEqual("Aspen", rows.Rows(1)("Species"))
    End Sub

    ' The GC composer's growth-curve grid for SPU group 1, after the shared tables reload.
    Private Function GrowthCurveGridOfFirstGroup() As DataTable
        GeneratedDataset.RefreshAll.DoRefreshAll()
        Dim gc As FrmGCAssumptionComposer = FrmGCAssumptionComposer.getInstance()
        Host(gc)
        Dim groups As ListBox = Find(Of ListBox)(gc, "lstSpuGa")
        ShowTabOf(groups)
        ' Clearing the selection first means setting the value 1 counts as a change even when
        ' group 1 was already selected, so the grid reloads.
        groups.SelectedIndex = -1
        groups.SelectedValue = CShort(1)
        ' Lets pending window messages run before the grid's DataSource is read.
        Application.DoEvents()
        Return CType(Find(Of DataGrid)(gc, "dgGcTab_2").DataSource, DataTable)
    End Function
End Class
