' The growth and disturbance multiplier composers of 031.
Imports NUnit.Framework
Imports AssumptionComposers

''' <summary>
''' Each test adds a scenario, adds one group to it, sets its multiplier in the grid and saves it.
''' </summary>
<TestFixture()> Public Class MultiplierTests
    Inherits ProjectFixture

    <Test()> Public Sub GrowthMultiplierPerGrowthCurveGroup()
        Dim gm As FrmGrowthMultiplierComposer = FrmGrowthMultiplierComposer.getInstance()
        Host(gm)
        Click(gm, "ButtonAddScenario")
        Dim scenarios As ListBox = Find(Of ListBox)(gm, "ListBoxGrowthMultiplierScenarios")
        ' The new scenario is taken to be the last item in the list. The save query later expects
        ' it to have ID 2.
        scenarios.SelectedIndex = scenarios.Items.Count - 1
        ' Lets the selection change take effect before a group is added to the scenario.
        Application.DoEvents()
        Find(Of ListBox)(gm, "ListBoxAvailableGrowthCurveGroups").SelectedIndex = 0
        Click(gm, "ButtonAddGroupLookup")
        Dim grid As DataView = CType(Find(Of DataGridView)(gm, "DataGridViewGrowthCurveGroupLookup").DataSource, DataView)
        Assert.AreEqual(1, grid.Count)
        ' EndEdit commits the pending edit on the DataRowView to its row before the save button is
        ' clicked.
        grid(0)("growthMult") = 1.2
        grid(0).EndEdit()
        Click(gm, "ButtonSaveMultipliers")
        Dim saved As DataTable = Query(dbFile, "SELECT l.growthMult FROM tblRunGrowthMultScenarioLookup l INNER JOIN tblRunGrowthMultScenario s ON l.RunGrowthMultiplierScenarioID = s.RunGrowthMultiplierScenarioID WHERE s.RunGrowthMultiplierScenarioID = 2 AND l.GCGroupID = 1")
        ' Both sides are compared as Single: CSng of the stored value gives 1.2F, and 1.2F is not
        ' exactly equal to the Double 1.2.
        Assert.AreEqual(1.2F, CSng(saved.Rows(0)(0)))
    End Sub

    <Test()> Public Sub DisturbanceMultiplierPerDisturbanceGroup()
        Dim dm As FrmDistMultComposer = FrmDistMultComposer.getInstance()
        Host(dm)
        Click(dm, "ButtonAddScenario")
        Dim scenarios As ListBox = Find(Of ListBox)(dm, "ListBoxDistMultiplierScenarios")
        scenarios.SelectedIndex = scenarios.Items.Count - 1
        Application.DoEvents()
        ' Unlike the growth test, the disturbance group list's tab is selected before an item is
        ' selected.
        ShowTabOf(Find(Of ListBox)(dm, "ListBoxAvailableDisturbanceGroups"))
        Find(Of ListBox)(dm, "ListBoxAvailableDisturbanceGroups").SetSelected(0, True)
        Click(dm, "ButtonAddGroupLookup")
        Dim grid As DataView = CType(Find(Of DataGridView)(dm, "DataGridViewDistMultLookup").DataSource, DataView)
        Assert.AreEqual(1, grid.Count)
        grid(0)("Multiplier") = 2.5
        grid(0).EndEdit()
        Click(dm, "ButtonSaveMultipliers")
        ' The 2.5F literal matches the Single from CSng.
        Assert.AreEqual(2.5F, CSng(Query(dbFile, "SELECT Multiplier FROM tblRunDistMultScenarioLookup WHERE RunDisturbanceMultiplierScenarioID = 2 AND DisturbanceGroupScenarioID = 1").Rows(0)(0)))
    End Sub
End Class
