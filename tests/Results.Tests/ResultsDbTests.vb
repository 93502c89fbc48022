Imports NUnit.Framework
Imports PostProcessorVisualization

<TestFixture>
Public Class ResultsDbTests
    Inherits ResultsFixture

    ' From the explorer's results DB picture: Add Results lists the archive's simulations, both go to the analysis list
    ' (kept in Current_ResultsList_UnderAnalysis.xml), and Use This Result makes run 2 the current results DB.
    <Test>
    Public Sub ChoosesResultsDBsForAnalysis()
        ' Message boxes raised by the explorer and dialogs are answered so none blocks the test.
        AnswerMessageBoxes()
        OpenExplorer()
        Dim archived As New List(Of String)
        ' The analysis form opens from the click on picDBSelector below. The selector opens from
        ' its btnAddToRRDBs, so each handler is set before its opening click.
        WhenOpen(Of frmRRDBs4Analysis)(Sub(analysis)
                                           WhenOpen(Of frmRRDBSelector)(Sub(selector)
                                                                            Dim list As ListBox = CType(Field(selector, "lstArchRRDBs"), ListBox)
                                                                            ' Every archived simulation is recorded and
                                                                            ' selected, so Add moves both to the analysis list.
                                                                            For i As Integer = 0 To list.Items.Count - 1
                                                                                archived.Add(list.Items(i).ToString)
                                                                                list.SetSelected(i, True)
                                                                            Next
                                                                            Click(selector, "btnAdd")
                                                                            Click(selector, "btnDone")
                                                                        End Sub)
                                           Click(analysis, "btnAddToRRDBs")
                                           Dim available As ListBox = CType(Field(analysis, "lstAvailableRRDBs"), ListBox)
                                           ' FindString selects the first entry beginning with
                                           ' "Run 2".
                                           available.SelectedIndex = available.FindString("Run 2")
                                           ' Makes run 2 the current results DB, which the options
                                           ' and the path label checked below must reflect.
                                           Click(analysis, "btnUseThisResult")
                                       End Sub)
        Click(ucRRDBofOptionsManager.GetInstance, "picDBSelector")

        Assert.That(archived, [Is].EquivalentTo(New String() {"Run 1 (901)", "Run 2 (902)"}))
        ' The options now name Results2.mdb as the run results DB.
        Assert.That([Global].Options.getInstance("", True).RunResultsDbFileName, [Is].EqualTo("Results2.mdb"))
        Assert.That(CType(Field(ucRRDBofOptionsManager.GetInstance, "llblRRDBPathnName"), LinkLabel).Text, [Is].EqualTo(SecondResultsDb))
        Assert.That(IO.File.Exists(ResultsList), [Is].True)
        ' Clearing the private shared _instance makes GetInstance build a new collection. Its 2
        ' entries then come from what was kept, not from the discarded object.
        GetType(RRDBsCollection).GetField("_instance", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
        Assert.That(RRDBsCollection.GetInstance.RRDBs.Count, [Is].EqualTo(2))
    End Sub
End Class
