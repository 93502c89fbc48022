Imports NUnit.Framework
Imports PostProcessorVisualization

<TestFixture>
Public Class DrawTests
    Inherits ResultsFixture

    ''' <summary>
    ''' In each array the first element is the view's name and the rest are its indicators, all
    ''' added under the llblStocks link.
    ''' </summary>
    Private Function ExplorerWithViews(ByVal ParamArray views()() As String) As frmViewManager
        Dim manager As frmViewManager = OpenExplorer()
        For Each view As String() In views
            NewView(manager, "llblStocks", view(0), view.Skip(1).ToArray)
        Next
        Return manager
    End Function

    ''' <summary>
    ''' The handler is added before GraphHandler is called directly with no sender, so every graph
    ''' raised during the call lands in the returned list.
    ''' </summary>
    Private Shared Function Draw(ByVal manager As frmViewManager) As List(Of Control)
        Dim graphs As New List(Of Control)
        AddHandler manager.GraphGenerated, Sub(g) graphs.Add(g)
        ' Calling the handler directly draws the checked or selected views without clicking a
        ' button.
        manager.GraphHandler(Nothing, EventArgs.Empty)
        Return graphs
    End Function

    Private Shared Function Grid(ByVal graph As Control, ByVal name As String) As DataTable
        Return CType(CType(FindControl(graph, name), DataGrid).DataSource, DataTable)
    End Function

    ''' <summary>
    ''' Depth-first by Name through all nested controls. It returns the first match, or Nothing if
    ''' no control has that name.
    ''' </summary>
    Private Shared Function FindControl(ByVal parent As Control, ByVal name As String) As Control
        For Each child As Control In parent.Controls
            If child.Name = name Then Return child
            Dim found As Control = FindControl(child, name)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ' Two checked views compared on both results DBs; grid and per-hectare tables; the cache is read again after refresh.
    <Test>
    Public Sub ComparesViewsAndResultsDBs()
        ' Message boxes raised while drawing are answered so they do not block the test.
        AnswerMessageBoxes()
        Dim manager As frmViewManager = ExplorerWithViews({"Merchantable", "Softwood Merchantable"}, {"Foliage", "Softwood Foliage"})
        Node(manager, "Views\Merchantable").Checked = True
        Node(manager, "Views\Foliage").Checked = True
        ' Registers Results.mdb and Results2.mdb as runs 1 and 2 in the shared collection, so
        ' comparing results DBs has two DBs to read.
        RRDBsCollection.GetInstance.Add(New DBDesc(1, Date.Today, "", "Run 1", "", "", "", 1, "", dbDir, "Results.mdb"))
        RRDBsCollection.GetInstance.Add(New DBDesc(2, Date.Today, "", "Run 2", "", "", "", 1, "", dbDir, "Results2.mdb"))
        ' With both boxes checked, the two views and the two DBs are drawn together into one
        ' graph.
        CType(Field(manager, "chkCompareViews"), CheckBox).Checked = True
        CType(Field(manager, "chkCompareRRDBs"), CheckBox).Checked = True

        Dim graphs As List(Of Control) = Draw(manager)
        Assert.That(graphs.Count, [Is].EqualTo(1))
        Dim table As DataTable = Grid(graphs(0), "dgrNormal")
        ' Five columns: the time step plus 2 views times 2 results DBs.
        Assert.That(table.Columns.Count, [Is].EqualTo(5))
        ' Compared columns are named indicator(run;view).
        Dim merch As DataColumn = table.Columns("Softwood Merchantable(Run 2;Merchantable)")
        ' Rows are sorted by the first, time step, column, so Run 2's softwood merchantable values
        ' must read 20, 24, 28 in time order.
        Assert.That(table.Select("", "[" & table.Columns(0).ColumnName & "]").Select(Function(r) CDbl(r(merch))).ToArray, [Is].EqualTo(New Double() {20, 24, 28}))
        Dim perHectare As DataTable = Grid(graphs(0), "dgrPerHectare")
        ' The per-hectare grid divides by area: at time step 2, 28 / 150 is about 0.1867.
        Assert.That(CDbl(perHectare.Select("[" & perHectare.Columns(0).ColumnName & "] = 2")(0)(merch.ColumnName)), [Is].EqualTo(28 / 150).Within(0.0001))

        ' After SW_Merch is zeroed in the second DB, a fresh draw still shows the old value, so
        ' the results are cached. Only the refresh link makes the next draw read 0.
        Execute(SecondResultsDb, "UPDATE tblPoolIndicators SET SW_Merch = 0")
        Assert.That(CDbl(Grid(Draw(manager)(0), "dgrNormal").Rows(1)(merch.ColumnName)), [Is].Not.EqualTo(0))
        ' Parent.Parent.FindForm reaches the form that hosts the graph and its refresh link.
        Click(FindControl(graphs(0), "llblRefreshCache").Parent.Parent.FindForm(), "llblRefreshCache")
        Assert.That(CDbl(Grid(Draw(manager)(0), "dgrNormal").Rows(1)(merch.ColumnName)), [Is].EqualTo(0))
    End Sub
    ' A view of the shipped views file draws on the current results DB as it opens.
    <Test>
    Public Sub DrawsAShippedView()
        AnswerMessageBoxes()
        Dim manager As frmViewManager = OpenExplorer()
        CType(Field(manager, "trvViews"), TreeView).SelectedNode = Node(manager, "Views\Total Ecosystem Stocks")
        Dim table As DataTable = Grid(Draw(manager)(0), "dgrNormal")
        Assert.That(table.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("Total Ecosystem"))).ToArray, [Is].EqualTo(New Double() {122, 125, 130}))
    End Sub

    ' A time step missing from the results gets a row of zeros, and a later time step's empty result reads 0.
    <Test>
    Public Sub EmptyResultsReadZeroAfterAMissingTimeStep()
        AnswerMessageBoxes()
        ' Time step 1 disappears and time step 2's value becomes NULL. The grid must still list 0,
        ' 1, 2 with values 10, 0, 0.
        Execute(ResultsDb, "DELETE FROM tblPoolIndicators WHERE TimeStep = 1", "UPDATE tblPoolIndicators SET SW_Merch = NULL WHERE TimeStep = 2")
        Dim manager As frmViewManager = ExplorerWithViews({"Merchantable", "Softwood Merchantable"})
        SelectView(manager)
        Dim table As DataTable = Grid(Draw(manager)(0), "dgrNormal")
        ' Expects Object values, so the zeros must be numbers, not DBNull.
        Assert.That(table.Select("", "[" & table.Columns(0).ColumnName & "]").Select(Function(r) r("Softwood Merchantable")).ToArray, [Is].EqualTo(New Object() {10, 0, 0}))
    End Sub

    Private Function ChartOfAView() As Form
        Dim manager As frmViewManager = ExplorerWithViews({"Merchantable", "Softwood Merchantable"})
        SelectView(manager)
        ' The chart window is the form holding the graph's Export link.
        Return FindControl(Draw(manager)(0), "llblExport").FindForm()
    End Function

    ' The chart window's Export writes the shown table as delimited text (space, column headers).
    <Test>
    Public Sub ExportsTheTableAsText()
        AnswerMessageBoxes()
        Dim textFile As String = IO.Path.Combine(dbDir, "table.txt")
        ExportAs(ChartOfAView(), "rdiTextFile", textFile)
        ' Headers are quoted, values are not, and each line ends with the space delimiter: 0 10, 1
        ' 12, 2 14.
        Assert.That(IO.File.ReadAllLines(textFile), [Is].EqualTo(New String() {"""TimeStep"" ""Softwood Merchantable"" ", "0 10 ", "1 12 ", "2 14 "}))
    End Sub

    ' A view with no result rows exports its column headers alone.
    <Test>
    Public Sub ExportsAnEmptyTable()
        AnswerMessageBoxes()
        Execute(ResultsDb, "DELETE FROM tblPoolIndicators")
        Dim textFile As String = IO.Path.Combine(dbDir, "empty.txt")
        ExportAs(ChartOfAView(), "rdiTextFile", textFile)
        ' With all results deleted only the header line remains.
        Assert.That(IO.File.ReadAllLines(textFile), [Is].EqualTo(New String() {"""TimeStep"" ""Softwood Merchantable"" "}))
    End Sub

    ' Export to Excel goes through the Excel driver (a sheet table in the workbook file).
    <Test>
    Public Sub ExportsTheTableToExcel()
        AnswerMessageBoxes()
        Dim excelFile As String = IO.Path.Combine(dbDir, "table.xls")
        ExportAs(ChartOfAView(), "rdiExcelFile", excelFile)
        ' The workbook is queried as a table named sheet1. Its third row must hold 14, the last
        ' value of the text export.
        Dim sheet As DataTable = Query(excelFile, "SELECT * FROM [sheet1]")
        Assert.That(sheet.Rows.Count, [Is].EqualTo(3))
        Assert.That(CDbl(sheet.Rows(2)(1)), [Is].EqualTo(14))
    End Sub

    Private Shared Sub SelectView(ByVal manager As frmViewManager)
        CType(Field(manager, "trvViews"), TreeView).SelectedNode = Node(manager, "Views\Merchantable")
    End Sub

    ''' <summary>
    ''' The export window's handler is set before the click on llblExport that opens it. Inside, the
    ''' file dialog's answer is set before Browse so that Browse picks up fileName.
    ''' </summary>
    Private Shared Sub ExportAs(ByVal chart As Form, ByVal fileType As String, ByVal fileName As String)
        ' Picks the file type's radio button, then Browse and Export write the file.
        WhenOpen(Of frmGUI)(Sub(gui)
                                CType(Field(gui, fileType), RadioButton).Checked = True
                                AnswerFileDialog(fileName)
                                Click(gui, "btnBrowse")
                                Click(gui, "btnExport")
                            End Sub)
        Click(chart, "llblExport")
    End Sub
End Class
