#Region "Imports"
Imports System.IO
Imports Microsoft.Data.Odbc
Imports [Global]
Imports [Global].StringUtilities

#End Region

#Region "Simple Definition of  the Simulation class"

''' <summary>
''' Holds one simulation's settings together with its input DB. Save writes them to both the
''' input DB and the archive index.
''' </summary>
Public Class Simulation
#Region "Data"

    Private _iDBPath, _iDBName, _iDBPathnName As String
    'A simulation might/might not have one input DB ** Might not be *** dependent on the input DB being selected from FRM DB
    Private _iRunID As Integer       'A simulation might/might not have one effective RunID ** idem**
    Private _iStandInitID As Integer       'A simulation might/might not have one effective standinit ID ** idem**

    Public simID As Integer
    Public simName, description, author As String
    Public status As Integer
    Public startedAt, completedAt As Date

    Public standInitID As Integer
    Public cbmRunID As Integer
    Public inputSimID As Integer
    Public cbmInputFilesPath As String
    Public cbmOutputFilesPath As String
    Public resultsDBName As String     'DB name with extension
    Public resultsDbPath As String      'DB Path without its name and extension
    Public resultsPermArchID As Integer
    Public rulesVersionID As Integer
    Public allSPUsProcessed, isArchived As Boolean

    Public isInCombinedArchive As Boolean
    Public yearsInTimestep As Integer

    Private _tblSim As DataTable
    Private _tblStandInit As DataTable
    Private _tblCBMRun As DataTable
#End Region

#Region "Initialization"

    '' Simulation Constructor with minimal input details for instantiating new simulation objects used for both Create and Modifty
    Public Sub New(ByVal tblSim As DataTable, ByVal tblStandInit As DataTable, ByVal tblCBMRun As DataTable, _
    ByVal inputSimID As Integer, ByVal inputSimName As String, _
    ByVal description As String, ByVal inputDBPath As String, ByVal inputDBName As String, _
    ByVal inputRunID As Integer, ByVal inputStandInitID As Integer, _
    ByVal resultsDBPath As String, ByVal resultsDBName As String, ByVal rulesVersionID As Integer, ByVal yearsInTimestep As Integer)

        Me.New(tblSim, tblStandInit, tblCBMRun, 0, inputSimName, description, "", 0, Today.Date, Today.Date, inputStandInitID, inputRunID, inputSimID, _
        0, "", "", resultsDBName, resultsDBPath, 0, rulesVersionID, False, False, False, yearsInTimestep, inputDBPath, inputDBName)
    End Sub

    '' Simulation Constructor with full input details, this one is used to instantiate_
    '' simulation objects constructed from database
    Public Sub New(ByVal tblSim As DataTable, ByVal tblStandInit As DataTable, ByVal tblCBMRun As DataTable, ByVal simID As Integer, _
    ByVal simName As String, ByVal description As String, ByVal author As String, _
    ByVal status As Integer, _
    ByVal startedat As Date, ByVal completedAt As Date, ByVal standInitID As Integer, ByVal cbmRunID As Integer, _
    ByVal inputSimID As Integer, ByVal inputDBID As Integer, ByVal cbmInputFilesPath As String, _
    ByVal cbmOutputFilesPath As String, ByVal resultsDBName As String, ByVal resultsDBPath As String, ByVal resultsPermArchID As Integer, _
    ByVal rulesVersionID As Integer, ByVal allSPUsProcessed As Boolean, ByVal isArchived As Boolean, ByVal isInCombinedArch As Boolean, _
    ByVal yearsInTimestep As Integer, ByVal inputDBPath As String, ByVal inputDBName As String)
        Me.simName = simName
        If Not inputDBPath Is Nothing AndAlso Not inputDBPath.Trim() = "" _
                AndAlso Not inputDBName Is Nothing AndAlso Not inputDBName.Trim() = "" Then
            ' The setter runs here, so construction throws if the file is missing or cannot be
            ' opened as an input DB. It also leaves the shared Options pointing at this
            ' database.
            iDBPathnName = Path.Combine(inputDBPath, inputDBName)
        Else
            Throw New Exception(GetStringResource("simulationInitializationFailed"))
        End If

        Me._tblCBMRun = tblCBMRun
        Me._tblSim = tblSim
        Me._tblStandInit = tblStandInit
        Me.simID = simID
        Me.simName = simName
        Me.description = description
        Me.author = author
        Me.status = status
        Me.startedAt = startedat
        Me.completedAt = completedAt
        Me.standInitID = standInitID
        Me.cbmRunID = cbmRunID
        Me.inputSimID = inputSimID
        Me.cbmInputFilesPath = cbmInputFilesPath
        Me.cbmOutputFilesPath = cbmOutputFilesPath
        Me.resultsDBName = resultsDBName
        Me.resultsDbPath = resultsDBPath
        Me.resultsPermArchID = resultsPermArchID
        Me.rulesVersionID = rulesVersionID
        Me.allSPUsProcessed = allSPUsProcessed
        Me.isArchived = isArchived
        Me.isInCombinedArchive = isInCombinedArch
        Me.yearsInTimestep = yearsInTimestep

    End Sub

#End Region

#Region "Accessors"

    '' A simulation might or might not have effectiveInputDBID and RunID
    Public ReadOnly Property iDBPath() As String
        Get
            Return _iDBPath
        End Get
    End Property

    Public ReadOnly Property iDBName() As String
        Get
            Return _iDBName
        End Get
    End Property

    Public Property iDBPathnName() As String
        Get
            ' Path.Combine throws on Nothing, so reading this before a valid set, or after a
            ' failed one, raises an exception.
            Return Path.Combine(_iDBPath, _iDBName)
        End Get
        Set(ByVal value As String)
            '' Input DB might not be set, however if it is the menu links will carry it as a full path
            '' It will either be vaild, thus have both path and name OR empty
            'Just in case, I want to check for null values because if they are converted to string_
            'they turn out to have the value "", and the line below fail this test
            If Not value Is Nothing AndAlso Not value.Trim() = "" Then

                If File.Exists(value) Then
                    _iDBPath = Path.GetDirectoryName(value)
                    _iDBName = Path.GetFileName(value)

                    'Validate DB: a way of doing this is to try opening the databsae through the options.
                    Try
                        ' Opening the DB through the shared Options is the only validity
                        ' check. This persists the new path and name, and they are not
                        ' switched back afterwards.
                        ChangeOptions(_iDBPath, _iDBName)
                        'Open a connection to the database through one of the generated datasets and capture its schema _
                        ' so that we can check to see if the database opens. If the schema is empty, then the database path and name _
                        ' are invalid.
                        Dim dt As DataTable = GeneratedDataset.SimulationAssumptionForm.Table
                        ' A table that comes back with no columns means the schema could not
                        ' be read from this file.
                        If Not dt Is Nothing AndAlso dt.Columns.Count < 1 Then
                            _iDBPath = Nothing
                            _iDBName = Nothing
                            Dim strException As String = String.Format(GetStringResource("invalidInputDBFullPathForSim"), Me.ToString(), value)
                            Throw New Exception(strException)
                        End If
                    Catch ex As Exception
                        'Clear the input DB and report it as invalid
                        _iDBPath = Nothing
                        _iDBName = Nothing
                        Dim strException As String = String.Format(GetStringResource("invalidInputDBFullPathForSim"), Me.ToString(), value)
                        Throw New Exception(strException)
                    End Try
                    'strException, must be handled on the level of the forms not the level of the class because of two reasons: _
                    '1) the form interacts with the user 2) the dialog no longer shows.

                Else

                    Dim strException As String = String.Format(GetStringResource("invalidInputDBFullPathForSim"), Me.ToString(), value)
                    Throw New Exception(strException)

                End If
            Else
                Dim strException As String = String.Format(GetStringResource("emptyFullInputDBPath"), Me.ToString())
                Throw New Exception(strException)
            End If
        End Set
    End Property

    Public Function InputDBID() As Integer

        'Find the id for this input DB into the Archiving Indexing DB
        Dim strWhereClause As String = "Name = '" + Replace(iDBName, "'", "''") + "' AND Path = '" + Replace(iDBPath, "'", "''") + "'"
        Dim rowInputDB() As DataRow = ArchiveIndexDataset.InputDbController.Table.Select(strWhereClause)
        ' Name plus Path must identify one index row. Duplicates throw without a message.
        If rowInputDB.Length > 1 Then
            Throw New Exception
        ElseIf rowInputDB.Length < 1 Then
            'Add input DB line
            ProjectOperators.PerformOperation(New Project(New ArchiveIndexDB(Options.getInstance("", True).ArchiveIndexDbPath, _
                Options.getInstance("", True).ArchiveIndexDbFileName), New InputDB(Me.iDBPathnName, True)), _
                ProjectOperators.ProjectOperationType.Connect, "", Nothing)
            Return InputDBID()
        Else
            Return CInt(rowInputDB(0).Item("InputDBID"))
        End If

    End Function

#End Region

#Region "Overrides"
    ''' <summary>
    ''' Error messages in the iDBPathnName setter use this, so a simulation with no name reports
    ''' an empty name.
    ''' </summary>
    Public Overrides Function ToString() As String    '' String representation of the simulation object is its simulationName
        Return simName
    End Function
#End Region

#Region "Methods"

    Public Function StandInitName() As String
        Dim strQuery As String = "StandInitID = " & CStr(standInitID)
        Dim rows() As DataRow = _tblStandInit.Select(strQuery)
        ' Exactly one match is required. Zero and several matches raise different errors.
        If rows.Length = 1 Then
            Return CStr(rows(0).Item("Name"))
        ElseIf rows.Length < 1 Then
            Throw New Exception(String.Format(GetStringResource("ProjectManagerError21"), standInitID, _tblStandInit.TableName))
        ElseIf rows.Length > 1 Then
            Throw New Exception(String.Format(GetStringResource("ProjectManagerError22"), standInitID, _tblStandInit.TableName))

        End If
    End Function

    Public Function CBMRunName() As String
        Dim rows() As DataRow
        ' The run table may key on CBMRunID or RunID. Select throws when the named column does
        ' not exist, so the second name is tried.
        Try
            Dim strQuery As String = "CBMRunID = " & CStr(cbmRunID)
            rows = _tblCBMRun.Select(strQuery)
        Catch ex As Exception
            Dim strQuery As String = "RunID = " & CStr(cbmRunID)
            rows = _tblCBMRun.Select(strQuery)
        End Try


        If rows.Length = 1 Then
            Return CStr(rows(0).Item("name"))
        ElseIf rows.Length < 1 Then
            Throw New Exception(String.Format(GetStringResource("ProjectManagerError23"), cbmRunID, _tblCBMRun.TableName))
        ElseIf rows.Length > 1 Then
            Throw New Exception(String.Format(GetStringResource("ProjectManagerError24"), cbmRunID, _tblCBMRun.TableName))
        End If
    End Function

    '' Purpose: To save simulation object in database
    Public Function Save() As Boolean
        ' The shared Options hold one input DB at a time. The current one is remembered so it
        ' can be restored after saving this simulation's DB.
        Dim strPreviousInputDBPath As String = Options.getInstance("", True).InputDbPath
        Dim strPreviousInputDBName As String = Options.getInstance("", True).InputDbFileName

        ' GeneratedDataset reads whatever input DB Options points to, so this must happen
        ' before the Select below.
        ChangeOptions(Me._iDBPath, Me._iDBName)

        Try
            Dim rows() As DataRow
            Dim strWhereClause As String
            Try
                With Me
                    strWhereClause = "SimulationID = " & CStr(.simID)
                    rows = GeneratedDataset.SimulationAssumptionForm.Table.Select(strWhereClause)

                    ' SimulationID is expected to be unique in the input DB. More than one row
                    ' means the table is corrupt.
                    If rows.Length > 1 Then
                        Throw New Exception(GetStringResource("SimTableCorrupted"))
                    ElseIf rows.Length < 1 Then
                        'add simulation to database
                        GeneratedDataset.SimulationAssumptionForm.AddRow(.simID, .simName, .description, .standInitID, .cbmRunID, _
                                .resultsDBName, .resultsDbPath, .rulesVersionID, .yearsInTimestep, True, True)

                        ' InputDBID() may register the input DB in the archive index as a side
                        ' effect before this row is added.
                        ArchiveIndexDataset.SimulationController.AddRow(.simID, .simName, .description, .author, .standInitID, _
                                .cbmRunID, .InputDBID(), .inputSimID, .cbmInputFilesPath, .cbmOutputFilesPath, .resultsDBName, _
                                .resultsDbPath, .resultsPermArchID, .rulesVersionID, .allSPUsProcessed, .isArchived, .isInCombinedArchive, _
                                .completedAt, .startedAt, .status, .yearsInTimestep)
                    Else
                        GeneratedDataset.SimulationAssumptionForm.UpdateRow(.simID, .simName, .description, .standInitID, .cbmRunID, _
                                .resultsDBName, .resultsDbPath, .rulesVersionID, .yearsInTimestep, True, True)

                        ArchiveIndexDataset.SimulationController.UpdateRow(.simID, .simName, .description, .author, .standInitID, _
                                .cbmRunID, .InputDBID(), .inputSimID, .cbmInputFilesPath, .cbmOutputFilesPath, .resultsDBName, _
                                .resultsDbPath, .resultsPermArchID, .rulesVersionID, .allSPUsProcessed, .isArchived, .isInCombinedArchive, _
                                .completedAt, .startedAt, .status, .yearsInTimestep)
                    End If

                End With
                Return True
            Catch ex As Exception
                GeneratedDataset.Utilities.RollbackTransaction()
                Throw
            End Try
        Finally
            ' Runs in Finally so Options point back to the previous input DB whichever branch
            ' was taken.
            ChangeOptions(strPreviousInputDBPath, strPreviousInputDBName)
            GeneratedDataset.Utilities.CommitTransaction()
        End Try
    End Function
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Options is a shared instance saved to storage, so this changes the input DB for every
    ''' other user of Options, not just this object.
    ''' </summary>
    Private Sub ChangeOptions(ByVal path As String, ByVal name As String)
        Options.getInstance("", True).InputDbPath = path
        Options.getInstance("", True).InputDbFileName = name
        Options.getInstance("", True).save()
    End Sub
#End Region

End Class

#End Region

#Region "ProjectFetcher "

''' <summary>
''' Finds candidate input DBs under a folder and wraps each one as a Project.
''' </summary>
Public Class ProjectFetcher

#Region "Methods"

    ''' <summary>
    ''' Subfolders are searched before the files of a folder, so deeper databases appear earlier
    ''' in the list.
    ''' </summary>
    Private Shared Sub GetFullPathnNameOfInputDBs(ByVal rootDir As String, ByRef inputDBpathList As ArrayList, ByVal aiDB As ArchiveIndexDB)

        'Should allow a recursive navigation-------------
        For Each subDir As String In Directory.GetDirectories(rootDir)

            Try
                GetFullPathnNameOfInputDBs(subDir, inputDBpathList, aiDB)
            Catch ex As UnauthorizedAccessException
            End Try

        Next
        '-------------------------------------------------

        'Get straight to the files--------------------------
        For Each inputFile As String In Directory.GetFiles(rootDir)

            ' ToUpper makes the match case-insensitive, e.g. "Data.mdb" and "DATA.MDB" both
            ' qualify. Other extensions are never checked.
            If Path.GetExtension(inputFile).Trim().ToUpper() = ".MDB" Then
                ' Path.Combine returns inputFile unchanged when it is already rooted. A
                ' relative rootDir is resolved against the current directory instead.
                If IsCBMInputDB(Path.Combine(Directory.GetCurrentDirectory(), inputFile)) Then

                    'Create a collection of potential Input DBs

                    inputDBpathList.Add(Path.Combine(Directory.GetCurrentDirectory(), inputFile))

                End If
            End If
        Next
        '--------------------------------------------------------

    End Sub

    Public Shared Function GetProjectsAsList(ByVal rootDir As String, ByVal aiDB As ArchiveIndexDB, ByRef frmProjMngr As frmProjectManager) _
            As ArrayList

        '=== Updating progress bar to reflect current activity
        frmProjMngr.grbPBar.Text = String.Format(GetStringResource("PM_LookingForInputDBsUnder"), rootDir)
        frmProjMngr.pBar.Minimum = 0
        frmProjMngr.pBar.Value = 0
        frmProjMngr.pBar.Step = 1
        frmProjMngr.pBar.PerformStep()
        frmProjMngr.Refresh()

        Dim pDB As String
        Dim pDBList As New ArrayList

        GetFullPathnNameOfInputDBs(rootDir, pDBList, aiDB)

        ' One step per database. With 3 databases the range is 1 to 4 and the bar reaches 4
        ' after the third step. With none it is 1 to 1.
        frmProjMngr.pBar.Minimum = 1
        frmProjMngr.pBar.Maximum = pDBList.Count + 1

        frmProjMngr.pBar.Value = 1
        frmProjMngr.pBar.Step = 1

        Dim pList As New ArrayList
        Dim p As Project

        For Each pDB In pDBList

            '=== Updating progress bar to reflect current activity
            frmProjMngr.grbPBar.Text = String.Format(GetStringResource("PM_AddingToTheList"), Path.GetFileName(pDB))
            frmProjMngr.pBar.PerformStep()
            frmProjMngr.Refresh()

            p = New Project(aiDB, New InputDB(pDB, False))

            ' Projects that fail validation are still listed, only marked disconnected.
            If Not p.IsValid Then p.projStatus = Project.ProjectStatus.disConnected
            pList.Add(p)

        Next

        Return pList
    End Function

    Private Shared Function IsCBMInputDB(ByVal inputDBfullPathnName As String) As Boolean
        ' The stored connection string ends where the database file path goes, so the full
        ' path is appended directly.
        Dim strConnection As String = Options.getInstance("", True).ConnectionStringWithoutPath + inputDBfullPathnName
        Dim connection As New OdbcConnection(strConnection)
        ' Any file where this query runs counts as an input DB. The count itself is discarded.
        Dim strSQL As String = "SELECT Count(tblDisturbanceEvents.DisturbanceEventID) AS Expr1 FROM tblDisturbanceEvents;"
        Dim dataAdapter As New OdbcDataAdapter(strSQL, connection)

        Try
            connection.Open()
            dataAdapter.Fill(New DataTable())
            connection.Close()
            Return True
        Catch exOdb As OdbcException
            connection.Close()
            Return False
        End Try

    End Function

#End Region

End Class

#End Region
