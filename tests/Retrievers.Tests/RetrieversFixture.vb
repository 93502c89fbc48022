' Each test runs on a project of its own: a copy of the shipped input DB template holding a small project (Project.sql), a copy of the shipped archive DB naming it as simulation 1, a project file, and a scheduler working folder.
Imports System.Data.OleDb
Imports System.IO
Imports NUnit.Framework

Public MustInherit Class RetrieversFixture
    Protected dbDir As String
    Protected dbFile As String
    Protected archiveFile As String
    Protected workDir As String
    Private Shared toolboxOptions As [Global].Options
    ''' <summary>
    ''' The private shared _instance field of Options, reset in CloseProject through reflection.
    ''' </summary>
    Private Shared ReadOnly currentOptions As Reflection.FieldInfo = GetType([Global].Options).GetField("_instance", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)

    <SetUp()> Public Sub OpenProject()
        toolboxOptions = [Global].Options.getInstance("", True)
        Dim dbs As String = Path.Combine([Global].Options.StartupPath, Path.Combine("Admin", "DBs"))
        ' A GUID makes the folder unique per test.
        dbDir = Path.Combine(Path.GetTempPath(), "rettest" & Guid.NewGuid().ToString("N"))
        ' The working folder sits inside dbDir, so one delete in teardown removes everything.
        workDir = Path.Combine(dbDir, "Temp")
        Directory.CreateDirectory(workDir)
        dbFile = Path.Combine(dbDir, "Project.mdb")
        archiveFile = Path.Combine(dbDir, "Archive.mdb")
        File.Copy(Path.Combine(dbs, "InputDB_Template.mdb"), dbFile)
        File.Copy(Path.Combine(dbs, "ArchiveIndex_Beta_Install.mdb"), archiveFile)
        Using sql As New StreamReader(GetType(RetrieversFixture).Assembly.GetManifestResourceStream("Project.sql"))
            Execute(dbFile, sql.ReadToEnd().Split(New String() {vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) Not l.StartsWith("--")).ToArray())
        End Using
        ' Input DB 1, CBM run 1 and stand initialization 1 are all tied together by simulation 1,
        ' the ID the tests pass to each Main.
        Execute(archiveFile, _
            "INSERT INTO tblInputDB (InputDBID, Name, Path, Description, InputPermArchID) VALUES (1, 'Project.mdb', '" & dbDir & "', 'Retrievers tests', 1)", _
            "INSERT INTO tblCBMRun (CBMRunID, Name, InputDBID, InputCBMRunID, CBMVersionID, ClientID, Status) VALUES (1, 'Run', 1, 1, 1, 1, 1)", _
            "INSERT INTO tblStandInitialization (StandInitializationID, Name, InputDBID, InputStandInitializationID, MakelistVersionID, ClientID, Status) VALUES (1, 'Stand initialization', 1, 1, 1, 1, 1)", _
            "INSERT INTO tblSimulation (SimulationID, Name, InputDBID, InputSimulationID, CBMRunID, StandInitializationID, Status) VALUES (1, 'Simulation', 1, 1, 1, 1, 1)")
        Dim options As [Global].Options = [Global].Options.getInstance(Path.Combine(dbDir, "Project.cbmproj"), True)
        ' Both this path and the working directory end with a separator; the archive index path is
        ' set without one.
        options.InputDbPath = dbDir & Path.DirectorySeparatorChar
        options.InputDbFileName = "Project.mdb"
        options.ArchiveIndexDbPath = dbDir
        options.ArchiveIndexDbFileName = "Archive.mdb"
        options.SimulationSchedulerWorkingDirectory = workDir & Path.DirectorySeparatorChar
        ' The options are saved, then both datasets are refreshed after the paths point at the
        ' test's files.
        options.save()
        RefreshAll()
    End Sub

    <TearDown()> Public Sub CloseProject()
        ' Connections are closed before the options are restored and the folder is deleted.
        GeneratedDataset.Utilities.EnsureConnectionIsClosed()
        ArchiveIndexDataset.Utilities.EnsureConnectionIsClosed()
        currentOptions.SetValue(Nothing, toolboxOptions)
        ' Refreshed again once the earlier options are back in place.
        RefreshAll()
        Try
            ' A failed delete is swallowed so cleanup cannot fail the test.
            Directory.Delete(dbDir, True)
        Catch
        End Try
    End Sub

    Private Shared Sub RefreshAll()
        GeneratedDataset.RefreshAll.DoRefreshAll()
        ArchiveIndexDataset.Utilities.DoRefreshAll()
    End Sub

    ''' <summary>A forest stand of stand initialization 1 (SVO 1 in SPU 1), as makelist output loaded into the project.</summary>
    Protected Sub AddStand()
        ' One attributes row and two species rows, species 2 all zero; StandFiles compares these
        ' figures with svl001.ini.
        Execute(dbFile, _
            "INSERT INTO tblSVLAttributes (SVOID, StandInitID, SPUID, SVOArea, CreationDisturbance, YearsSinceLastDist, YearsSinceLUC, TotalSoilPoolCarbon, VFSoilPoolC_AG, VFSoilPoolC_BG, FSoilPoolC_AG, FSoilPoolC_BG, MSoilPoolC, SSoilPoolC_AG, SSoilPoolC_BG, StemSnagPoolC_SW, BranchSnagPoolC_SW, StemSnagPoolC_HW, BranchSnagPoolC_HW, BlackCPool, PSoilPoolC, ClassifierSetID, UNFCCForestType, isKF33, UNFCCCYear, isKF34, UNFCCProjectType, projectID) VALUES (1, 1, 1, 100, 1, 20, 0, 14, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 2, 0, 0, 0, 0, 0)", _
            "INSERT INTO tblSVLBySpeciesType (SVOID, SpeciesTypeID, StandInitID, Age, YearsInState, GCID, MgmtTypeID, MaturityTypeID, MerchantableBiomassCarbon, FoliageBiomassCarbon, OtherBiomassCarbon, SubMerchantableBiomassCarbon, CoarseRootBiomassCarbon, FineRootBiomassCarbon, TotalBiomassCarbon) VALUES (1, 1, 1, 20, 20, 1, 1, 1, 10, 2, 3, 1, 2, 1, 19)", _
            "INSERT INTO tblSVLBySpeciesType (SVOID, SpeciesTypeID, StandInitID, Age, YearsInState, GCID, MgmtTypeID, MaturityTypeID, MerchantableBiomassCarbon, FoliageBiomassCarbon, OtherBiomassCarbon, SubMerchantableBiomassCarbon, CoarseRootBiomassCarbon, FineRootBiomassCarbon, TotalBiomassCarbon) VALUES (1, 2, 1, 20, 20, 1, 1, 1, 0, 0, 0, 0, 0, 0, 0)")
    End Sub

    ''' <summary>Makelist output for SPU 1: one stand of 100 ha, classifier values 2 2 (set 1).</summary>
    Protected Sub WriteMakelistOutput()
        ' The folder under the working directory where the loader reads makelist output.
        Dim output As String = Path.Combine(workDir, "Makelist", "output")
        Directory.CreateDirectory(output)
        ' The lines are a header, the 100 ha stand, two species lines, a pool line and the
        ' classifier line "2 2 ..."; the final "" adds an empty last line.
        File.WriteAllLines(Path.Combine(output, "svl001.dat"), New String() {"0 0", "1 100.0 0 1 20 0", "1 20 20 1 1 1 10 2 3 1 2 1 19", "2 20 20 1 1 1 0 0 0 0 0 0 0", _
            "14 1 1 1 1 1 1 1 1 1 1 1 1 1", "2 2 0 0 1990 0 0 0", ""})
    End Sub

    ''' <summary>The lines of a written input file, split into fields.</summary>
    Protected Shared Function Lines(ByVal ParamArray pathParts() As String) As String()()
        ' Splits on spaces and tabs and drops empty fields, so runs of blanks do not make empty
        ' entries.
        Return File.ReadAllLines(Path.Combine(pathParts)).Select(Function(l) l.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)).ToArray()
    End Function
End Class
