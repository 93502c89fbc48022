Imports Microsoft.Data.Odbc
Imports [Global]
Imports GeneratedDataset
Imports System.IO
Imports [Global].StringUtilities
Imports GeneratedDataset.Utilities
Imports GeneratedDataset.ProjectDatabase


Public Class InputDB
    Inherits DBObject
    Private Const CBM_INPUTDB_SIGNITURE_TABLE_NAME As String = "tblEcoBoundary"

    'CONSTRUCTORS
    Public Sub New(ByVal inputDBPath As String, ByVal inputDBName As String, ByVal validationRequired As Boolean)
        Me.New(IO.Path.Combine(inputDBPath, inputDBName), validationRequired)
    End Sub

    Public Sub New(ByVal inputDBPathnName As String, ByVal validationRequired As Boolean)
        ' The signature table name and an error message naming the path are handed to the base
        ' constructor.
        MyBase.New(inputDBPathnName, False, validationRequired, CBM_INPUTDB_SIGNITURE_TABLE_NAME, String.Format(GetStringResource("invalidCBMSpecificDBPath"), inputDBPathnName, "InputDB"))
    End Sub

    ''' <summary>
    ''' Every lookup calls this first, so the generated dataset reflects whichever database the
    ''' current options point to; the connection is closed afterwards.
    ''' </summary>
    Public Shared Sub GeneratedDatasetReferesher()
        RefreshAll.DoRefreshAll()
        EnsureConnectionIsClosed()
    End Sub

    'FUNCTIONS
    Public Function SimIDs() As ArrayList
        GeneratedDatasetReferesher()
        Dim tmpList As New ArrayList
        Dim row As DataRow
        For Each row In GeneratedDataset.SimulationAssumptionForm.Table.Rows
            tmpList.Add(row("SimulationID"))
        Next
        Return tmpList
    End Function

    Public Function SimID(ByVal simName As String) As Integer
        GeneratedDatasetReferesher()
        ' Single quotes are doubled for the DataTable filter, e.g. O'Brien becomes Name =
        ' 'O''Brien'.
        Dim selectStatement As String = "Name = '" & Replace(simName, "'", "''") & "'"
        Dim arySelectedRows() As DataRow = GeneratedDataset.SimulationAssumptionForm.Table.Select(selectStatement)

        ' When no simulation has this name the function ends without a Return and yields 0.
        If Not arySelectedRows Is Nothing Then
            If arySelectedRows.Length = 1 Then 'success
                Return CInt(arySelectedRows(0)("SimulationID"))
            ElseIf arySelectedRows.Length > 1 Then 'major problem, multiple StandInitialization with same primary key
                '1 cannot have too many StandInitialization-ies in this DB
                Throw New Exception(String.Format(GetStringResource("ProjectManagerError03"), simName))
            ElseIf arySelectedRows.Length < 1 Then
            End If
        End If
    End Function

    Public Function StandInitIDs() As ArrayList
        GeneratedDatasetReferesher()
        Dim tmpList As New ArrayList
        Dim row As DataRow
        For Each row In GeneratedDataset.StandInitializationForm.Table.Rows
            tmpList.Add(row("StandInitID"))
        Next
        Return tmpList
    End Function

    Public Function StandInitID(ByVal simID As Integer) As Integer
        GeneratedDatasetReferesher()
        Dim selectStatement As String = "SimulationID = " & CStr(simID)
        Dim arySelectedRows() As DataRow = GeneratedDataset.SimulationAssumptionForm.Table.Select(selectStatement)

        ' Exactly one simulation row must match; no match, several matches, or a null StandInitID
        ' each throw.
        If arySelectedRows.Length = 1 Then 'success
            If Not Convert.IsDBNull(arySelectedRows(0)("StandInitID")) Then
                Return CInt(arySelectedRows(0)("StandInitID"))
            Else
                Throw New Exception(String.Format(GetStringResource("ProjectManagerError04"), simID, FullPath))
            End If
        ElseIf arySelectedRows.Length < 1 Then 'major problem, cannot find a StandInitialization that relates to the given SimulationID
            Throw New Exception(String.Format(GetStringResource("ProjectManagerError05"), simID, FullPath))
        ElseIf arySelectedRows.Length > 1 Then 'major problem, multiple StandInitialization with same primary key
            Throw New Exception(String.Format(GetStringResource("ProjectManagerError06"), FullPath))
        End If


    End Function

    Public Function CBMRunIDs() As ArrayList
        GeneratedDatasetReferesher()
        Dim tmpList As New ArrayList
        Dim row As DataRow
        For Each row In GeneratedDataset.RunTableForm.Table.Rows
            tmpList.Add(row("RunID"))
        Next
        Return tmpList
    End Function

    Public Function CBMRunID(ByVal simID As Integer) As Integer
        GeneratedDatasetReferesher()
        Dim selectStatement As String = "SimulationID = " & CStr(simID)
        Dim arySelectedRows() As DataRow = GeneratedDataset.SimulationAssumptionForm.Table.Select(selectStatement)

        ' Exactly one simulation row must match and its RunID must not be null; otherwise an
        ' exception is thrown.
        If arySelectedRows.Length = 1 Then 'success
            If Not Convert.IsDBNull(arySelectedRows(0)("RunID")) Then
                Return CInt(arySelectedRows(0)("RunID"))
            Else
                Throw New Exception(String.Format(GetStringResource("ProjectManagerError07"), simID, FullPath))
            End If
        ElseIf arySelectedRows.Length < 1 Then 'major problem, cannot find a run that relates to the given SimulationID
            Throw New Exception(String.Format(GetStringResource("ProjectManagerError08"), simID, FullPath))
        ElseIf arySelectedRows.Length > 1 Then 'major problem, multiple simulations with same primary key
            Throw New Exception(String.Format(GetStringResource("ProjectManagerError09"), FullPath))
        End If
    End Function

    Public Function RRDB(ByVal simID As Integer) As ResultsDB
        GeneratedDatasetReferesher()
        Dim selectStatement As String = "SimulationID = " & CStr(simID)
        Dim arySelectedRows() As DataRow = GeneratedDataset.SimulationAssumptionForm.Table.Select(selectStatement)

        If arySelectedRows.Length = 1 Then 'success
            ' Both rrdbPath and rrdbName must be present to build the results database object.
            If Not Convert.IsDBNull(arySelectedRows(0)("rrdbPath")) AndAlso Not Convert.IsDBNull(arySelectedRows(0)("rrdbName")) Then
                Return New ResultsDB(FieldToString(arySelectedRows(0), "rrdbPath"), FieldToString(arySelectedRows(0), "rrdbName"))
            Else
                Throw New Exception(String.Format(GetStringResource("ProjectManagerError10"), simID, FullPath))
            End If
        ElseIf arySelectedRows.Length < 1 Then 'major problem, cannot find a results database that relates to the given SimulationID
            Throw New Exception(String.Format(GetStringResource("ProjectManagerError11"), simID, FullPath))
        ElseIf arySelectedRows.Length > 1 Then 'major problem, multiple simulations with same primary key
            Throw New Exception(String.Format(GetStringResource("ProjectManagerError12"), FullPath))
        End If

    End Function

    ''' <summary>
    ''' Each of these helpers calls RRDB, so every call refreshes the dataset and queries the table
    ''' again.
    ''' </summary>
    Public Function RRDBPath(ByVal simID As Integer) As String
        Return RRDB(simID).Path
    End Function

    Public Function RRDBName(ByVal simID As Integer) As String
        Return RRDB(simID).name
    End Function

    Public Function RRDBFullPathnName(ByVal simID As Integer) As String
        Return RRDB(simID).PathnName
    End Function

    Public Function StandInitName(ByVal standInitID As Integer) As String
        GeneratedDatasetReferesher()

        Dim selectStatement As String = "StandInitID = " & CStr(standInitID)
        Dim arySelectedRows() As DataRow = GeneratedDataset.StandInitializationForm.Table.Select(selectStatement)
        ' StandInitID is treated as a primary key, so one row is expected and any other count
        ' throws.
        If arySelectedRows.Length = 1 Then 'success
            Return arySelectedRows(0)("Name")
        ElseIf arySelectedRows.Length < 1 Then 'major problem, too few StandInitialization with same primary key
            '1 must have the one and only StandInitialization in this DB
            Throw New Exception(GetStringResource("ProjectManagerError13") & standInitID)
        ElseIf arySelectedRows.Length > 1 Then 'major problem, multiple StandInitialization with same primary key
            '1 cannot have too many StandInitialization-ies in this DB
            Throw New Exception(String.Format(GetStringResource("ProjectManagerError14"), standInitID, PathnName))
        End If
    End Function

    ''' <summary>
    ''' The empty filter matches every row, so this is the first stand initialization's name; with
    ''' an empty table the result is Nothing.
    ''' </summary>
    Public Function StandInitName(ByVal simName As String) As String
        GeneratedDatasetReferesher()

        Dim selectStatement As String = ""
        Dim arySelectedRows() As DataRow = GeneratedDataset.StandInitializationForm.Table.Select(selectStatement)
        If Not arySelectedRows Is Nothing AndAlso arySelectedRows.Length > 0 Then 'success
            Return arySelectedRows(0)("Name")
        End If
    End Function

    Public Function SimName(ByVal simID As Integer) As String
        GeneratedDatasetReferesher()

        Dim selectStatement As String = "SimulationID = " & CStr(simID)
        Dim arySelectedRows() As DataRow = GeneratedDataset.SimulationAssumptionForm.Table.Select(selectStatement)
        If arySelectedRows.Length = 1 Then 'success
            Return arySelectedRows(0)("Name")
        ElseIf arySelectedRows.Length < 1 Then 'major problem, too few simulations with same primary key
            Throw New Exception(GetStringResource("ProjectManagerError15") & simID)
        ElseIf arySelectedRows.Length > 1 Then 'major problem, multiple simulations with same primary key
            Throw New Exception(String.Format(GetStringResource("ProjectManagerError16"), simID, PathnName))
        End If
    End Function

    Public Function CBMRunName(ByVal cbmRunID As Integer) As String
        GeneratedDatasetReferesher()
        Dim selectStatement As String = "RunID = " & CStr(cbmRunID)
        Dim arySelectedRows() As DataRow = GeneratedDataset.RunTableForm.Table.Select(selectStatement)
        If arySelectedRows.Length = 1 Then 'success
            Return arySelectedRows(0)("Name")
        ElseIf arySelectedRows.Length < 1 Then 'major problem, too few runs with same primary key
            Throw New Exception(GetStringResource("ProjectManagerError17") & cbmRunID)
        ElseIf arySelectedRows.Length > 1 Then 'major problem, multiple runs with same primary key
            Throw New Exception(String.Format(GetStringResource("ProjectManagerError18"), cbmRunID, PathnName))
        End If
    End Function

    ''' <summary>
    ''' The project file option is switched to projFile and saved before the refresh, so the tables
    ''' read below come from that project; the Finally block always saves the previous option and
    ''' refreshes again, even after an error.
    ''' </summary>
    Public Function SimulationObjects(ByVal projFile As String) As ArrayList
        Dim oldOption As String = Options.getInstance("", True).ProjectFile

        Dim simList As New ArrayList
        Try
            Options.getInstance(projFile, True).save()
            GeneratedDatasetReferesher()

            Dim row As DataRow

            For Each row In GeneratedDataset.SimulationAssumptionForm.Table.Rows
                Dim SimObject As Simulation
                ' A row that cannot be turned into a Simulation is reported in a message box and
                ' the loop carries on with the next row.
                Try

                    SimObject = New Simulation(GeneratedDataset.SimulationAssumptionForm.Table, _
                       GeneratedDataset.StandInitializationForm.Table, _
                       GeneratedDataset.RunTableForm.Table, _
                       FieldToInteger(row, "SimulationID"), _
                       FieldToString(row, "Name"), _
                       FieldToString(row, "Description"), _
                       Path, _
                       name, _
                       FieldToInteger(row, "RunID"), _
                       FieldToInteger(row, "StandInitID"), _
                       FieldToString(row, "ResultsDBPath"), _
                       FieldToString(row, "ResultsDBName"), _
                       FieldToInteger(row, "RulesVersionID"), FieldToInteger(row, "NumberOfYearsInTimestep"))
                    simList.Add(SimObject)

                Catch e As Exception
                    'problem in the enumeration,maybe a new table
                    'most likely only happens during version updates..
                    MsgBox(e.Message)
                End Try
            Next
        Catch e As Exception
            Throw
        Finally
            ' The outer Catch passes any error on to the caller; the option is still restored
            ' here first.
            Options.getInstance(oldOption, True).save() 'reset the option to what it was before this function was called
            GeneratedDatasetReferesher()
        End Try
        Return simList
    End Function

    ''' <summary>
    ''' Deletes every simulation of this database, not of the current one: the input database option
    ''' points here during the deletion and is set back in the Finally block. Errors during deletion
    ''' are passed on to the caller.
    ''' </summary>
    Public Sub ClearSimulationTable()
        Dim oldOption As String = GetCurrentOption()
        ChangeOptions(Path, name)

        Try
            For Each simID As Integer In SimIDs()
                GeneratedDataset.SimulationAssumptionForm.DeleteRow(simID, True, True)
            Next
        Catch ex2 As Exception
            Throw
        Finally
            ' The saved option is one combined path, so it is split back into directory and file
            ' name for ChangeOptions.
            ChangeOptions(IO.Path.GetDirectoryName(oldOption), IO.Path.GetFileName(oldOption))
        End Try

    End Sub

    ''''''''''''''''
    'Inherited methods and properties
    '''''''''''''''''''''''''''''''''
    Public Overrides Function ToString() As String
        Return Filename
    End Function

    ''' <summary>
    ''' Both fields are set before save, so the stored option never holds a new path with the old
    ''' file name.
    ''' </summary>
    Public Overrides Sub ChangeOptions(ByVal path As String, ByVal name As String)
        Options.getInstance("", True).InputDbPath = path
        Options.getInstance("", True).InputDbFileName = name
        Options.getInstance("", True).save()

    End Sub

    Public Overrides Function GetCurrentOption() As String
        Return IO.Path.Combine(Options.getInstance("", True).InputDbPath, Options.getInstance("", True).InputDbFileName)
    End Function

End Class
