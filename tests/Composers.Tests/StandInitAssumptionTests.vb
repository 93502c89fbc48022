' The stand-initialization composers of 031 (historic growth curves, historic disturbance types, non-forest), and the inventory grouping their Add opens.
Imports NUnit.Framework
Imports AssumptionComposers

<TestFixture()> Public Class StandInitAssumptionTests
    Inherits ProjectFixture

    ''' <summary>
    ''' The grids are bound through a DataView, so its Table gives the rows the grid shows, and
    ''' edits made there reach the form's data. A data source of any other type makes the cast
    ''' throw.
    ''' </summary>
    Private Shared Function GridRows(ByVal grid As DataGridView) As DataTable
        Return CType(grid.DataSource, DataView).Table
    End Function

    <Test()> Public Sub HistoricGrowthCurvePerInventoryGroup()
        Dim gc As FrmHistoricGCComposer = FrmHistoricGCComposer.getInstance()
        Host(gc)
        Dim rows As DataTable = GridRows(Find(Of DataGridView)(gc, "DataGridViewGCLookup"))
        Assert.AreEqual("Forest", rows.Rows(0)("InventoryGroupName"))
        ' The cell takes the same "ID - name" text the grid displays; the saved HistoricGCID of 2
        ' comes from this choice, while LastPassGCID keeps 1.
        rows.Rows(0)("HistoricGCName") = "2 - Aspen curve"
        Click(gc, "ButtonSaveScenario")
        Dim saved As DataTable = Query(dbFile, "SELECT HistoricGCID, LastPassGCID FROM tblStandInitHistoricGCLookup WHERE StandInitGCAssumptionID = 1 AND InventoryGroupID = 1")
        Assert.AreEqual(2, CInt(saved.Rows(0)("HistoricGCID")))
        Assert.AreEqual(1, CInt(saved.Rows(0)("LastPassGCID")))
    End Sub

    <Test()> Public Sub HistoricAndLastPassDisturbanceTypes()
        Dim dt As FrmHistoricDistTypeComposer = FrmHistoricDistTypeComposer.getInstance()
        Host(dt)
        Dim rows As DataTable = GridRows(Find(Of DataGridView)(dt, "DataGridViewInventoryGroupLookup"))
        ' Only the last-pass type is changed, so the historic type must stay 1 while last pass
        ' becomes 2, and the group name text is saved as the scenario name.
        rows.Rows(0)("LastPassDistTypeName") = "2 - Clearcut harvesting"
        Find(Of TextBox)(dt, "TextBoxGroupName").Text = "Harvested last"
        Click(dt, "ButtonSaveDisturbances")
        Dim saved As DataTable = Query(dbFile, "SELECT HistoricDistTypeID, LastPassDistTypeID FROM tblStandInitDistScenarioLookup WHERE StandInitDistAssumptionID = 1 AND InventoryGroupID = 1")
        Assert.AreEqual(1, CInt(saved.Rows(0)("HistoricDistTypeID")))
        Assert.AreEqual(2, CInt(saved.Rows(0)("LastPassDistTypeID")))
        Assert.AreEqual("Harvested last", Query(dbFile, "SELECT Name FROM tblStandInitDistScenario WHERE StandInitDistAssumptionID = 1").Rows(0)(0))
    End Sub

    <Test()> Public Sub HistoricComposersOpenOnAProjectWithoutTheirAssumptions()
        ' All stand initializations and historic assumptions are deleted, and RefreshAll is run so
        ' both composers load from the emptied tables.
        Execute(dbFile, "DELETE FROM tblStandInitialization", "DELETE FROM tblStandInitHistoricGCLookup", "DELETE FROM tblStandInitHistoricGCScenario", "DELETE FROM tblStandInitDistScenarioLookup", "DELETE FROM tblStandInitDistScenario")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        Dim thrown As New List(Of Exception)
        ' An exception thrown in a form's event handler goes to Application.ThreadException when a
        ' handler is attached, instead of failing the test, so each one is collected and the list
        ' must stay empty. The handler is removed in Finally so later tests are not affected.
        Dim handler As New Threading.ThreadExceptionEventHandler(Sub(sender, e) thrown.Add(e.Exception))
        AddHandler Application.ThreadException, handler
        Try
            Host(FrmHistoricGCComposer.getInstance())
            Host(FrmHistoricDistTypeComposer.getInstance())
        Finally
            RemoveHandler Application.ThreadException, handler
        End Try
        Assert.IsEmpty(thrown)
    End Sub

    <Test()> Public Sub NonForestPoolsAndLandClassPerInventoryGroup()
        Dim nf As FrmNonForestComposer = FrmNonForestComposer.getInstance()
        Host(nf)
        Assert.AreEqual("Non-forest", Find(Of ComboBox)(nf, "ComboBoxInventoryGroup").Text)
        Find(Of TextBox)(nf, "VFSoilPoolC_AG").Text = "12.5"
        ' UNFCCForestType takes an Integer but CreationDisturbance a Short, each matching the type
        ' of its combo's values, since SelectedValue compares boxed values by Equals.
        Find(Of ComboBox)(nf, "UNFCCForestType").SelectedValue = 2
        Find(Of ComboBox)(nf, "CreationDisturbance").SelectedValue = CShort(2)
        Click(nf, "ButtonSaveParameters")
        Dim saved As DataTable = Query(dbFile, "SELECT VFSoilPoolC_AG, UNFCCForestType, CreationDisturbance FROM tblStandInitNonForestLookup WHERE StandInitNonForestAssumptionID = 1 AND InventoryGroupID = 2")
        Assert.AreEqual(12.5F, CSng(saved.Rows(0)("VFSoilPoolC_AG")))
        Assert.AreEqual(2, CInt(saved.Rows(0)("UNFCCForestType")))
        Assert.AreEqual(2, CInt(saved.Rows(0)("CreationDisturbance")))
    End Sub

    <Test()> Public Sub AddPartitionsTheInventoryIntoNewGroups()
        Dim dt As FrmHistoricDistTypeComposer = FrmHistoricDistTypeComposer.getInstance()
        Host(dt)
        ' The grouping dialog opened by ButtonAddScenario is modal, so its steps are registered
        ' first; the Yes answer is set before OK is pressed.
        WhenModalOpens(Sub(dialog)
                           Find(Of TextBox)(dialog, "TextBoxGroupName").Text = "By age"
                           AnswerMessageBox(DialogResult.Yes)
                           Find(Of Button)(dialog, "buttonOK").PerformClick()
                       End Sub)
        Click(dt, "ButtonAddScenario")
        Dim scenario As DataTable = Query(dbFile, "SELECT StandInitDistAssumptionID FROM tblStandInitDistScenario WHERE Name = 'By age'")
        Assert.AreEqual(1, scenario.Rows.Count)
        ' Groups above ID 2 are the new ones made by the Add. Exactly one must exist, holding 3
        ' inventory records, and the new scenario's lookup must point at it.
        Dim groups As DataTable = Query(dbFile, "SELECT g.InventoryGroupID, COUNT(l.InventoryID) AS Records FROM tblInventoryGroup g INNER JOIN tblInventoryGroupLookup l ON g.InventoryGroupID = l.InventoryGroupID WHERE g.InventoryGroupID > 2 GROUP BY g.InventoryGroupID")
        Assert.AreEqual(1, groups.Rows.Count)
        Assert.AreEqual(3, CInt(groups.Rows(0)("Records")))
        Dim lookup As DataTable = Query(dbFile, "SELECT InventoryGroupID, HistoricDistTypeID FROM tblStandInitDistScenarioLookup WHERE StandInitDistAssumptionID = " & CInt(scenario.Rows(0)(0)))
        Assert.AreEqual(groups.Rows(0)("InventoryGroupID"), lookup.Rows(0)("InventoryGroupID"))
    End Sub

    <Test()> Public Sub SavingAfterTheLastHistoricDisturbanceScenarioIsRemoved()
        Dim dt As FrmHistoricDistTypeComposer = FrmHistoricDistTypeComposer.getInstance()
        Host(dt)
        ' Removing the only scenario and then saving must not throw and must leave no scenario
        ' rows.
        Click(dt, "ButtonRemoveScenario")
        Assert.DoesNotThrow(Sub() Click(dt, "ButtonSaveDisturbances"))
        Assert.AreEqual(0, Query(dbFile, "SELECT * FROM tblStandInitDistScenario").Rows.Count)
    End Sub
End Class
