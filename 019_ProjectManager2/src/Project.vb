' Links an input database file to an archive index database, keeps a .cbmproj project file beside
' the input database, and checks that the two databases agree. The constructor runs SetupProject,
' which refreshes the generated dataset, writes the project file, stores the project ID and sets
' projStatus to connected or invalid. IsValid then runs a chain of checks that compare simulation,
' stand initialization, run IDs and results databases between GeneratedDataset tables and
' ArchiveIndexDataset tables, stopping at the first failure. Several methods save through the
' project file's Options instance and then save again through the instance for the previously
' recorded ProjectFile, so that earlier file is always saved last. ResultsDB is the DBObject type
' used to compare and locate results databases.
Option Strict On

Imports System.Data.OleDb
Imports [Global]


Public Class Project

    ''' <summary>
    ''' SetupProject assigns connected when the input database file exists and the ID lookup
    ''' succeeds, and invalid otherwise.
    ''' </summary>
    Enum ProjectStatus
        connected
        invalid
        disConnected
    End Enum

    ''' <summary>
    ''' Supplies the input database path and name plus the simulation, stand initialization and run
    ''' ID lists compared against the archive index.
    ''' </summary>
    Public inputDBOwner As InputDB
    ''' <summary>
    ''' Supplies the input database ID lookup by full path and the ID lists the archive index holds
    ''' for that input database.
    ''' </summary>
    Public aiDBOwner As ArchiveIndexDB
    Public description As String

#Region " Member functions specifying a project "
    Public projStatus As ProjectStatus

    ''' <summary>
    ''' Set by SetUpCBMProjectFile; it stays Nothing if the input database folder does not exist.
    ''' </summary>
    Public cbmProjFullPathnName As String
    ''' <summary>
    ''' The input database file name without its extension, returned by ToString.
    ''' </summary>
    Public _projName As String

    ''' <summary>
    ''' Both owners must be assigned before SetupProject, because every step of setup reads them.
    ''' </summary>
    Public Sub New(ByVal aiObj As ArchiveIndexDB, ByVal inputDBObj As InputDB)
        Me.inputDBOwner = inputDBObj
        ' For an input database named Forest.mdb this gives Forest.
        Me._projName = System.IO.Path.GetFileNameWithoutExtension(inputDBObj.name)
        Me.aiDBOwner = aiObj
        SetupProject()
    End Sub

    Private Sub SetupProject()
        'Refreshes the inputDBForm, CBMSpecificDBForm, and siteInfoForm of HistoryDB class
        If (Options.getInstance("").InputDbPath Is Nothing) OrElse _
                (Options.getInstance("").InputDbFileName Is Nothing) OrElse _
                (Options.getInstance("").InputDbPath.Trim = "") OrElse _
                (Options.getInstance("").InputDbFileName.Trim = "") Then
            'don't do so...
        Else
            ' Runs only when the default options name both an input database path and file name
            ' that are not blank; the connection is closed again straight after the refresh.
            GeneratedDataset.RefreshAll.DoRefreshAll()
            GeneratedDataset.Utilities.EnsureConnectionIsClosed()
        End If
        If InputDBExists() Then
            SetUpCBMProjectFile()
            ' Status is set to connected first so that a failing ID lookup below can overwrite it
            ' with invalid.
            projStatus = ProjectStatus.connected
            Try
                ' Called for its side effect of writing the ID into the project file options; the
                ' returned value is discarded here.
                ProjectID()
            Catch ex As Exception
                projStatus = ProjectStatus.invalid
                Dim msg As String = _
                        "When trying to set up projectID " & _
                        "following error made '" & Me.inputDBOwner.ToString & _
                        "' to be an invalid project: " & vbCrLf & vbCrLf & _
                        ex.Message
                ' The rethrown exception carries only the text of the original message, and it
                ' escapes the constructor.
                Throw New Exception(msg)
            End Try
        Else
            projStatus = ProjectStatus.invalid
        End If
    End Sub

    ''' <summary>
    ''' True only when exactly one InputDBForm row has this project's ID; zero rows or duplicates
    ''' both give False. Calling ProjectID here also rewrites the project file options.
    ''' </summary>
    Private Function MyInputDBisInMyAI() As Boolean
        Dim myAIInputDBIDString As String
        Dim dr() As DataRow
        myAIInputDBIDString = _
                "InputDBID = " & CType(Me.ProjectID, String)
        dr = ArchiveIndexDataset.InputDBForm.Table.Select(myAIInputDBIDString)
        If dr.Length = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Checks run cheapest first, starting with the file existence test, and the first one that
    ''' fails decides the result. Any exception is written to the console and reported as False
    ''' rather than thrown.
    ''' </summary>
    Public Function IsValid() As Boolean
        ' Recorded before any saving so the Finally block can save through the options for this
        ' file again, whatever happens in the checks.
        Dim startingProject As String = Options.getInstance("").ProjectFile
        Try
            ' CBMProjFilePathnName regenerates and saves the project file before this save runs.
            Options.getInstance(Me.CBMProjFilePathnName).save()
            If Not InputDBExists() Then
                Return False
            ElseIf Not MyInputDBisInMyAI() Then
                Return False
            ElseIf Not ValidSimID() Then
                Return False
            ElseIf Not ValidStandInitID() Then
                Return False
            ElseIf Not ValidCBMRunID() Then
                Return False
            ElseIf Not ValidRRDB() Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Console.Write("while trying to validate the project, following exception occured: " & _
                    ex.Message)
            Return False
        Finally
            Options.getInstance(startingProject).save()
        End Try
    End Function

    Private Function InputDBExists() As Boolean
        Return System.IO.File.Exists(Me.inputDBOwner.PathnName)
    End Function


    ''' <summary>
    ''' Checks both directions between the input database's simulation IDs and the archive index
    ''' SimulationController rows for this input database. A negative input database ID fails at
    ''' once.
    ''' </summary>
    Private Function ValidSimID() As Boolean
        Dim aiDBInputDBID As Integer = Me.aiDBOwner.InputDBID(Me.inputDBOwner.PathnName)
        If aiDBInputDBID < 0 Then
            Return False
        End If
        'if any simID in archiveIndex.SimulationController but not in inputDB.simulationAssumptionFor, click Error
        Dim mySimID As Integer
        ' Here a simulation ID only needs at least one controller row; duplicates are caught by
        ' the second loop.
        For Each mySimID In Me.inputDBOwner.SimIDs
            Dim correspondingRows() As DataRow
            Dim whereString As String = _
                    "InputDBID = " & CType(aiDBInputDBID, String) & " AND " & _
                    "InputSimulationID = " & CType(mySimID, String)
            correspondingRows = ArchiveIndexDataset.SimulationController.Table.Select(whereString)
            If correspondingRows.Length < 1 Then
                Return False
            End If
        Next

        'if any simID in inputDB.simulationAssumptionForm but not in archiveIndex.SimulationController, Add to Error
        'also, if sim id is listed more than once for given inputdbid in archive index, still click error
        Dim myInputSimID As Integer
        ' Each archive index simulation ID must exist in SimulationAssumptionForm and appear at
        ' most once in the controller, so with the first loop the count is exactly one. If
        ' simulation 3 is listed twice for this input database, this loop returns False.
        For Each myInputSimID In Me.aiDBOwner.InputSimIDs(aiDBInputDBID)
            Dim simAppropRows() As DataRow
            Dim simAppropWhereString As String = _
                    "SimulationID = " & CType(myInputSimID, String)
            simAppropRows = GeneratedDataset.SimulationAssumptionForm.Table.Select(simAppropWhereString)
            If simAppropRows.Length < 1 Then
                Return False
            End If
            Dim as_CBMSim_rows() As DataRow
            Dim as_CBMSim_whereString As String = _
                    "InputSimulationID = " & CType(myInputSimID, String) & " AND " & _
                    "InputDBID = " & CType(aiDBInputDBID, String)
            as_CBMSim_rows = _
                    ArchiveIndexDataset.SimulationController.Table.Select(as_CBMSim_whereString)
            If as_CBMSim_rows.Length > 1 Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Same two-direction check as ValidSimID, for stand initialization IDs against
    ''' StandInitController.
    ''' </summary>
    Private Function ValidStandInitID() As Boolean
        Dim aiDBInputDBID As Integer = Me.aiDBOwner.InputDBID(Me.inputDBOwner.PathnName)
        If aiDBInputDBID < 0 Then
            Return False
        End If
        'if any stanInitID in archiveIndex.StandInitController but not in inputDB.standInitializationForm, click Error
        Dim myStandInitID As Integer
        For Each myStandInitID In Me.inputDBOwner.StandInitIDs
            Dim correspondingRows() As DataRow
            Dim whereString As String = _
                    "InputDBID = " & CType(aiDBInputDBID, String) & " AND " & _
                    "InputStandInitializationID = " & CType(myStandInitID, String)
            correspondingRows = ArchiveIndexDataset.StandInitController.Table.Select(whereString)
            ' Unlike the simulation check, this loop already requires exactly one matching
            ' controller row.
            If correspondingRows.Length <> 1 Then
                Return False
            End If
        Next

        'if any standIniID in inputDB.standIniForm but not in archiveIndex.StandInitController, Add to Error
        'also, if stand init id is listed more than once for given inputdb id in archive index, still click error
        Dim myInputStandInitID As Integer
        ' Each archive index stand initialization ID must exist in StandInitializationForm and be
        ' listed at most once for this input database.
        For Each myInputStandInitID In Me.aiDBOwner.InputStandInitIDs(aiDBInputDBID)
            Dim standIniAppropRows() As DataRow
            Dim standIniAppropWhereString As String = _
                    "StandInitID = " & CType(myInputStandInitID, String)
            standIniAppropRows = GeneratedDataset.StandInitializationForm.Table.Select(standIniAppropWhereString)
            If standIniAppropRows.Length < 1 Then
                Return False
            End If
            Dim as_CBMSim_rows() As DataRow
            Dim as_CBMSim_whereString As String = _
                    "InputStandInitializationID = " & CType(myInputStandInitID, String) & " AND " & _
                    "InputDBID = " & CType(aiDBInputDBID, String)
            as_CBMSim_rows = _
                    ArchiveIndexDataset.StandInitController.Table.Select(as_CBMSim_whereString)
            If as_CBMSim_rows.Length > 1 Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Same two-direction check for run IDs against CbmRunController and RunTableForm.
    ''' </summary>
    Private Function ValidCBMRunID() As Boolean

        Dim aiDBInputDBID As Integer = Me.aiDBOwner.InputDBID(Me.inputDBOwner.PathnName)
        If aiDBInputDBID < 0 Then Return False

        'if (any cbmRunID in archiveIndex.CBMRunController but not in inputDB.RunTableForm || in any cbmRunID Listed, > 2
        'times in cbm_controller for specific inputdbid, click Error
        'in inputDB.RunTableForm
        Dim myCBMRunID As Integer
        For Each myCBMRunID In Me.inputDBOwner.CBMRunIDs
            Dim correspondingRows() As DataRow
            Dim whereString As String = _
                    "InputDBID = " & CType(aiDBInputDBID, String) & " AND " & _
                    "InputCBMRunID = " & CType(myCBMRunID, String)
            correspondingRows = _
                    ArchiveIndexDataset.CbmRunController.Table.Select(whereString)
            ' Exactly one controller row is required for every run ID from the input database.
            If correspondingRows.Length <> 1 Then
                Return False
            End If
        Next

        'if any cbmRunID in inputDB.RunTableForm() but not in archiveIndex.CBMRunController || listed more than once in
        'archiveIndex.CBMRunController, Add to Error
        Dim myInputCBMRunID As Integer
        ' Each archive index run ID must exist in RunTableForm and appear at most once in the
        ' controller for this input database.
        For Each myInputCBMRunID In Me.aiDBOwner.InputCBMRunIDs(aiDBInputDBID)
            Dim cbmRunIDAppropRows() As DataRow
            Dim cbmRunIDAppropWhereString As String = _
                    "RunID = " & CType(myInputCBMRunID, String)
            cbmRunIDAppropRows = GeneratedDataset.RunTableForm.Table.Select(cbmRunIDAppropWhereString)
            If cbmRunIDAppropRows.Length < 1 Then
                Return False
            End If
            Dim cbmRunID_as_InputRows() As DataRow
            Dim cbmRunID_as_InputWhereString As String = _
                    "InputCBMRunID = " & CType(myInputCBMRunID, String) & " AND " & _
                    "InputDBID = " & CType(aiDBInputDBID, String)
            cbmRunID_as_InputRows = _
                    ArchiveIndexDataset.CbmRunController.Table.Select(cbmRunID_as_InputWhereString)
            If cbmRunID_as_InputRows.Length > 1 Then
                Return False
            End If
        Next

        Return True
    End Function

    Private Function ValidRRDB() As Boolean
        Dim aiDBInputDBID As Integer = Me.aiDBOwner.InputDBID(Me.inputDBOwner.PathnName)
        If aiDBInputDBID < 0 Then Return False
        ' OrElse stops at the first failing check, so the file existence test only runs when both
        ' comparisons pass.
        If (Not RRDBsInInputDBareInAI(aiDBInputDBID)) OrElse (Not RRDBsInAIareInInputDB(aiDBInputDBID)) _
            OrElse (Not RRDBsExist(aiDBInputDBID)) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Walks every SimulationAssumptionForm row, with no filter, and requires exactly one
    ''' controller row for this input database, matching on results database pathname, rules version
    ''' and years in timestep.
    ''' </summary>
    Private Function RRDBsInInputDBareInAI(ByVal inputDBID As Integer) As Boolean
        'a project is valid only if all of these are true:
        '1. for every resultsDB listed in inputDBInput.simualtionAssumptionForm 
        '   there is one row in archiveIndex and its resultsDBPath and name match 
        'NOTE: in this direction we don't check for number of rows in archiveIndex.simulationController matching inputDB.simulationAssumptionForm 
        'because in the other direction we check if # of rows for a given inputdbid in archiveIndex.simulationController match
        '3. for every resultsDB listed in inputDBInput.simualtionAssumptionForm, 
        '   has number of years in timestep identical 
        '   AND has rulesVersionID identical 
        '   to the ones for its corresponding row in archiveIndex
        Dim simAssumpRow As DataRow
        Dim simAppropRows() As DataRow
        Dim simAppropWhereString As String = _
               "InputDBID = " & CType(inputDBID, String) & " AND "
        For Each simAssumpRow In GeneratedDataset.SimulationAssumptionForm.Table.Select()
            Dim rulesVersionID_inputDB As Integer
            Dim numYearsInTimestep_inputDB As Integer
            Dim rulesVersionID_AI As Integer
            Dim numYearsInTimestep_AI As Integer
            Dim simAppropRowWhereString As String = _
                    simAppropWhereString & "InputSimulationID = " & CType( _
                    CType(simAssumpRow("SimulationID"), Integer), String)
            simAppropRows = _
                        ArchiveIndexDataset.SimulationController.Table.Select(simAppropRowWhereString)
            If simAppropRows.Length <> 1 Then
                Return False
            Else
                ' Path and name are trimmed and upper-cased on both sides, so the comparison below
                ' ignores case and outer spaces.
                Dim rrdb_AI As New ResultsDB(simAppropRows(0)("ResultsDBPath").ToString.Trim.ToUpper, _
                        simAppropRows(0)("ResultsDBName").ToString.Trim.ToUpper)
                Dim rrdb_inputDB As New ResultsDB(simAssumpRow("ResultsDBPath").ToString.Trim.ToUpper, _
                        simAssumpRow("ResultsDBName").ToString.Trim.ToUpper)
                rulesVersionID_AI = CType(simAppropRows(0)("RulesVersionID"), Integer)
                rulesVersionID_inputDB = CType(simAssumpRow("RulesVersionID"), Integer)
                ' The two tables name this column differently: YearsInTimestep in the archive
                ' index, NumberOfYearsInTimestep in the input database.
                numYearsInTimestep_AI = CType(simAppropRows(0)("YearsInTimestep"), Integer)
                numYearsInTimestep_inputDB = CType(simAssumpRow("NumberOfYearsInTimestep"), Integer)
                If (Not (rrdb_AI.PathnName.Trim.ToUpper = rrdb_inputDB.PathnName.Trim.ToUpper)) OrElse _
                        Not (rulesVersionID_AI = rulesVersionID_inputDB) OrElse _
                        Not (numYearsInTimestep_AI = numYearsInTimestep_inputDB) Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' The reverse direction: every controller row for this input database needs exactly one
    ''' SimulationAssumptionForm row with the same simulation ID and matching results database,
    ''' rules version and years in timestep.
    ''' </summary>
    Private Function RRDBsInAIareInInputDB(ByVal inputDBID As Integer) As Boolean
        'a project is valid only if:
        'if any row in archiveIndex.simulationController which has a given inputdbid does not have a corresponding row in 
        'inputDB.simAssumption (compared by Sim_id), click error
        'note: in this case, we don't need to see if the row in archive index is listed more than once
        'because in the other direction (comparing resulTs DBs in inputDB.simAssumption with those of AI), we are comparing 
        'those that are only one in inputDB.simAssumptions. Therefore, having only one in inputDB.simAssumption guarantees
        'that we have only <=1 of that RRDB in archiveIndex.SimulationController (for a given Input_DB_ID)
        Dim AIRow As DataRow
        Dim AIRows() As DataRow
        Dim AIWhereString As String = _
                "InputDBID = " & CType(inputDBID, String)
        ' Only this input database's controller rows are checked; rows belonging to other input
        ' databases are ignored.
        AIRows = ArchiveIndexDataset.SimulationController.Table.Select(AIWhereString)
        For Each AIRow In AIRows
            Dim simAssumpRows() As DataRow
            Dim simAssumpWhereString As String = _
                   "SimulationID = " & CType(CType(AIRow("InputSimulationID"), Integer), String)
            simAssumpRows = GeneratedDataset.SimulationAssumptionForm.Table.Select(simAssumpWhereString)
            If simAssumpRows.Length <> 1 Then
                Return False
            Else
                Dim rulesVersionID_AI As Integer
                Dim numYearsInTimestep_AI As Integer
                Dim rulesVersionID_inputDB As Integer
                Dim numYearsInTimestep_inputDB As Integer

                Dim rrdb_AI As New ResultsDB(AIRow("ResultsDBPath").ToString.Trim.ToUpper, AIRow("ResultsDBName").ToString.Trim.ToUpper)
                Dim rrdb_inputDB As New ResultsDB(simAssumpRows(0)("ResultsDBPath").ToString.Trim.ToUpper, _
                        simAssumpRows(0)("ResultsDBName").ToString.Trim.ToUpper)
                rulesVersionID_AI = CType(AIRow("RulesVersionID"), Integer)
                rulesVersionID_inputDB = CType(simAssumpRows(0)("RulesVersionID"), Integer)
                numYearsInTimestep_AI = CType(AIRow("YearsInTimestep"), Integer)
                numYearsInTimestep_inputDB = CType(simAssumpRows(0)("NumberOfYearsInTimestep"), Integer)

                If (Not (rrdb_AI.PathnName.Trim.ToUpper = rrdb_inputDB.PathnName.Trim.ToUpper)) OrElse _
                        Not (rulesVersionID_AI = rulesVersionID_inputDB) OrElse _
                        Not (numYearsInTimestep_AI = numYearsInTimestep_inputDB) Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Every results database named in this input database's controller rows or in any simulation
    ''' assumption row must exist on disk. Paths are used as stored, without trimming or
    ''' upper-casing.
    ''' </summary>
    Private Function RRDBsExist(ByVal inputDBID As Integer) As Boolean
        Dim row As DataRow
        Dim rows() As DataRow
        Dim whereString As String = _
                "InputDBID = " & CType(inputDBID, String)
        rows = ArchiveIndexDataset.SimulationController.Table.Select(whereString)

        Dim rows_inputDBSimAssum() As DataRow
        rows_inputDBSimAssum = _
                GeneratedDataset.SimulationAssumptionForm.Table.Select()

        For Each row In rows
            Dim rrdb As New ResultsDB(row("ResultsDBPath").ToString, row("ResultsDBName").ToString)
            ' Rows whose results database string is blank are skipped rather than failed.
            If (Not (rrdb Is Nothing)) AndAlso (Not rrdb.ToString.Trim = "") AndAlso _
                    (Not IO.File.Exists(rrdb.PathnName)) Then
                Return False
            End If
        Next

        For Each row In rows_inputDBSimAssum
            Dim rrdb As New ResultsDB(row("ResultsDBPath").ToString, row("ResultsDBName").ToString)
            If (Not (rrdb Is Nothing)) AndAlso (Not rrdb.ToString.Trim = "") AndAlso _
                    (Not IO.File.Exists(rrdb.PathnName)) Then
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Does nothing when the input database folder is missing. Otherwise it copies shared settings
    ''' from the default options into the project file's options and saves both.
    ''' </summary>
    Private Sub SetUpCBMProjectFile()
        If IO.Directory.Exists(Me.inputDBOwner.Path) Then
            Dim startingProject As String = Options.getInstance("").ProjectFile
            Me.cbmProjFullPathnName = ""
            ' Whether or not this file already exists, the path ends up as the input database
            ' folder plus its name with .cbmproj, for example Forest.cbmproj beside Forest.mdb.
            Dim myTestString As String = _
                    IO.Path.Combine(Me.inputDBOwner.Path, IO.Path.GetFileNameWithoutExtension(Me.inputDBOwner.name) + ".cbmproj")
            If System.IO.File.Exists(myTestString) Then
                Me.cbmProjFullPathnName = myTestString
            End If
            If cbmProjFullPathnName.Trim = "" Then
                Me.cbmProjFullPathnName = _
                        IO.Path.Combine(Me.inputDBOwner.Path, System.IO.Path.GetFileNameWithoutExtension(Me.inputDBOwner.name) + ".cbmproj")
            End If
            'save project
            Dim myRunResultsDbPath As String = Options.getInstance("").RunResultsDbPath
            Dim myRunResultsDbFileName As String = Options.getInstance("").RunResultsDbFileName
            Dim myInputDbTemplatePath As String = Options.getInstance("").InputDbTemplatePath
            Dim myInputDbTemplateFileName As String = Options.getInstance("").InputDbTemplateFileName
            Dim myRunResultsTemplateDbPath As String = Options.getInstance("").RunResultsTemplateDbPath
            Dim myLoaderTemplateDbPath As String = Options.getInstance("").LoaderTemplateDbPath
            Dim myBVERulesDbPath As String = Options.getInstance("").BVERulesDbPath
            Dim myPreMadeViewsNameAndPath As String = Options.getInstance("").PreMadeViewsNameAndPath
            Dim mySimulationSchedulerWorkingDirectory As String = Options.getInstance("").SimulationSchedulerWorkingDirectory

            ' The input database and archive index locations come from the owner objects, not from
            ' the copied defaults.
            Options.getInstance(Me.cbmProjFullPathnName).InputDbPath = Me.inputDBOwner.Path
            Options.getInstance(Me.cbmProjFullPathnName).InputDbFileName = Me.inputDBOwner.name
            Options.getInstance(Me.cbmProjFullPathnName).AiDbPath = Me.aiDBOwner.Path
            Options.getInstance(Me.cbmProjFullPathnName).AiDbFileName = Me.aiDBOwner.name
            Options.getInstance(Me.cbmProjFullPathnName).RunResultsDbPath = myRunResultsDbPath
            Options.getInstance(Me.cbmProjFullPathnName).RunResultsDbFileName = myRunResultsDbFileName
            Options.getInstance(Me.cbmProjFullPathnName).InputDbTemplatePath = myInputDbTemplatePath
            Options.getInstance(Me.cbmProjFullPathnName).InputDbTemplateFileName = myInputDbTemplateFileName
            Options.getInstance(Me.cbmProjFullPathnName).RunResultsTemplateDbPath = myRunResultsTemplateDbPath
            Options.getInstance(Me.cbmProjFullPathnName).LoaderTemplateDbPath = myLoaderTemplateDbPath
            Options.getInstance(Me.cbmProjFullPathnName).BVERulesDbPath = myBVERulesDbPath
            Options.getInstance(Me.cbmProjFullPathnName).PreMadeViewsNameAndPath = myPreMadeViewsNameAndPath
            Options.getInstance(Me.cbmProjFullPathnName).SimulationSchedulerWorkingDirectory = mySimulationSchedulerWorkingDirectory

            Options.getInstance(Me.cbmProjFullPathnName).save()
            ' Saving the starting project last keeps it as the final save after the project file's
            ' options are written.
            Options.getInstance(startingProject).save()
        End If
    End Sub

    ''' <summary>
    ''' Every call rebuilds and saves the project file, so callers such as IsValid and ProjectID
    ''' rewrite it each time.
    ''' </summary>
    Public Function CBMProjFilePathnName() As String
        SetUpCBMProjectFile()
        Return Me.cbmProjFullPathnName
    End Function

    ''' <summary>
    ''' Looks up the archive index ID by the input database's full path and stores it in the project
    ''' file options. The value is returned as-is, even when it is negative.
    ''' </summary>
    Public Function ProjectID() As Integer
        Dim startingProject As String = Options.getInstance("").ProjectFile
        Dim answer As Integer = Me.aiDBOwner.InputDBID(Me.inputDBOwner.PathnName)
        Options.getInstance(Me.CBMProjFilePathnName).ProjectID = answer
        ' Saves through the instance obtained without an argument, then through the one for the
        ' starting project.
        Options.getInstance().save()
        Options.getInstance(startingProject).save()
        Return answer
    End Function

    Public Sub Connect()
        ' The empty string and Nothing are passed as the operation's remaining arguments.
        ProjectOperators.PerformOperation(Me, ProjectOperators.ProjectOperationType.Connect, "", Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Returns the input database file name without its extension, for example Forest.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me._projName
    End Function

    ''' <summary>
    ''' Performs a fresh archive index lookup on each call, so the shown ID reflects the current
    ''' archive index contents.
    ''' </summary>
    Public Function MytoString() As String
        Return "Project ID = " & Me.aiDBOwner.InputDBID(Me.inputDBOwner.PathnName) & _
                ", " & vbCrLf & "Project Path = " & Me.inputDBOwner.PathnName & _
                ", " & vbCrLf & "Description = " & Me.description
    End Function

End Class

''' <summary>
''' A DBObject for a results database, identified by the signature table below and carrying a
''' formatted error message for invalid paths.
''' </summary>
Public Class ResultsDB
    Inherits DBObject

    ''' <summary>
    ''' The table name passed to DBObject as the results database's signature.
    ''' </summary>
    Private Const RRDB_SIGNITURE_TABLE_NAME As String = "tblThis_is_A_CBMResultsDB"

    Public Sub New(ByVal path As String, ByVal name As String)
        ' The error message fills the invalidCBMSpecificDBPath resource with the combined path and
        ' the label Results DB.
        MyBase.New(path, name, True, True, RRDB_SIGNITURE_TABLE_NAME, _
                String.Format(StringUtilities.GetStringResource("invalidCBMSpecificDBPath"), _
                    System.IO.Path.Combine(path, name), "Results DB"))
    End Sub

    ''' <summary>
    ''' Writes the run results path and file name to the default options and saves them at once.
    ''' </summary>
    Public Overrides Sub ChangeOptions(ByVal path As String, ByVal name As String)
        Options.getInstance.RunResultsDbPath = path
        Options.getInstance.RunResultsDbFileName = name
        Options.getInstance().save()
    End Sub

    ''' <summary>
    ''' Combines the run results path and file name currently stored in the default options.
    ''' </summary>
    Public Overrides Function GetCurrentOption() As String
        Return System.IO.Path.Combine(Options.getInstance.RunResultsDbPath, _
                Options.getInstance.RunResultsDbFileName)
    End Function

End Class
