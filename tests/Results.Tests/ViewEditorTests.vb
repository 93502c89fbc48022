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
                                    filterList.SelectedIndex = filterList.FindStringExact("Leading Species")
                                    Dim values As CheckedListBox = CType(Field(filters, "clbFilterValues"), CheckedListBox)
                                    values.SetItemChecked(values.FindString("Softwood"), True)
                                    Click(editor, "btnApplyFilter")
                                    sqlShown = CType(Field(Field(editor, "_sqlViewer"), "rtxtSQL"), RichTextBox).Text
                                    Click(editor, "btnDone")
                                End Sub)
        manager.NewHandler(Nothing, EventArgs.Empty)

        Dim view As IView = ViewsCollection.GetInstance.Item(ViewsCollection.GetInstance.GetViewsGUID("Views\Softwood Stands"))
        Assert.That(view.SQLItem.sSelect, Does.Contain("AS [Softwood Merchantable + Hardwood Merchantable]"))
        Assert.That(view.AppliedFiltersList.Count, [Is].EqualTo(1))
        Assert.That(sqlShown, Does.Contain("LIKE 'Softwood,%'"))
        Dim table As DataTable = Query(ResultsDb, String.Format(sqlShown, "FALSE"))
        Assert.That(table.Rows.Count, [Is].EqualTo(3))
        Assert.That(CDbl(table.Rows(2)(1)), [Is].EqualTo(14))
    End Sub
End Class
