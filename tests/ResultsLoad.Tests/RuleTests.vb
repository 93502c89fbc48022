' The rules the load rests on: a failed load leaves the results DB and the archive as they were, output of another run is refused,
' classifier values form the results DB's classifier sets, and every SPU and disturbance type pair gets a disturbance group.
Imports System.IO
Imports NUnit.Framework
Imports PostProcessorLoader

<TestFixture()> Public Class RuleTests
    Inherits LoadFixture

    ''' <summary>
    ''' Returns the exception instead of throwing it, or Nothing on success, so tests can inspect
    ''' the failure after the loader is released.
    ''' </summary>
    Private Function Load() As Exception
        Dim loader As New Loader()
        Try
            loader.Load(outputDir, resultsFile, 1)
        Catch ex As Exception
            Return ex
        Finally
            loader.CloseLastFile()
            loader.ArchiveIndexDB.Dispose(True)
        End Try
        Return Nothing
    End Function

    Private Sub SpoilLastAgeRecord()
        Dim lines() As String = File.ReadAllLines(Path.Combine(outputDir, "ageind.out"))
        ' Makes a non-numeric field in the last age line (step 2, stand 2), so the load fails
        ' after earlier records have been read.
        lines(lines.Length - 1) = lines(lines.Length - 1).Replace(" 100 50 ", " lots 50 ")
        File.WriteAllLines(Path.Combine(outputDir, "ageind.out"), lines)
    End Sub

    <Test()> Public Sub AFailedLoadDeletesTheNewResultsDBAndLeavesTheArchiveAsItWas()
        AnswerMessageBoxes(DialogResult.OK)
        SpoilLastAgeRecord()
        ' No results file existed before, so the one the failed load created must be gone.
        Assert.IsInstanceOf(Of LoaderException)(Load())
        Assert.IsFalse(File.Exists(resultsFile))
        ' ResultsDBName stays null, as OpenProject left it.
        Assert.IsTrue(Convert.IsDBNull(Scalar(archiveFile, "SELECT ResultsDBName FROM tblSimulation WHERE SimulationID = 1")))
        Assert.AreEqual(0, Query(archiveFile, "SELECT * FROM tblProcessedSPU").Rows.Count)
        Assert.IsEmpty(messages)
    End Sub

    <Test()> Public Sub AFailedLoadIntoAnExistingResultsDBPutsItBack()
        ' A results DB made from the template already exists, marked with run ID 99 so its return
        ' can be checked.
        File.Copy(templateFile, resultsFile)
        Execute(resultsFile, "INSERT INTO tblRunID (RunID) VALUES (99)")
        ' No answers the overwrite question; the test expects that to be the only box.
        AnswerMessageBoxes(DialogResult.No)
        SpoilLastAgeRecord()
        Assert.IsInstanceOf(Of LoaderException)(Load())
        Assert.AreEqual(1, messages.Count, "asked whether to overwrite the results DB")
        ' The marker row is back and no age rows remain, so the file holds its earlier content.
        Assert.AreEqual(99, Scalar(resultsFile, "SELECT RunID FROM tblRunID"))
        Assert.AreEqual(0, Query(resultsFile, "SELECT * FROM tblAgeIndicators").Rows.Count)
        ' Only the three DB files may remain, so any copy made during the load must be removed.
        CollectionAssert.AreEquivalent(New String() {"Archive.mdb", "Project.mdb", "Results.mdb"}, Directory.GetFiles(dbDir).Select(Function(f) Path.GetFileName(f)).ToArray(), "no backup left behind")
    End Sub

    <Test()> Public Sub OutputOfAnotherRunIsRefusedBeforeAnythingIsWritten()
        ' Rewrites the output as run 7 while Load asks for run 1; no answering timer is started,
        ' so any box would block the test.
        WriteOutput(7)
        Dim failure As Exception = Load()
        Assert.IsInstanceOf(Of LoaderException)(failure)
        StringAssert.Contains("wrong run number (7)", failure.Message)
        Assert.IsFalse(File.Exists(resultsFile))
    End Sub

    <Test()> Public Sub AMissingOutputFolderIsRefusedBeforeAnythingIsWritten()
        AnswerMessageBoxes(DialogResult.OK)
        ' This folder is never created.
        outputDir = Path.Combine(dbDir, "missing")
        Dim failure As Exception = Load()
        Assert.IsInstanceOf(Of LoaderException)(failure)
        StringAssert.Contains("missing does not exist", failure.Message)
        Assert.IsEmpty(messages, "the scheduler's load asks nothing")
        Assert.IsFalse(File.Exists(resultsFile))
    End Sub

    <Test()> Public Sub StandsOfANewClassifierCombinationGetANewClassifierSet()
        Assert.IsNull(Load())
        ' The SPU 2 stand has classifier values "2 1", the aspen combination.
        Dim aspenSet As Integer = CInt(Scalar(resultsFile, "SELECT UserDefdClassSetID FROM tblAgeIndicators WHERE SPUID = 2 AND TimeStep = 0"))
        Assert.AreEqual("Aspen,Good", Scalar(resultsFile, "SELECT Name FROM tblUserDefdClassSets WHERE UserDefdClassSetID = " & aspenSet))
        ' The set's values, joined in classifier order, must spell the set's name.
        Assert.AreEqual("Aspen,Good", String.Join(",", Query(resultsFile, "SELECT s.UserDefdSubClassName FROM tblUserDefdClassSetValues v INNER JOIN tblUserDefdSubclasses s ON v.UserDefdClassID = s.UserDefdClassID AND v.UserDefdSubclassID = s.UserDefdSubclassID WHERE v.UserDefdClassSetID = " & aspenSet & " ORDER BY v.UserDefdClassID").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()))
        ' The SPU 1 stand's values "1 1" match set 1 from Project.sql.
        Assert.AreEqual(1, Scalar(resultsFile, "SELECT UserDefdClassSetID FROM tblAgeIndicators WHERE SPUID = 1 AND TimeStep = 0"), "the project's own set")
    End Sub

    <Test()> Public Sub AClassifierValueWithAnApostropheKeepsOneSetPerCombination()
        ' The doubled apostrophe in the SQL literal stores O'Brien Creek; the value and the set
        ' name are changed together so they still match.
        Execute(inputFile, "UPDATE tblClassifierValues SET Name = 'O''Brien Creek' WHERE ClassifierID = 2", "UPDATE tblClassifierSets SET Name = 'Spruce,O''Brien Creek' WHERE ClassifierSetID = 1")
        Assert.IsNull(Load())
        Assert.AreEqual(1, Scalar(resultsFile, "SELECT UserDefdClassSetID FROM tblAgeIndicators WHERE SPUID = 1 AND TimeStep = 0"), "the project's own set")
        ' One distinct ID over three time steps shows the aspen set is found again, not made anew
        ' at each step.
        Assert.AreEqual(1, Query(resultsFile, "SELECT DISTINCT UserDefdClassSetID FROM tblAgeIndicators WHERE SPUID = 2").Rows.Count, "one set for all time steps of the aspen stand")
        Assert.AreEqual(1, Query(resultsFile, "SELECT * FROM tblUserDefdClassSets WHERE Name LIKE 'Aspen,%'").Rows.Count)
    End Sub

    <Test()> Public Sub EveryPairOfSPUAndDisturbanceTypeOutsideTheRunsScenarioFallsInTheSPUsOwnGroup()
        Assert.IsNull(Load())
        Dim groups As DataTable = Query(resultsFile, "SELECT SPUID, DistTypeID, DistGroupID FROM tblDisturbanceGroup ORDER BY SPUID, DistTypeID")
        ' SPU 1 with type 2 is the only pair in group 5; every other pair takes the group numbered
        ' like its SPU.
        CollectionAssert.AreEqual(New String() {"1 0 1", "1 1 1", "1 2 5", "2 0 2", "2 1 2", "2 2 2"}, groups.Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1) & " " & r(2)).ToArray())
    End Sub
End Class
