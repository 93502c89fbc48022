Imports NUnit.Framework
Imports PostProcessorVisualization

<TestFixture>
Public Class RulesTests
    Inherits ResultsFixture

    ''' <summary>
    ''' The SQL tab is read before Done while the editor is still open. sqlShown is set inside the
    ''' modal call, so it is ready once NewHandler returns. The text has format slots: {0} takes
    ''' "TRUE" or "FALSE" for per hectare and {1} the area, as the tests below fill them.
    ''' </summary>
    Private Function SqlOfNewView(ByVal define As Action(Of frmBVEvTwo)) As String
        Dim manager As frmViewManager = OpenExplorer()
        Dim sqlShown As String = Nothing
        WhenOpen(Of frmBVEvTwo)(Sub(editor)
                                    define(editor)
                                    sqlShown = CType(Field(Field(editor, "_sqlViewer"), "rtxtSQL"), RichTextBox).Text
                                    Click(editor, "btnDone")
                                End Sub)
        manager.NewHandler(Nothing, EventArgs.Empty)
        Return sqlShown
    End Function

    ' Not (exclude) on a classifier value keeps every other classifier set.
    <Test>
    Public Sub NegatedClassifierFilterExcludesItsValue()
        ' Any message box the editor raises is answered Yes, so it can't block the test.
        AnswerMessageBoxes()
        Dim sql As String = SqlOfNewView(Sub(editor)
                                             DefineView(editor, "llblStocks", "Not Softwood", False, "Hardwood Merchantable", "Softwood Merchantable")
                                             ' Not is set, so the filter keeps every row whose
                                             ' Leading Species is something other than Softwood.
                                             ApplyFilter(editor, "Leading Species", "Softwood", True)
                                         End Sub)
        ' "FALSE" fills {0}, so the query gives totals, not values per hectare.
        Dim table As DataTable = Query(ResultsDb, String.Format(sql, "FALSE"))
        ' The rows are compared in order. Each row's value is the sum of the two pools.
        Assert.That(table.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("Hardwood Merchantable")) + CDbl(r("Softwood Merchantable"))).ToArray, [Is].EqualTo(New Double() {5, 6, 7}))
    End Sub

    ' A classifier whose name holds an apostrophe filters like any other.
    <Test>
    Public Sub ClassifierNamedWithApostropheFilters()
        AnswerMessageBoxes()
        ' The doubled quote escapes the apostrophe inside the SQL literal, so the stored name is
        ' Owner's Species.
        Execute(ResultsDb, "UPDATE tblUserDefdClasses SET ClassDesc = 'Owner''s Species' WHERE UserDefdClassID = 1")
        Dim sql As String = SqlOfNewView(Sub(editor)
                                             DefineView(editor, "llblStocks", "Softwood", False, "Softwood Merchantable")
                                             ApplyFilter(editor, "Owner's Species", "Softwood", False)
                                         End Sub)
        Dim table As DataTable = Query(ResultsDb, String.Format(sql, "FALSE"))
        Assert.That(table.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("Softwood Merchantable"))).ToArray, [Is].EqualTo(New Double() {10, 12, 14}))
    End Sub

    ' A disturbance-type filter looks the chosen names up in the results DB and keeps the rows of their type IDs;
    ' flux views per hectare divide by the simulation's area.
    <Test>
    Public Sub DisturbanceTypeFilterAndAreaOfFluxViews()
        AnswerMessageBoxes()
        Dim sql As String = SqlOfNewView(Sub(editor)
                                             DefineView(editor, "llblPoolChanges", "Wildfire Change", False, "Delta DOM")
                                             ApplyFilter(editor, "Disturbance Type", "Wildfire", False)
                                         End Sub)
        ' In these copies Wildfire's name maps to DistTypeID 1, so the chosen name has become an
        ' ID in the SQL.
        Assert.That(sql, Does.Contain("tblFluxIndicators.DistTypeID = 1"))
        Dim total As DataTable = Query(ResultsDb, String.Format(sql, "FALSE", "150"))
        ' The same SQL run with "TRUE" and an area of 150 divides by that area: a total of 2
        ' becomes 2 / 150, about 0.01333. Within allows for floating-point rounding.
        Dim perHectare As DataTable = Query(ResultsDb, String.Format(sql, "TRUE", "150"))
        Assert.That(total.Rows.Count, [Is].EqualTo(1))
        Assert.That(CDbl(total.Rows(0)("Delta DOM")), [Is].EqualTo(2))
        Assert.That(CDbl(perHectare.Rows(0)("Delta DOM")), [Is].EqualTo(2 / 150).Within(0.00001))
    End Sub

    ' Comparing results DBs joins their tables on the x-axis value: a time step only one DB has gets its own row.
    <Test>
    Public Sub ComparedResultsDBsJoinOnTheXAxis()
        AnswerMessageBoxes()
        ' Only the second DB gets a row at time step 3, with SW_Merch 40.
        Execute(SecondResultsDb, "INSERT INTO tblPoolIndicators (UserDefdClassSetID, TimeStep, SPUID, LandClassID, SW_Merch) VALUES (1, 3, 1, 0, 40)")
        Dim manager As frmViewManager = OpenExplorer()
        CType(Field(manager, "trvViews"), TreeView).SelectedNode = Nothing
        NewView(manager, "llblStocks", "Merchantable", "Softwood Merchantable")
        CType(Field(manager, "trvViews"), TreeView).SelectedNode = Node(manager, "Views\Merchantable")
        ' The sim names Run 1 and Run 2 become the suffixes of the compared columns, as in
        ' "Softwood Merchantable(Run 1)".
        RRDBsCollection.GetInstance.Add(New DBDesc(1, Date.Today, "", "Run 1", "", "", "", 1, "", dbDir, "Results.mdb"))
        RRDBsCollection.GetInstance.Add(New DBDesc(2, Date.Today, "", "Run 2", "", "", "", 1, "", dbDir, "Results2.mdb"))
        CType(Field(manager, "chkCompareRRDBs"), CheckBox).Checked = True
        Dim graphs As New List(Of Control)
        ' graphs(0) is read just after GraphHandler, so the event must be raised before
        ' GraphHandler returns.
        AddHandler manager.GraphGenerated, Sub(g) graphs.Add(g)
        manager.GraphHandler(Nothing, EventArgs.Empty)
        Dim table As DataTable = CType(CType(graphs(0).Controls.Find("dgrNormal", True)(0), DataGrid).DataSource, DataTable)
        ' Column 0 holds the x-axis. Its name is bracketed so that a name with spaces still works
        ' in the filter expression.
        Dim last As DataRow = table.Select("[" & table.Columns(0).ColumnName & "] = 3")(0)
        ' Four rows: the three time steps the two DBs share, plus step 3, which only Run 2 has.
        Assert.That(table.Rows.Count, [Is].EqualTo(4))
        ' Run 1 has no row at step 3, so its column there is DBNull, not zero.
        Assert.That(last("Softwood Merchantable(Run 1)"), [Is].EqualTo(DBNull.Value))
        Assert.That(CDbl(last("Softwood Merchantable(Run 2)")), [Is].EqualTo(40))
    End Sub

    ' The results list drops a results DB whose file is gone when it is read again (another computer, deleted run).
    <Test>
    Public Sub ResultsListDropsMissingDatabases()
        RRDBsCollection.GetInstance.Add(New DBDesc(1, Date.Today, "", "Run 1", "", "", "", 1, "", dbDir, "Results.mdb"))
        RRDBsCollection.GetInstance.Add(New DBDesc(2, Date.Today, "", "Run 2", "", "", "", 1, "", dbDir, "Results2.mdb"))
        IO.File.Delete(SecondResultsDb)
        ' Clearing _instance makes the next GetInstance read the results list again after
        ' Results2.mdb is gone.
        GetType(RRDBsCollection).GetField("_instance", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
        Dim names As New List(Of String)
        For Each rrdb As DBDesc In RRDBsCollection.GetInstance.RRDBs
            names.Add(rrdb.simName)
        Next
        Assert.That(names, [Is].EqualTo(New String() {"Run 1"}))
    End Sub
End Class
