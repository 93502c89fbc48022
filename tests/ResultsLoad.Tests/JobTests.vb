' One test per job that loads engine output by the archive's rules: the load step the scheduler runs after the engine, and the
' stand-alone loader window.
Imports System.IO
Imports NUnit.Framework
Imports PostProcessorLoader

''' <summary>
''' Inherits LoadFixture, so each test starts from its own copied project, archive and engine output
''' folder for run 1.
''' </summary>
<TestFixture()> Public Class JobTests
    Inherits LoadFixture

    <Test()> Public Sub SchedulerLoadsTheEngineOutputIntoANewResultsDB()
        AnswerMessageBoxes(DialogResult.OK)
        Dim loader As New Loader()
        Try
            ' Nothing creates resultsFile before this call, so the load has to build the results
            ' DB itself.
            loader.Load(outputDir, resultsFile, 1)
        Finally
            ' Both release calls sit in Finally, so they run whether Load returns or throws.
            loader.CloseLastFile()
            loader.ArchiveIndexDB.Dispose(True)
        End Try
        Assert.IsEmpty(messages, "the scheduler's load asks nothing")
        Assert.AreEqual(1, Scalar(resultsFile, "SELECT RunID FROM tblRunID"))
        ' Only the two stands have age records at time step 0, so a sum of 200 means each stand
        ' counts 100.
        Assert.AreEqual(200.0, CDbl(Scalar(resultsFile, "SELECT Sum(Area) FROM tblAgeIndicators WHERE TimeStep = 0")), 0.001, "both stands' area")
        ' WriteOutput writes time steps 0, 1 and 2.
        Assert.AreEqual(3, Query(resultsFile, "SELECT DISTINCT TimeStep FROM tblPoolIndicators").Rows.Count)
        ' Three time steps times two stands gives the six flux lines.
        Assert.AreEqual(6, Query(resultsFile, "SELECT * FROM tblFluxIndicators").Rows.Count)
        Assert.AreEqual(3, Query(resultsFile, "SELECT * FROM tblDistIndicators WHERE DistTypeID = 2").Rows.Count, "time steps 1, 2 and the copy of 1 as 0")
        ' nodist.fil has one line for each of time steps 1 and 2.
        Assert.AreEqual(2, Query(resultsFile, "SELECT * FROM tblDistNotRealized").Rows.Count)
        ' NIROutput.txt has one line per time step, not one per stand.
        Assert.AreEqual(3, Query(resultsFile, "SELECT * FROM tblNIRSpecialOutput").Rows.Count)
        ' The archive keeps the folder and the file name of the results DB in two columns, so they
        ' are joined before the comparison.
        Dim sim As DataRow = Query(archiveFile, "SELECT ResultsDBPath, ResultsDBName FROM tblSimulation WHERE SimulationID = 1").Rows(0)
        Assert.AreEqual(resultsFile, Path.Combine(CStr(sim(0)), CStr(sim(1))))
    End Sub

    ''' <summary>Shows the loader window, fills in the fixture's files for simulation 1 and presses Load.</summary>
    Private Sub ShowAndLoadSimulation1(ByVal window As frmLoaderAlone)
        ' PerformClick raises Click only when the button can be selected, and that needs the form
        ' shown, so Show comes first.
        window.Show()
        For Each box As String() In New String()() {New String() {"txtOutPutFilesPath", outputDir}, New String() {"txtDBPathAndName", resultsFile}, New String() {"txtRRDBTemplate", templateFile}, _
                                                    New String() {"txtInputDBPathAndName", inputFile}, New String() {"txtAiDBPathandName", archiveFile}, New String() {"txtSimID", "1"}}
            ' Controls(name) looks only at the window's direct children, so a renamed or nested
            ' text box would break this helper.
            window.Controls(box(0)).Text = box(1)
        Next
        CType(window.Controls("btnLoad"), Button).PerformClick()
    End Sub

    <Test()> Public Sub StandAloneLoaderWindowLoadsTheOutputFolderItIsGiven()
        AnswerMessageBoxes(DialogResult.OK)
        Using window As New frmLoaderAlone()
            ShowAndLoadSimulation1(window)
        End Using
        ' Exactly one message box is expected, the final one.
        CollectionAssert.AreEqual(New String() {"Finished loading"}, messages)
        ' Two stands over three time steps give six age rows.
        Assert.AreEqual(6, Query(resultsFile, "SELECT * FROM tblAgeIndicators").Rows.Count)
        ' Only the file name is stored here; the folder goes in ResultsDBPath.
        Assert.AreEqual("Results.mdb", Scalar(archiveFile, "SELECT ResultsDBName FROM tblSimulation WHERE SimulationID = 1"))
    End Sub

    <Test()> Public Sub ASecondLoadInTheSameWindowFillsAFreshResultsDB()
        AnswerMessageBoxes(DialogResult.OK)
        ' A second simulation row is needed so that ID 2 typed into the window names a simulation
        ' in the archive.
        Execute(archiveFile, "INSERT INTO tblSimulation (SimulationID, Name, InputDBID, InputSimulationID, RulesVersionID, YearsInTimestep, Status) VALUES (2, 'Simulation 2', 1, 1, 4, 1, 1)")
        Dim secondResults As String = Path.Combine(dbDir, "Results2.mdb")
        Using window As New frmLoaderAlone()
            ShowAndLoadSimulation1(window)
            ' Only the results path and the simulation ID change; the other boxes keep what the
            ' first load used.
            window.Controls("txtDBPathAndName").Text = secondResults
            window.Controls("txtSimID").Text = "2"
            CType(window.Controls("btnLoad"), Button).PerformClick()
        End Using
        ' One "Finished loading" is expected per press of Load.
        CollectionAssert.AreEqual(New String() {"Finished loading", "Finished loading"}, messages)
        ' Two rows means the second DB got its classifiers once, not doubled from the first load.
        Assert.AreEqual(2, Query(secondResults, "SELECT * FROM tblUserDefdClasses").Rows.Count)
        Assert.AreEqual(6, Query(secondResults, "SELECT * FROM tblAgeIndicators").Rows.Count)
    End Sub
End Class
