Imports System.IO
Imports [Global]
Imports Retrievers
Imports ArchiveIndexDataset
Imports ArchiveIndexDataset.InputDBData
Imports ArchiveIndexDataset.CBMRunData
Imports ArchiveIndexDataset.SimulationData

''' <summary>
''' Program to create a set of makelist* for a provided Archive Index Simulation ID in the simulation scheduler working directory
''' </summary>
''' <remarks>
''' Call from command line with one argument which is the Archive Index Simulation ID.
''' </remarks>
Public Module MakelistFileCreator


    ''' <summary>
    ''' Main method to create a set of Makelist* files
    ''' </summary>
    ''' <param name="CmdArgs">command line argument, must be only one which is the Archive Index Simulation ID</param>
    ''' <returns>1 for failure, 0 for success</returns>
    Public Function Main(ByVal CmdArgs() As String) As Integer
        ' Exactly one argument is accepted; any other count returns 1 before any lookup.
        If CmdArgs.Length <> 1 Then
            Console.WriteLine("Invalid parameters - need 1, the Archive Index Simulation ID.")
            Return 1
        End If
        Dim archiveIndexSimulationID As Integer = CInt(CmdArgs(0))


        Dim simulationRow As tblSimulationRow = SimulationController.Table.FindBySimulationID(archiveIndexSimulationID)
        If simulationRow Is Nothing Then
            Console.WriteLine("Archive Index Simulation ID not found.")
            Return 1
        End If
        Dim cbmRunRow As tblCBMRunRow = CbmRunController.Table.FindByCBMRunID(simulationRow.CBMRunID)
        Dim inputDbRow As tblInputDBRow = InputDbController.Table.FindByInputDBID(cbmRunRow.InputDBID)
        Dim inputFileInfo As New IO.FileInfo(IO.Path.Combine(inputDbRow.Path, inputDbRow.Name))
        ' Strips the last four characters, taken as a dot and a three-letter extension, so
        ' "Path\run.mdb" gives "Path\run.cbmproj" in the same folder.
        Dim CBMProjectFilename As String = String.Format("{0}\{1}.cbmproj", inputDbRow.Path, inputFileInfo.Name.Remove(inputFileInfo.Name.Length - 4, 4))

        'Set up operating params
        Options.getInstance("", True).InputDbFileName = inputFileInfo.Name
        Options.getInstance("", True).InputDbPath = inputDbRow.Path
        Options.getInstance(CBMProjectFilename, True)
        If System.IO.File.Exists(System.IO.Path.Combine(inputDbRow.Path, inputDbRow.Name)) Then
            ' True overwrites a copy left in the working folder by an earlier run. When the source
            ' file is absent nothing is copied.
            File.Copy(IO.Path.Combine(inputDbRow.Path, inputDbRow.Name), IO.Path.Combine(Options.getInstance("", True).SimulationSchedulerWorkingDirectory, inputDbRow.Name), True)
        End If

        ' The list files are built from the copy in the working folder, not the archived original.
        Dim inputs As New CommonInputFiles(simulationRow.InputSimulationID, IO.Path.Combine(Options.getInstance("", True).SimulationSchedulerWorkingDirectory, inputDbRow.Name))
        inputs.CreateMakelistFiles()
        Return 0


    End Function




End Module
