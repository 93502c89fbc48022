Imports NUnit.Framework
Imports PostProcessorVisualization

<TestFixture>
Public Class ViewEditorTests
    Inherits ResultsFixture

    ' Stocks, two pools summed, a classifier filter, a title; the SQL tab shows the query the view keeps.
    <Test>
    Public Sub DefinesAViewWithSummationAndFilter()
        AnswerMessageBoxes()
        Dim manager As frmViewManager = OpenExplorer()
        Dim sqlShown As String = Nothing
        WhenOpen(Of frmBVEvTwo)(Sub(editor)
                                    DefineView(editor, "llblStocks", "Softwood Stands", True, "Softwood Merchantable", "Hardwood Merchantable")
                                    Dim filters As Control = CType(Field(editor, "pnlFilterContainer"), Panel).Controls(0)
                                    Dim filterList As ComboBox = CType(Field(filters, "cmbFilterCategories"), ComboBox)
                                    ' FindStringExact needs the whole name here, unlike the
                                    ' EndsWith match in ApplyFilter.
                                    filterList.SelectedIndex = filterList.FindStringExact("Leading Species")
                                    Dim values As CheckedListBox = CType(Field(filters, "clbFilterValues"), CheckedListBox)
                                    values.SetItemChecked(values.FindString("Softwood"), True)
                                    Click(editor, "btnApplyFilter")
                                    sqlShown = CType(Field(Field(editor, "_sqlViewer"), "rtxtSQL"), RichTextBox).Text
                                    Click(editor, "btnDone")
                                End Sub)
        manager.NewHandler(Nothing, EventArgs.Empty)

        Dim view As IView = ViewsCollection.GetInstance.Item(ViewsCollection.GetInstance.GetViewsGUID("Views\Softwood Stands"))
        ' The summed items become one column whose alias joins their names with " + ".
        Assert.That(view.SQLItem.sSelect, Does.Contain("AS [Softwood Merchantable + Hardwood Merchantable]"))
        Assert.That(view.AppliedFiltersList.Count, [Is].EqualTo(1))
        ' The filter value becomes a LIKE prefix that ends in a comma, so a value that merely
        ' begins with Softwood and has no comma after it does not match.
        Assert.That(sqlShown, Does.Contain("LIKE 'Softwood,%'"))
        Dim table As DataTable = Query(ResultsDb, String.Format(sqlShown, "FALSE"))
        Assert.That(table.Rows.Count, [Is].EqualTo(3))
        ' Row 2 is the third time step. Column 1 is the summed column that follows the x-axis.
        Assert.That(CDbl(table.Rows(2)(1)), [Is].EqualTo(14))
    End Sub

    ' Editing a saved view and pressing Done keeps its graph type and x-axis title.
    <Test>
    Public Sub EditingAViewKeepsItsGraphTypeAndXAxisTitle()
        AnswerMessageBoxes()
        Dim manager As frmViewManager = OpenExplorer()
        WhenOpen(Of frmBVEvTwo)(Sub(editor)
                                    DefineView(editor, "llblStocks", "Ecosystem Bars", False, "Total Ecosystem")
                                    Dim properties As Object = Field(editor, "_propertyManager")
                                    CType(Field(properties, "cmbGraphType"), ComboBox).Text = "Bar"
                                    CType(Field(properties, "txtXAxisTitle"), TextBox).Text = "Simulation year"
                                    Click(editor, "btnDone")
                                End Sub)
        manager.NewHandler(Nothing, EventArgs.Empty)
        Dim guid As Guid = ViewsCollection.GetInstance.GetViewsGUID("Views\Ecosystem Bars")
        Assert.That(ViewsCollection.GetInstance.Item(guid).GraphType, [Is].EqualTo(SoftwareFX.ChartFX.Gallery.Bar))

        CType(Field(manager, "trvViews"), TreeView).SelectedNode = Node(manager, "Views\Ecosystem Bars")
        ' The editor is closed with Done and nothing changed, so anything the view loses comes
        ' from the edit itself.
        WhenOpen(Of frmBVEvTwo)(Sub(editor) Click(editor, "btnDone"))
        manager.EditHandler(Nothing, EventArgs.Empty)

        Dim view As IView = ViewsCollection.GetInstance.Item(guid)
        Assert.That(view.GraphType, [Is].EqualTo(SoftwareFX.ChartFX.Gallery.Bar))
        Assert.That(view.GraphXAxisTitle, [Is].EqualTo("Simulation year"))
    End Sub

    ' A category closed with Choose Another Category leaves no y-axis title behind for the next one.
    <Test>
    Public Sub AnotherCategoryTakesItsOwnYAxisTitle()
        AnswerMessageBoxes()
        Dim manager As frmViewManager = OpenExplorer()
        Dim stocksTitle As String = Nothing
        WhenOpen(Of frmBVEvTwo)(Sub(editor)
                                    DefineView(editor, "llblStocks", Nothing, False, "Total Ecosystem")
                                    ' The y-axis title of the first category is read before the
                                    ' tab is closed.
                                    stocksTitle = CStr(Field(editor, "_yAxisTitle"))
                                    Click(editor, "btnCloseSelectableItemTabPage")
                                    ' A second category is added in the same editor after the
                                    ' first one is closed.
                                    DefineView(editor, "llblDistArea", "Disturbed After Stocks", False, "Area Disturbed")
                                    Click(editor, "btnDone")
                                End Sub)
        manager.NewHandler(Nothing, EventArgs.Empty)

        Dim view As IView = ViewsCollection.GetInstance.Item(ViewsCollection.GetInstance.GetViewsGUID("Views\Disturbed After Stocks"))
        Assert.That(stocksTitle, [Is].Not.Empty)
        Assert.That(view.GraphYAxisTitle, [Is].Not.EqualTo(stocksTitle))
    End Sub
End Class
