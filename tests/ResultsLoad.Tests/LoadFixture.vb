' Each test runs on a project of its own: a copy of the shipped input DB template holding a small project (Project.sql), a copy of the
' shipped archive DB naming it as simulation 1, project options pointing at both and at the shipped results DB template, and an engine
' output folder written as the engine writes it.
Imports System.Data.OleDb
Imports System.IO
Imports System.Reflection
Imports NUnit.Framework

''' <summary>
''' NUnit runs OpenProject before and CloseProject after each test of every derived fixture.
''' </summary>
Public MustInherit Class LoadFixture
    Protected dbDir As String
    Protected inputFile As String
    Protected archiveFile As String
    Protected outputDir As String
    Protected resultsFile As String
    Protected templateFile As String
    ''' <summary>
    ''' The timer handler fills this list, and CloseProject clears it.
    ''' </summary>
    Protected messages As New List(Of String)
    ''' <summary>
    ''' Created by the first call to AnswerMessageBoxes in a test; Nothing means no box is being
    ''' answered.
    ''' </summary>
    Private messageBoxes As Timer
    Private answer As DialogResult
    Private Shared toolboxOptions As [Global].Options
    ''' <summary>
    ''' The private shared _instance field of Options, which CloseProject resets through reflection.
    ''' </summary>
    Private Shared ReadOnly currentOptions As FieldInfo = GetType([Global].Options).GetField("_instance", BindingFlags.NonPublic Or BindingFlags.Static)

    <SetUp()> Public Sub OpenProject()
        toolboxOptions = [Global].Options.getInstance("", True)
        Dim dbs As String = Path.Combine([Global].Options.StartupPath, Path.Combine("Admin", "DBs"))
        ' A fresh GUID gives each test its own folder, so files left by a failed delete cannot
        ' clash with later tests.
        dbDir = Path.Combine(Path.GetTempPath(), "loadtest" & Guid.NewGuid().ToString("N"))
        outputDir = Path.Combine(dbDir, "output")
        Directory.CreateDirectory(outputDir)
        inputFile = Path.Combine(dbDir, "Project.mdb")
        archiveFile = Path.Combine(dbDir, "Archive.mdb")
        resultsFile = Path.Combine(dbDir, "Results.mdb")
        templateFile = Path.Combine(dbs, "RRDB_TemplateV4.mdb")
        File.Copy(Path.Combine(dbs, "InputDB_Template.mdb"), inputFile)
        File.Copy(Path.Combine(dbs, "ArchiveIndex_Beta_Install.mdb"), archiveFile)
        ' Project.sql is read as an embedded resource, so the resource name must match exactly.
        Using sql As New StreamReader(GetType(LoadFixture).Assembly.GetManifestResourceStream("Project.sql"))
            ' Each line is taken as one statement; empty lines are dropped and lines starting with
            ' "--" are skipped as comments.
            Execute(inputFile, sql.ReadToEnd().Split(New String() {vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) Not l.StartsWith("--")).ToArray())
        End Using
        ' Input DB 1 points at the test folder, and simulation 1 uses it with input simulation 1.
        Execute(archiveFile, _
            "INSERT INTO tblInputDB (InputDBID, Name, Path, Description) VALUES (1, 'Project.mdb', '" & dbDir & "', 'Loader tests')", _
            "INSERT INTO tblSimulation (SimulationID, Name, InputDBID, InputSimulationID, RulesVersionID, YearsInTimestep, Status) VALUES (1, 'Simulation', 1, 1, 4, 1, 1)")
        Dim options As [Global].Options = [Global].Options.getInstance(Path.Combine(dbDir, "Project.cbmproj"), True)
        options.InputDbPath = dbDir
        options.InputDbFileName = "Project.mdb"
        options.AiDbPath = dbDir
        options.AiDbFileName = "Archive.mdb"
        options.RunResultsTemplateDbPath = templateFile
        ' Run 1 matches simulation 1, the run the load tests ask for; RuleTests rewrites it with
        ' run 7 to test refusal.
        WriteOutput(1)
    End Sub

    <TearDown()> Public Sub CloseProject()
        If messageBoxes IsNot Nothing Then messageBoxes.Stop()
        messageBoxes = Nothing
        messages.Clear()
        ' OpenForms is copied first, because closing a form removes it from that collection while
        ' the loop runs.
        For Each frm As Form In New ArrayList(Application.OpenForms)
            frm.Close()
        Next
        ' A loader that threw may have left the archive index instance open, so it is disposed
        ' here.
        If PostProcessorLoader.ArchiveIndexDB.HasInstance Then PostProcessorLoader.ArchiveIndexDB.GetInstance().Dispose(True)
        currentOptions.SetValue(Nothing, toolboxOptions)
        Try
            ' A failed delete is swallowed so cleanup cannot fail the test; the GUID folder name
            ' keeps leftovers apart.
            Directory.Delete(dbDir, True)
        Catch
        End Try
    End Sub

    ''' <summary>The engine's output for run runID: three time steps of one spruce stand in SPU 1 and one aspen stand in SPU 2, a harvest in SPU 1.</summary>
    Protected Sub WriteOutput(ByVal runID As Integer)
        ' Fourteen fields, eight -99 then six 0, placed between the classifier values and the
        ' figures of the age, pool, flux and disturbance lines.
        Dim slots As String = " -99 -99 -99 -99 -99 -99 -99 -99 0 0 0 0 0 0 "
        Dim age, pool, flux, dist, nodist, nir As New List(Of String)
        For t As Integer = 0 To 2
            For Each stand As String In New String() {"1 1 1", "2 2 1"}
                ' With "2 2 1", spu is "2" and classifiers is "2 1"; Substring(0, 1) holds only
                ' for one-digit SPU IDs.
                Dim spu As String = stand.Substring(0, 1), classifiers As String = stand.Substring(2)
                ' For run 1, step 0 and stand "1 1 1" this gives "1 0 1 3 1 1", then the slots,
                ' then "100 50 30 80".
                age.Add(runID & " " & t & " " & spu & " 3 " & classifiers & slots & "100 50 30 80")
                pool.Add(runID & " " & t & " " & spu & " " & classifiers & slots & Numbers(1, 25))
                ' Flux lines carry an extra 0 after the time step, and 41 values.
                flux.Add(runID & " " & t & " 0 " & spu & " " & classifiers & slots & Numbers(1, 41))
            Next
            ' Time step 0 gets no disturbance, so the files hold two lines each: SPU 1, type 2, at
            ' steps 1 and 2.
            If t > 0 Then
                dist.Add(runID & " " & t & " 2 1 1 1" & slots & "10 5")
                nodist.Add(runID & " " & t & " 2 1 3")
            End If
            nir.Add(t & " 1 " & Numbers(1, 28))
        Next
        File.WriteAllLines(Path.Combine(outputDir, "ageind.out"), age.ToArray())
        File.WriteAllLines(Path.Combine(outputDir, "poolind.out"), pool.ToArray())
        File.WriteAllLines(Path.Combine(outputDir, "fluxind.out"), flux.ToArray())
        File.WriteAllLines(Path.Combine(outputDir, "distinds.out"), dist.ToArray())
        File.WriteAllLines(Path.Combine(outputDir, "nodist.fil"), nodist.ToArray())
        File.WriteAllLines(Path.Combine(outputDir, "NIROutput.txt"), nir.ToArray())
        File.WriteAllText(Path.Combine(outputDir, "report.fil"), "Run " & runID & " completed" & vbLf)
    End Sub

    Private Shared Function Numbers(ByVal first As Integer, ByVal last As Integer) As String
        ' Numbers(1, 25) gives "1 2 ... 25", with last - first + 1 values; Range throws if that
        ' count is negative.
        Return String.Join(" ", Enumerable.Range(first, last - first + 1).Select(Function(i) i.ToString()).ToArray())
    End Function

    ''' <summary>Answers every message box with the given answer until the test ends, keeping their texts.</summary>
    Protected Sub AnswerMessageBoxes(ByVal reply As DialogResult)
        ' The reply is set before the early return, so a later call changes the answer for boxes
        ' still to come.
        answer = reply
        If messageBoxes IsNot Nothing Then Return
        ' A Windows Forms timer ticks through the message loop, which keeps running while a modal
        ' box is open, so the handler can close the box.
        messageBoxes = New Timer With {.Interval = 50}
        AddHandler messageBoxes.Tick, Sub()
                                          For Each frm As Form In New ArrayList(Application.OpenForms)
                                              ' The box is found by an internal type name and its
                                              ' text through a private field; if that field is
                                              ' absent, GetField returns Nothing and GetValue
                                              ' throws.
                                              If frm.GetType().Name = "MessageBoxForm" AndAlso frm.Visible Then
                                                  messages.Add(CStr(frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)))
                                                  ' Setting DialogResult on a modal form closes it,
                                                  ' and the waiting Show call returns this answer.
                                                  frm.DialogResult = answer
                                              End If
                                          Next
                                      End Sub
        messageBoxes.Start()
    End Sub

    Protected Shared Function Scalar(ByVal file As String, ByVal sql As String) As Object
        ' Returns the first column of the first row; a query that finds no rows throws here.
        Return Query(file, sql).Rows(0)(0)
    End Function
End Class
