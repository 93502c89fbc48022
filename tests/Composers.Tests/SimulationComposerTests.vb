' The simulation, stand initialization and run composers of 047, as the toolbox's composer panel shows them.
Imports NUnit.Framework
Imports SimulationComposer.SimulationComposer

<TestFixture()> Public Class SimulationComposerTests
    Inherits ProjectFixture

    ''' <summary>
    ''' Adding a stand initialization must create one project row linked to growth scenario 1 and
    ''' one archive index row that points back at it; a later rename must reach both.
    ''' </summary>
    <Test()> Public Sub StandInitializationIsComposedAndIndexed()
        Dim stand As FrmStand = FrmStand.getInstance()
        Host(stand)
        Click(stand, "ButtonAddNew")
        Dim rows As DataTable = Query(dbFile, "SELECT * FROM tblStandInitialization")
        Assert.AreEqual(1, rows.Rows.Count)
        Dim id As Integer = CInt(rows.Rows(0)("StandInitID"))
        Assert.AreEqual(1, CInt(rows.Rows(0)("RunGrowthScenarioID")))
        ' The archive row is found through InputDBID 1 and the project's own StandInitID, which is
        ' stored as InputStandInitializationID.
        Assert.AreEqual(1, Query(archiveFile, "SELECT * FROM tblStandInitialization WHERE InputDBID = 1 AND InputStandInitializationID = " & id).Rows.Count)

        Find(Of TextBox)(stand, "txtName").Text = "Spruce stands"
        Click(stand, "ButtonSave")
        ' No WHERE clause is needed on the project side because the table holds only the one row
        ' asserted above.
        Assert.AreEqual("Spruce stands", Query(dbFile, "SELECT Name FROM tblStandInitialization").Rows(0)(0))
        Assert.AreEqual("Spruce stands", Query(archiveFile, "SELECT Name FROM tblStandInitialization WHERE InputStandInitializationID = " & id).Rows(0)(0))
    End Sub

    <Test()> Public Sub RunIsComposedWithItsLength()
        Dim run As FrmRun = FrmRun.getInstance()
        Host(run)
        Click(run, "ButtonAddNew")
        Dim rows As DataTable = Query(dbFile, "SELECT * FROM tblRunTable")
        Assert.AreEqual(1, rows.Rows.Count)
        Dim id As Integer = CInt(rows.Rows(0)("RunID"))
        Assert.AreEqual(1, CInt(rows.Rows(0)("RunDisturbanceScenarioID")))

        Find(Of TextBox)(run, "txtName").Text = "Base run"
        ' NumericUpDown.Value is Decimal, so 120 is widened implicitly; the run length lands in
        ' tblRunTableDetails keyed by RunID, not in tblRunTable.
        Find(Of NumericUpDown)(run, "nudRunLength").Value = 120
        Click(run, "ButtonSave")
        Assert.AreEqual("Base run", Query(dbFile, "SELECT Name FROM tblRunTable").Rows(0)(0))
        Assert.AreEqual(120, CInt(Query(dbFile, "SELECT RunLength FROM tblRunTableDetails WHERE RunID = " & id).Rows(0)(0)))
        ' The archived copy of the run is located the same way as the stand initialization,
        ' through InputDBID and InputCBMRunID.
        Dim archived As DataTable = Query(archiveFile, "SELECT Name, Status FROM tblCBMRun WHERE InputDBID = 1 AND InputCBMRunID = " & id)
        Assert.AreEqual("Base run", archived.Rows(0)("Name"))
    End Sub

    <Test()> Public Sub SimulationJoinsAStandInitializationAndARun()
        ' A stand initialization and a run are created first because the archived simulation row
        ' is checked below by joining to both of them.
        Host(FrmStand.getInstance())
        Click(FrmStand.getInstance(), "ButtonAddNew")
        Host(FrmRun.getInstance())
        Click(FrmRun.getInstance(), "ButtonAddNew")
        Dim sim As FrmSim = FrmSim.getInstance()
        Host(sim)
        Click(sim, "ButtonAddNew")
        Dim rows As DataTable = Query(dbFile, "SELECT * FROM tblSimulation")
        Assert.AreEqual(1, rows.Rows.Count)
        Dim id As Integer = CInt(rows.Rows(0)("SimulationID"))
        ' The inner joins return a row only when the simulation's archived run and stand
        ' initialization rows both exist, so one row with matching input IDs proves both links.
        ' The nested parentheses are the form Access SQL requires for more than one join.
        Dim archived As DataTable = Query(archiveFile, "SELECT s.Status, r.InputCBMRunID, t.InputStandInitializationID FROM (tblSimulation s INNER JOIN tblCBMRun r ON s.CBMRunID = r.CBMRunID) INNER JOIN tblStandInitialization t ON s.StandInitializationID = t.StandInitializationID WHERE s.InputDBID = 1 AND s.InputSimulationID = " & id)
        Assert.AreEqual(1, archived.Rows.Count)
        Assert.AreEqual(rows.Rows(0)("RunID"), archived.Rows(0)("InputCBMRunID"))
        Assert.AreEqual(rows.Rows(0)("StandInitID"), archived.Rows(0)("InputStandInitializationID"))
        ' The stored integer status is cast to ScheduleStatus so the new simulation is checked to
        ' be queued for processing.
        Assert.AreEqual(ArchiveIndexDataset.Utilities.ScheduleStatus.QueuedForProcessing, CType(CInt(archived.Rows(0)("Status")), ArchiveIndexDataset.Utilities.ScheduleStatus))
    End Sub


    ''' <summary>
    ''' Items are matched on their ToString text, so this works whatever object type the combo
    ''' holds. With several matches the last one is kept; with none the selection is left unchanged.
    ''' DoEvents lets the selection handlers run before the caller goes on.
    ''' </summary>
    Private Shared Sub Choose(ByVal combo As ComboBox, ByVal text As String)
        For Each item As Object In combo.Items
            If item.ToString() = text Then combo.SelectedItem = item
        Next
        Application.DoEvents()
    End Sub

    ' Opens the run's merging options, takes the given steps there, saves and closes them.
    Private Sub EditMerging(ByVal run As FrmRun, ByVal steps As Action(Of Form))
        ' The dialog steps are registered before the click because a modal dialog keeps the click
        ' from returning until the dialog is closed; closing it after buttonSave ends that wait.
        WhenModalOpens(Sub(dialog)
                           steps(dialog)
                           Click(dialog, "buttonSave")
                           dialog.Close()
                       End Sub)
        Click(run, "ButtonMerging")
    End Sub

    <Test()> Public Sub RunMergingOptionsAndCriteria()
        Dim run As FrmRun = FrmRun.getInstance()
        Host(run)
        Click(run, "ButtonAddNew")
        Dim id As Integer = CInt(Query(dbFile, "SELECT RunID FROM tblRunTable").Rows(0)(0))
        EditMerging(run, Sub(dialog)
                             Click(dialog, "buttonNewAttributeAssumption")
                             ' In this project the classifier category and the Species field are
                             ' stored as CategoryID 3 and FieldID 101, as asserted below.
                             Choose(Find(Of ComboBox)(dialog, "comboBoxAttributeCategory"), "classifier")
                             Choose(Find(Of ComboBox)(dialog, "comboBoxAttributeField"), "Species")
                             Find(Of CheckBox)(dialog, "checkBoxBiasedMerging").Checked = False
                             Find(Of TextBox)(dialog, "textBoxMaxMergeCandidates").Text = "50"
                             Find(Of TextBox)(dialog, "textBoxSmallAreaCriteria").Text = "0.5"
                         End Sub)
        Dim details As DataTable = Query(dbFile, "SELECT * FROM tblRunTableDetails WHERE RunID = " & id)
        Assert.IsFalse(CBool(details.Rows(0)("BiasedSVOMerging")))
        Assert.AreEqual(50, CInt(details.Rows(0)("MaxNumMergeCandidates")))
        Assert.AreEqual(0.5, CDbl(details.Rows(0)("SmallAreaSVOCriteria")), 0.000001)
        ' The criteria are reached through the attribute assumption ID saved on the run's details
        ' row.
        Dim attributes As DataTable = Query(dbFile, "SELECT CategoryID, FieldID FROM tblSVOMergingAttributeLookup WHERE MergingAttributeAssumptionID = " & CInt(details.Rows(0)("SVOMergingAttributeAssumptionID")))
        Assert.AreEqual(1, attributes.Rows.Count)
        Assert.AreEqual(3, CInt(attributes.Rows(0)("CategoryID")))
        Assert.AreEqual(101, CInt(attributes.Rows(0)("FieldID")))
    End Sub

    ''' <summary>
    ''' Adding and then deleting each kind of criterion before saving must leave both lookup tables
    ''' empty, so deleted new criteria are never written.
    ''' </summary>
    <Test()> Public Sub MergingCriterionAddedThenDeletedIsNotSaved()
        Dim run As FrmRun = FrmRun.getInstance()
        Host(run)
        Click(run, "ButtonAddNew")
        EditMerging(run, Sub(dialog)
                             Click(dialog, "buttonNewAttributeAssumption")
                             Click(dialog, "buttonDeleteAttributeAssumption")
                             Click(dialog, "buttonNewToleranceAssumption")
                             Click(dialog, "buttonDeleteToleranceAssumption")
                         End Sub)
        Assert.AreEqual(0, Query(dbFile, "SELECT * FROM tblSVOMergingAttributeLookup").Rows.Count)
        Assert.AreEqual(0, Query(dbFile, "SELECT * FROM tblSVOMergingToleranceLookup").Rows.Count)
    End Sub

    <Test()> Public Sub MergingOptionsSurviveReopeningAndCriteriaEdits()
        Dim run As FrmRun = FrmRun.getInstance()
        Host(run)
        Click(run, "ButtonAddNew")
        Dim id As Integer = CInt(Query(dbFile, "SELECT RunID FROM tblRunTable").Rows(0)(0))
        EditMerging(run, Sub(dialog)
                             Choose(Find(Of ComboBox)(dialog, "comboBoxSmallSVOOption"), "ForceMerge")
                             Find(Of CheckBox)(dialog, "checkBoxBiasedMerging").Checked = False
                             Click(dialog, "buttonNewAttributeAssumption")
                         End Sub)
        ' Reopening and saving with no changes must keep the earlier options; ZeroAreaSVOOption 1
        ' is what the ForceMerge choice was stored as.
        EditMerging(run, Sub(dialog)
                         End Sub)
        Dim details As DataTable = Query(dbFile, "SELECT * FROM tblRunTableDetails WHERE RunID = " & id)
        Assert.IsFalse(CBool(details.Rows(0)("BiasedSVOMerging")))
        Assert.AreEqual(1, CInt(details.Rows(0)("ZeroAreaSVOOption")))
    End Sub
End Class
