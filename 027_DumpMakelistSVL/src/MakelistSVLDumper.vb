' Looks up an archive-index simulation by the ID given as the only command-line argument, or 159
' when none is given, then follows it to its CBM run row and input database row. The shared
' Options instance gets the input database name and path, and is then requested with the matching
' .cbmproj path. The database is copied into the scheduler working directory. An SVLDumper is then
' run for the simulation's input simulation ID against the CBMRun\input folder. The exit code is 0
' on success and 1 on bad arguments or an unknown simulation ID.
Imports ArchiveIndexDataset
Imports System.IO
Public Module MakelistSVLDumper

    Function Main(ByVal CmdArgs() As String) As Integer
        Dim SimulationID As Integer = 159
        ' More than one argument fails with 1; no argument keeps the test ID.
        If CmdArgs.Length <> 1 Then
            If CmdArgs.Length = 0 Then
                Console.WriteLine("Running with Test parameters for AI Simulation ID 159")

            Else
                Console.WriteLine("Invalid parameters - need 1.")
                Return 1
            End If
        Else
            ' CInt throws on a non-numeric argument.
            SimulationID = CInt(CmdArgs(0))
        End If


        Dim currentSimRow As ArchiveIndexDataset.SimulationData.tblSimulationRow
        Dim currentRunRow As ArchiveIndexDataset.CBMRunData.tblCBMRunRow
        Dim currentInputDBRow As ArchiveIndexDataset.InputDBData.tblInputDBRow
        Dim currentInputDBFileInfo As FileInfo

        currentSimRow = ArchiveIndexDataset.SimulationController.Table.FindBySimulationID(SimulationID)
        If currentSimRow Is Nothing Then
            Console.WriteLine("Archive Index Simulation ID not found.")
            Return 1
        End If
        ' Only the simulation lookup is checked for Nothing; the run and input DB rows are used
        ' unchecked.
        currentRunRow = ArchiveIndexDataset.CbmRunController.Table.FindByCBMRunID(currentSimRow.CBMRunID)
        currentInputDBRow = ArchiveIndexDataset.InputDbController.Table.FindByInputDBID(currentRunRow.InputDBID)

        currentInputDBFileInfo = New FileInfo(System.IO.Path.Combine(currentInputDBRow.Path, currentInputDBRow.Name))
        ' Drops the last four characters of the file name, so "forest.mdb" gives
        ' Path\forest.cbmproj.
        Dim cbmproj_file As String = currentInputDBRow.Path & "\" & currentInputDBFileInfo.Name.Remove(currentInputDBFileInfo.Name.Length - 4, 4) & ".cbmproj"

        ''CBMProject set Input and Project paths and such.
        Dim cbmInputPath As String = System.IO.Path.Combine(Options.getInstance("", True).SimulationSchedulerWorkingDirectory, System.IO.Path.Combine("CBMRun", "input"))
        Options.getInstance("", True).InputDbFileName = currentInputDBFileInfo.Name
        Options.getInstance("", True).InputDbPath = currentInputDBRow.Path
        Options.getInstance(cbmproj_file, True)

        If Not Directory.Exists(cbmInputPath) Then
            Directory.CreateDirectory(cbmInputPath)
        End If

        If System.IO.File.Exists(Path.Combine(currentInputDBRow.Path, currentInputDBRow.Name)) Then
            ' Overwrites any earlier copy; a missing source file is skipped without a message.
            System.IO.File.Copy(Path.Combine(currentInputDBRow.Path, currentInputDBRow.Name), Path.Combine(Options.getInstance("", True).SimulationSchedulerWorkingDirectory, currentInputDBRow.Name), True)
        End If
        Dim dumper As New Retrievers.SVLDumper("svl", ".ini", currentSimRow.InputSimulationID, cbmInputPath)
        Console.WriteLine("Simulation ID: " & SimulationID)
        Console.WriteLine("cbmInputPath: " & cbmInputPath)
        dumper.Dump()
        Return 0
    End Function

End Module
