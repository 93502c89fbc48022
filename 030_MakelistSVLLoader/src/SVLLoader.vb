Imports SVL_Loader
Imports ArchiveIndexDataset.SimulationDatasetTableAdapters
Imports ArchiveIndexDataset
Imports System.IO
Imports [Global]
Public Module SVLLoader

    Public Function Main(ByVal CmdArgs() As String) As Integer

        ' This default stays only when no argument is given.
        Dim simID As Int32 = 25
        Dim MakelistOutputDir As String = Nothing
        Dim TempDir As String = Nothing
        ' One argument is the simulation ID, and a non-numeric one makes CType throw. No arguments
        ' selects the fixed test paths, and more than one returns 1.
        If CmdArgs.Length <> 1 Then
            If CmdArgs.Length = 0 Then
                Console.WriteLine("Running with Test parameters for AI Simulation ID 159")
                MakelistOutputDir = "C:\Program Files\Operational-Scale CBM-CFS3\Temp\Makelist\output"
                TempDir = "C:\Program Files\Operational-Scale CBM-CFS3\Temp\"
            Else
                Console.WriteLine("Invalid parameters - need 1.")
                Return (1)
            End If
        Else
            simID = CType(CmdArgs(0), Int32)
        End If


        ArchiveIndexDataset.Utilities.DoRefreshAll()

        Dim simRow As SimulationData.tblSimulationRow
        Dim standInitRow As StandInitializationData.tblStandInitializationRow
        Dim inputRow As InputDBData.tblInputDBRow
        simRow = SimulationController.Table.FindBySimulationID(simID)
        If simRow Is Nothing Then
            Console.WriteLine("Archive Index Simulation ID not found.")
            Return (1)
        End If
        standInitRow = ArchiveIndexDataset.StandInitController.Table.FindByStandInitializationID(simRow.StandInitializationID)
        inputRow = ArchiveIndexDataset.InputDbController.Table.FindByInputDBID(standInitRow.InputDBID)
        Dim fi As FileInfo = New FileInfo(Path.Combine(inputRow.Path, inputRow.Name))
        ' Drops the last four characters of the file name, so "proj.mdb" in folder P gives
        ' "P\proj.cbmproj".
        Dim simProjDir As String = String.Format("{0}\{1}.cbmproj", inputRow.Path, _
                fi.Name.Remove(fi.Name.Length - 4, 4))
        Options.getInstance("", True).InputDbFileName = fi.Name
        Options.getInstance("", True).InputDbPath = inputRow.Path
        Options.getInstance(simProjDir, True)
        Dim sourceDb As String
        sourceDb = Path.Combine(inputRow.Path, inputRow.Name)

        Dim tempDB As String = Path.Combine(Options.getInstance("", True).SimulationSchedulerWorkingDirectory, inputRow.Name())

        ' The copy overwrites any earlier one and is skipped when the source is absent.
        If File.Exists(sourceDb) Then File.Copy(sourceDb, tempDB, True)


        If MakelistOutputDir Is Nothing Then
            MakelistOutputDir = Path.Combine(Options.getInstance("", True).SimulationSchedulerWorkingDirectory, "Makelist\output")
            ' The database name is appended directly to the working directory string.
            TempDir = Options.getInstance("", True).SimulationSchedulerWorkingDirectory & inputRow.Name
        End If
        If Directory.Exists(MakelistOutputDir) Then
            ' Points the input path at the temporary copy, so the loader writes there rather than
            ' to the source.
            Options.getInstance("", True).InputDbPath = Path.GetDirectoryName(tempDB)
            Dim l As MakelistResultsLoader = New MakelistResultsLoader(standInitRow.InputStandInitializationID, MakelistOutputDir, False, TempDir)
            l.Load()
            File.Copy(tempDB, sourceDb, True)
            l.Dispose()
            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()
        Else
            ' The source database is left unchanged.
            Return (1)
        End If
        Return (0)
    End Function
End Module
