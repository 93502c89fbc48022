' The disturbance and disturbance-matrix composers of 031, and the editors they open.
Imports NUnit.Framework
Imports AssumptionComposers

''' <summary>
''' Same fixture pattern as the climate tests: drive the composer by control names, then read back
''' what reached the project DB.
''' </summary>
<TestFixture()> Public Class DisturbanceTests
    Inherits ProjectFixture

    ''' <summary>
    ''' Builds a chain: a transition-rule scenario, a disturbance group scenario that refers to it
    ''' through cbTrDgs, and a run disturbance scenario that takes the group. It then checks that
    ''' the editor-launch events carry those IDs.
    ''' </summary>
    <Test()> Public Sub RunDisturbanceGroupAndTransitionRuleAssumptions()
        Dim dist As FrmDistAssumptionComposer = FrmDistAssumptionComposer.getInstance()
        Host(dist)
        Click(dist, "btnNewTr")
        Find(Of TextBox)(dist, "txtTrName").Text = "Harvest transitions"
        Find(Of ComboBox)(dist, "cbDtTr").SelectedValue = CShort(2)
        Find(Of ComboBox)(dist, "cbSpuGrpTr").SelectedValue = CShort(1)
        Click(dist, "btnSaveTr")
        ' The query filters on both the name and DistTypeID 2, the type chosen in cbDtTr.
        Dim trID As Integer = CInt(Query(dbFile, "SELECT SPUGroupTRScenarioID FROM tblSPUGroupTRScenario WHERE Name = 'Harvest transitions' AND DistTypeID = 2").Rows(0)(0))

        Click(dist, "btnNewDgs")
        Find(Of TextBox)(dist, "txtDgsName").Text = "Harvest events"
        Find(Of TextBox)(dist, "txtTssDgs").Text = "1"
        Find(Of ComboBox)(dist, "cbDtDgs").SelectedValue = CShort(2)
        Find(Of ComboBox)(dist, "cbSpuGrpDgs").SelectedValue = CShort(1)
        ' Choosing the rule scenario saved just above is what the SPUGroupTRScenarioID assertion
        ' below checks.
        Find(Of ComboBox)(dist, "cbTrDgs").SelectedValue = trID
        Click(dist, "btnSaveDgs")
        Dim dgs As DataTable = Query(dbFile, "SELECT DisturbanceGroupScenarioID, DistTypeID, SPUGroupTRScenarioID FROM tblDisturbanceGroupScenario WHERE Name = 'Harvest events'")
        Assert.AreEqual(2, CInt(dgs.Rows(0)("DistTypeID")))
        Assert.AreEqual(trID, CInt(dgs.Rows(0)("SPUGroupTRScenarioID")))
        Dim dgsID As Integer = CInt(dgs.Rows(0)(0))

        Click(dist, "btnNewRds")
        Find(Of TextBox)(dist, "txtRdsName").Text = "Harvest run"
        Click(dist, "btnSaveRds")
        Dim rdsID As Integer = CInt(Query(dbFile, "SELECT RunDisturbanceScenarioID FROM tblRunDisturbanceScenario WHERE Name = 'Harvest run'").Rows(0)(0))
        Dim available As ListBox = Find(Of ListBox)(dist, "lstAvaDgs")
        ShowTabOf(available)
        available.SelectedValue = CShort(dgsID)
        Click(dist, "btnAddDgs")
        ' Exactly one lookup row is expected for this run and group pair, and it carries the
        ' group's DistTypeID of 2.
        Dim lookup As DataTable = Query(dbFile, "SELECT DistTypeID, SPUID FROM tblRunDisturbanceScenarioLookup WHERE RunDisturbanceScenarioID = " & rdsID & " AND DisturbanceGroupScenarioID = " & dgsID)
        Assert.AreEqual(1, lookup.Rows.Count)
        Assert.AreEqual(2, CInt(lookup.Rows(0)("DistTypeID")))

        Dim events As ArrayList = Nothing
        Dim rules As Short = 0
        ' The handlers capture the IDs passed out. If an event is not raised, events stays Nothing
        ' and rules stays 0, so the later assertions fail.
        AddHandler dist.launchDeeEvent, Sub(ids As ArrayList, name As String) events = ids
        AddHandler dist.launchTreEvent, Sub(id As Short) rules = id
        Dim groups As ListBox = Find(Of ListBox)(dist, "lstDgs")
        ShowTabOf(groups)
        groups.SelectedValue = CShort(dgsID)
        Click(dist, "btnEditDE")
        Assert.AreEqual(dgsID, CInt(events(0)))
        Dim transitions As ListBox = Find(Of ListBox)(dist, "lstTr")
        ShowTabOf(transitions)
        transitions.SelectedValue = trID
        Click(dist, "btnEdtTranRule")
        Assert.AreEqual(trID, CInt(rules))
    End Sub

    ''' <summary>
    ''' The test picks no matrix itself. Whatever cbDistMatrix holds after type 2 is chosen is read
    ''' before the save and must then appear in tblDMAssociation and in the ID that launchDmEditor
    ''' passes.
    ''' </summary>
    <Test()> Public Sub DisturbanceMatrixAssumptionsPerSpuGroupAndType()
        Dim dm As FrmDMComposer = FrmDMComposer.getInstance()
        Host(dm)
        Click(dm, "btnAddGrpDm")
        Find(Of TextBox)(dm, "txtSpuGrpDmName").Text = "Harvest matrices"
        Find(Of ComboBox)(dm, "cbSpuGrp").SelectedValue = CShort(1)
        Find(Of ComboBox)(dm, "cbSpuGrpDist").SelectedValue = CShort(2)
        ' Read before the save, so the later assertions compare against the value actually shown
        ' to the user.
        Dim matrix As Short = CShort(Find(Of ComboBox)(dm, "cbDistMatrix").SelectedValue)
        Click(dm, "btnSaveGrpDm")
        Dim sgdm As DataTable = Query(dbFile, "SELECT SPUGroupDMScenarioID, DistTypeID FROM tblSPUGroupDMScenario WHERE Name = 'Harvest matrices'")
        Assert.AreEqual(2, CInt(sgdm.Rows(0)("DistTypeID")))
        Dim sgdmID As Integer = CInt(sgdm.Rows(0)(0))
        Assert.AreEqual(matrix, CShort(Query(dbFile, "SELECT DMID FROM tblDMAssociation WHERE DistTypeID = 2 AND SPUGroupDMScenarioID = " & sgdmID).Rows(0)(0)))

        Click(dm, "btnAddDm")
        Find(Of TextBox)(dm, "txtDmName").Text = "Harvest run matrices"
        Click(dm, "btnSaveDm")
        Dim rdmID As Integer = CInt(Query(dbFile, "SELECT RunDMScenarioID FROM tblRunDMScenario WHERE Name = 'Harvest run matrices'").Rows(0)(0))
        Dim available As ListBox = Find(Of ListBox)(dm, "lstAvaDm")
        ShowTabOf(available)
        available.SelectedValue = sgdmID
        Click(dm, "btnAddAva")
        Dim lookup As DataTable = Query(dbFile, "SELECT SPUGroupDMScenarioID, SPUID, DistTypeID FROM tblRunDMScenarioLookup WHERE RunDMScenarioID = " & rdmID)
        Assert.AreEqual(sgdmID, CInt(lookup.Rows(0)(0)))
        Assert.AreEqual(2, CInt(lookup.Rows(0)("DistTypeID")))

        Dim opened As Short = 0
        AddHandler dm.launchDmEditor, Sub(id As Short, name As String, dmStructure As Short) opened = id
        Dim groups As ListBox = Find(Of ListBox)(dm, "lstSpuGrpDm")
        ShowTabOf(groups)
        groups.SelectedValue = sgdmID
        Click(dm, "btnLaunchDm")
        Assert.AreEqual(matrix, opened)
    End Sub

    ''' <summary>
    ''' Copies SPU-group matrix assumption 1, edits the copy and saves it. Exactly two rows, with
    ''' the second (in ID order) renamed, shows the save changed the copy rather than adding a row
    ''' or renaming the original.
    ''' </summary>
    <Test()> Public Sub EditingACopiedSpuGroupMatrixAssumptionUpdatesTheCopy()
        Dim dm As FrmDMComposer = FrmDMComposer.getInstance()
        Host(dm)
        Dim groups As ListBox = Find(Of ListBox)(dm, "lstSpuGrpDm")
        ShowTabOf(groups)
        groups.SelectedValue = CShort(1)
        Click(dm, "btnCopyGrpDm")
        Click(dm, "btnEditGrpDm")
        Find(Of TextBox)(dm, "txtSpuGrpDmName").Text = "Copied matrices"
        ' The answer is queued before the click that brings up the prompt.
        AnswerMessageBox(DialogResult.Yes)
        Click(dm, "btnSaveGrpDm")
        Dim saved As DataTable = Query(dbFile, "SELECT Name FROM tblSPUGroupDMScenario ORDER BY SPUGroupDMScenarioID")
        Assert.AreEqual(2, saved.Rows.Count)
        Assert.AreEqual("Copied matrices", saved.Rows(1)(0))
    End Sub
End Class
