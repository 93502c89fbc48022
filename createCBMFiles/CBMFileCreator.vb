' The engine twin of 022: writes the CBM input files of an archive index simulation into the simulation scheduler working directory.
Imports System.IO
Imports [Global]
Imports Retrievers
Imports ArchiveIndexDataset
Imports ArchiveIndexDataset.InputDBData
Imports ArchiveIndexDataset.CBMRunData
Imports ArchiveIndexDataset.SimulationData

Public Module CBMFileCreator

    ''' <summary>
    ''' One argument, the Archive Index Simulation ID; returns 1 for a wrong argument count, 0 once
    ''' the files are written.
    ''' </summary>
    Public Function Main(ByVal CmdArgs() As String) As Integer
        If CmdArgs.Length <> 1 Then
            Console.WriteLine("Invalid parameters - need 1, the Archive Index Simulation ID.")
            Return 1
        End If
        Dim archiveIndexSimulationID As Integer = CInt(CmdArgs(0))

        Dim simulationRow As tblSimulationRow = SimulationController.Table.FindBySimulationID(archiveIndexSimulationID)
        Dim cbmRunRow As tblCBMRunRow = CbmRunController.Table.FindByCBMRunID(simulationRow.CBMRunID)
        Dim inputDbRow As tblInputDBRow = InputDbController.Table.FindByInputDBID(cbmRunRow.InputDBID)
        Dim inputFileInfo As New IO.FileInfo(IO.Path.Combine(inputDbRow.Path, inputDbRow.Name))
        Dim CBMProjectFilename As String = String.Format("{0}\{1}.cbmproj", inputDbRow.Path, inputFileInfo.Name.Remove(inputFileInfo.Name.Length - 4, 4))

        Options.getInstance("", True).InputDbFileName = inputFileInfo.Name
        Options.getInstance("", True).InputDbPath = inputDbRow.Path
        Options.getInstance(CBMProjectFilename, True)
        If System.IO.File.Exists(System.IO.Path.Combine(inputDbRow.Path, inputDbRow.Name)) Then
            File.Copy(IO.Path.Combine(inputDbRow.Path, inputDbRow.Name), IO.Path.Combine(Options.getInstance("", True).SimulationSchedulerWorkingDirectory, inputDbRow.Name), True)
        End If

        Dim inputs As New CommonInputFiles(simulationRow.InputSimulationID, IO.Path.Combine(Options.getInstance("", True).SimulationSchedulerWorkingDirectory, inputDbRow.Name))
        inputs.CreateCBMFiles(cbmRunRow.CBMRunID)
        inputs.Dispose()
        Return 0
    End Function

End Module
