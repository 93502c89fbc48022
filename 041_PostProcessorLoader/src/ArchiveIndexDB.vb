Option Strict On

Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Exceptions
Imports [Global]

''' <summary>The Archive Index Database wrapper class.</summary>
Public Class ArchiveIndexDB
    Inherits DBBase

#Region "Constants"

    ''' <summary>
    ''' These relation names are created in SetupDataSet and used to navigate from a run row to
    ''' its input DB row and its processed SPU rows.
    ''' </summary>
    Private Const RELATION_RUNS_TO_INPUTDB As String = "RunsToInputDBInfo"
    Private Const RELATION_RUNS_TO_SPUSPROCESSED As String = "RunsToSPUsProcessed"

#End Region

#Region "Fields"

    ''' <summary>
    ''' There is one shared instance for the process, created by GetInstance(connString) and
    ''' cleared by Dispose.
    ''' </summary>
    Private Shared _db As ArchiveIndexDB        'Instance of ArchiveIndexDB class (Singleton)

    'Data: these members correspond to data in ArchiveIndexDB datasource
    Private _simID As Int32
    Private _timeStepYears As Integer

    Private _runResultsNameAndPath As String
    Private _inputDBNameAndPath As String
    Private _allSPUsProcessed As Boolean

    ' Track whether Dispose has been called.
    Private _disposed As Boolean
    ''' <summary>
    ''' This flag is set only after SetupDataSet completes for a RunID.
    ''' </summary>
    Private _dataSetSetUp As Boolean

    Private _rulesVersionID As Integer

    Private _colMappingRules As DataTable = New DataTable
    Private _tblRecSourceRules As DataTable = New DataTable

    Private _tblSimulation As DataTable = New DataTable
    Private _InputSimulationID As Integer

#End Region

#Region "Constructor & Destructor"

    ''' <summary>Connect to the physical Archive Index Database</summary>
    ''' <param name="strConn">the connection string</param>
    Protected Sub New(ByVal strConn As String)
        MyBase.New(strConn)
        _simID = 0
        Dim cmd As OleDbCommand
        Dim ada As OleDbDataAdapter

        ' These lookup tables are loaded once. With the singleton, they reflect the database
        ' as it was when GetInstance(connString) first ran.
        Dim strTbl As String = "Select * from tblRecSourceRule"
        cmd = New OleDbCommand(strTbl, cn)
        ada = New OleDbDataAdapter(cmd)
        ' Opening explicitly keeps one connection across both Fills; Fill would otherwise open
        ' and close it on each call.
        If cn.State <> ConnectionState.Open Then
            cn.Open()
        End If
        ada.Fill(_tblRecSourceRules)

        cmd.CommandText = "Select * from tblSimulation"
        ada.SelectCommand = cmd
        ada.Fill(_tblSimulation)
        If cn.State <> ConnectionState.Closed Then
            cn.Close()
        End If
    End Sub
    ''' <summary>overridden from the base class to provide for cleaning up resources</summary>
    Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Check to see if Dispose has already been called.
            If Not (_disposed) Then
                ' If disposing equals true, dispose all managed resources.
                If (disposing) Then
                    ' Release all managed resources here
                    If Not (_db Is Nothing) Then
                        ' Clearing the shared instance turns HasInstance False. GetInstance()
                        ' then throws until GetInstance(connString) builds a new object.
                        _db = Nothing
                    End If
                End If
            End If
            ' _disposed is set even when disposing is False, so a later Dispose(True) leaves
            ' _db in place.
            _disposed = True
        Finally
            ' Always call base.Dispose(disposing).
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

#Region "Public Properties & Methods"

    ''' <summary>Gets or sets something in the ArchiveIndexDB</summary>
    ''' <remarks>Valid Indices: 'SelectedRunID' - setting this causes a DataSet to be created based on the run ID value passed; you must set this index before getting and setting any of the others; 'InputDBNameAndPath' - setting this throws an Exception; get this value only; 'RunResultsNameAndPath' - getting and setting ok; 'AllSPUsProcessed' - getting and setting ok; 'RulesVersionID' - getting and setting ok; <br /><br />To save ArchiveIndex data regarding this run to the ArchiveIndex database, you must call SaveDataSet before disposing of this object.</remarks>
    Default Public Overloads Property Item(ByVal strIndex As String) As Object
        Get
            ' Before a run is selected, only "CBMRunID" may be read. The run itself is set
            ' through the "RunID" index, and names match exactly.
            If strIndex <> "CBMRunID" AndAlso _simID = 0 Then
                ExceptionState.State = ExceptionState.ExceptionStateValues.Critical
                Throw New ArchiveIndexDBException(String.Format(StringUtilities.GetStringResource("CannotAccessRunIDBeforeSettingRunID"), strIndex))
            End If
            Select Case strIndex
                Case "CBMRunID"
                    Return _simID
                Case "InputDBNameAndPath"
                    Return _inputDBNameAndPath
                Case "RunResultsNameAndPath"
                    Return _runResultsNameAndPath
                Case "AllSPUsProcessed"
                    Return _allSPUsProcessed
                Case "RulesVersionID"
                    Return _rulesVersionID
                Case "InputSimulationID"
                    ' This reads _tblSimulation, loaded once in the constructor, not the
                    ' DataSet built when RunID is set. Runs added after construction are not
                    ' seen here.
                    If _tblSimulation Is Nothing OrElse _tblSimulation.Rows.Count <= 0 Then Throw New Exception(StringUtilities.GetStringResource("tblSimulationInAIlooksEmpty"))
                    Dim dr As Data.DataRow

                    If _tblSimulation.Select("SimulationID = " & _simID).Length <= 0 Then Throw New Exception(String.Format(StringUtilities.GetStringResource("SimIDRecInAIisNotFound"), _simID))
                    dr = _tblSimulation.Select("SimulationID = " & _simID)(0)
                    Return dr("InputSimulationID")

                Case Else
                    ExceptionState.State = ExceptionState.ExceptionStateValues.Critical
                    Throw New ArchiveIndexDBException(StringUtilities.GetStringResource("InvalidItemPropertyIndex"))
            End Select
        End Get
        Set(ByVal newValue As Object)
            Dim simRow As DataRow
            ' Only "RunID" may be set while _simID is 0, because every other index works on
            ' that run's tblSimulation row.
            If strIndex.ToUpper.Trim <> "RunID".ToUpper.Trim AndAlso _simID = 0 Then
                ExceptionState.State = ExceptionState.ExceptionStateValues.Critical
                Throw New ArchiveIndexDBException(String.Format(StringUtilities.GetStringResource("PostLoaderError1"), strIndex))
            End If

            Select Case strIndex
                Case "RunID"
                    ' _simID is assigned before SetupDataSet because setup rejects 0 and
                    ' filters tblProcessedSPU by it. _dataSetSetUp only becomes True if setup
                    ' completes without throwing.
                    _simID = CType(newValue, Integer)
                    Try
                        SetupDataSet()
                        _dataSetSetUp = True
                    Catch ex As PostProcessorException
                        Throw New ArchiveIndexDBException(ex.Message, ex.GetBaseException())
                    Catch ex As Exception
                        ExceptionState.State = ExceptionState.ExceptionStateValues.Critical
                        Throw New ArchiveIndexDBException(ex.Message, ex.GetBaseException())
                    End Try
                    ' SetupDataSet throws when the run has no row, so (0) always has a row
                    ' here.
                    Dim dsSimRow As DataRow = ds.Tables("tblSimulation").Select("SimulationID = " & _simID)(0)
                    If Not Convert.IsDBNull(dsSimRow("ResultsDBPath")) AndAlso _
                       Not Convert.IsDBNull(dsSimRow("ResultsDBName")) AndAlso _
                       CType(dsSimRow("ResultsDBPath"), String).Trim <> "" AndAlso _
                       CType(dsSimRow("ResultsDBName"), String).Trim <> "" Then
                        ' Path.Combine adds a separator only when needed, e.g. "C:\Out" and
                        ' "r.mdb" give "C:\Out\r.mdb".
                        _runResultsNameAndPath = System.IO.Path.Combine(CType(dsSimRow("ResultsDBPath"), String), CType(dsSimRow("ResultsDBName"), String))
                    Else
                        _runResultsNameAndPath = String.Empty
                    End If
                    ' A run may be flagged all-processed only if it has a results DB. A True
                    ' flag with an empty results path is raised as a Database error.
                    If dsSimRow("AllSPUsProcessed") Is Convert.DBNull OrElse Not CType(dsSimRow("AllSPUsProcessed"), Boolean) Then
                        _allSPUsProcessed = False
                    Else
                        If _runResultsNameAndPath = String.Empty Then
                            ExceptionState.State = ExceptionState.ExceptionStateValues.Database
                            Throw New ArchiveIndexDBException(String.Format(StringUtilities.GetStringResource("PostLoaderError2"), _simID))
                        End If
                        _allSPUsProcessed = CType(dsSimRow("AllSPUsProcessed"), Boolean)
                    End If
                    ' DBNull and 0 both become 0, and 0 is the value GetColMappingRules and
                    ' whatIsFirstIndexOfClassifierSetID then filter on.
                    If dsSimRow("RulesVersionID") Is Convert.DBNull OrElse CType(dsSimRow("RulesVersionID"), Integer) = 0 Then
                        _rulesVersionID = 0
                    Else
                        _rulesVersionID = CType(dsSimRow("RulesVersionID"), Integer)
                    End If
                    ' Setup already cast this run's InputDBID to Integer, and the relation
                    ' enforces the key, so a parent row exists here.
                    Dim inputDBRow As DataRow = dsSimRow.GetParentRow(RELATION_RUNS_TO_INPUTDB)
                    If inputDBRow("Path") Is Convert.DBNull Or inputDBRow("Name") Is Convert.DBNull Then
                        ExceptionState.State = ExceptionState.ExceptionStateValues.Data
                        Throw New ArchiveIndexDBException(String.Format(StringUtilities.GetStringResource("PostLoaderError3"), _simID))
                    End If
                    ' Trailing backslashes are trimmed so exactly one separator joins the
                    ' parts. Path "C:\Runs\" or "C:\Runs" with Name "in.mdb" both give
                    ' "C:\Runs\in.mdb".
                    _inputDBNameAndPath = inputDBRow("Path").ToString.TrimEnd("\"c) & "\" & inputDBRow("Name").ToString

                Case "InputDBNameAndPath"
                    ExceptionState.State = ExceptionState.ExceptionStateValues.Param
                    Throw New ArchiveIndexDBException(StringUtilities.GetStringResource("PostLoaderError4"))

                Case "RunResultsNameAndPath"
                    _runResultsNameAndPath = CType(newValue, String)
                    simRow = ds.Tables("tblSimulation").Select("SimulationID = " & _simID)(0)
                    ' An empty string clears both columns to DBNull, which the RunID branch
                    ' reads back as no results DB.
                    If _runResultsNameAndPath = String.Empty Then
                        simRow.Item("ResultsDBName") = Convert.DBNull
                        simRow.Item("ResultsDBPath") = Convert.DBNull
                    Else
                        'Save the DB name and the path separately.
                        Try
                            ' FileInfo splits "C:\Out\r.mdb" into Name "r.mdb" and
                            ' DirectoryName "C:\Out". RunResultsDBFileExistsInArchiveIndex
                            ' matches on exactly these two columns. A path FileInfo rejects is
                            ' rethrown as Critical.
                            Dim fileName As New System.IO.FileInfo(_runResultsNameAndPath)

                            simRow = ds.Tables("tblSimulation").Select("SimulationID = " & _simID)(0)
                            simRow.Item("ResultsDBName") = fileName.Name
                            simRow.Item("ResultsDBPath") = fileName.DirectoryName 'get the base name and path of the run results DB
                        Catch ex As Exception
                            ExceptionState.State = ExceptionState.ExceptionStateValues.Critical
                            Throw New ArchiveIndexDBException(ex.Message, ex)
                        End Try
                    End If
                Case "AllSPUsProcessed"
                    ' Like the other setters, this edits only the DataSet row; the database is
                    ' not written here.
                    _allSPUsProcessed = CType(newValue, Boolean)
                    simRow = ds.Tables("tblSimulation").Select("SimulationID = " & _simID)(0)
                    simRow.Item("AllSPUsProcessed") = _allSPUsProcessed
                Case "RulesVersionID"
                    simRow = ds.Tables("tblSimulation").Select("SimulationID = " & _simID)(0)
                    ' DBNull is written to the column as a null while the cached value becomes
                    ' 0, matching how the RunID branch reads a null.
                    If Convert.IsDBNull(newValue) Then
                        _rulesVersionID = 0
                        simRow.Item("RulesVersionID") = newValue
                    Else
                        _rulesVersionID = CType(newValue, Integer)
                        simRow.Item("RulesVersionID") = _rulesVersionID
                    End If

                Case Else
                    ExceptionState.State = ExceptionState.ExceptionStateValues.Critical
                    Throw New ArchiveIndexDBException(StringUtilities.GetStringResource("PostLoaderError5"))
            End Select
        End Set
    End Property

    Public Shared ReadOnly Property HasInstance() As Boolean
        Get
            Return Not (_db Is Nothing)
        End Get
    End Property

    Public ReadOnly Property GetColMappingRules() As DataTable
        Get
            Try

                Dim cmd As OleDbCommand
                Dim ada As OleDbDataAdapter

                Dim strQuery As String

                strQuery = "SELECT * " & _
                            "FROM   tblInputTable4RRDBTable " & _
                            "INNER JOIN tblInput2OutputColMapping ON tblInputTable4RRDBTable.MappingID = tblInput2OutputColMapping.MappingID " & _
                            "WHERE  tblInputTable4RRDBTable.RulesVersionID=" & _rulesVersionID

                cn.ConnectionString = strConn
                If cn.State <> ConnectionState.Open Then
                    cn.Open()
                End If

                cmd = New OleDbCommand(strQuery, cn)
                ada = New OleDbDataAdapter(cmd)
                _colMappingRules.Clear()
                ada.Fill(_colMappingRules)

                If cn.State <> ConnectionState.Closed Then
                    cn.Close()
                End If

                Return _colMappingRules

            Catch ex As Exception
                If cn.State <> ConnectionState.Closed Then
                    cn.Close()
                End If
                ' Errors are shown in a message box and Nothing is returned instead of
                ' throwing, so callers must handle Nothing.
                MsgBox(ex.StackTrace & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            End Try
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property whatIsFirstIndexOfClassifierSetID(ByVal fileName As String) As Integer
        Get
            ' Quotes are doubled so the name stays one Select literal, e.g. O'Neil.txt becomes
            ' 'O''Neil.txt'.
            Dim strExpression As String = "FileNamePattern = '" & fileName.Replace("'", "''") & "' And " & _
                                        "RuleVersionID = " & _rulesVersionID

            Dim rows As DataRow() = _tblRecSourceRules.Select(strExpression)
            If rows.Length > 1 Then Throw New Exception(String.Format(StringUtilities.GetStringResource("PostLoaderError6"), fileName))
            If rows.Length = 0 Then Throw New Exception(String.Format("No rule row matches file name {0} for rules version {1}.", fileName, _rulesVersionID))

            If rows(0)("FirstIndexOfClassifierValueID").ToString <> "" Then

                Return CType(rows(0)("FirstIndexOfClassifierValueID"), Integer)
            Else
                ' A DBNull FirstIndexOfClassifierValueID turns into "" and gives -1.
                Return -1 'one of the archive indexes runs all priod live
            End If
        End Get
    End Property

    ''' <summary>Get the Time Step Interval from the run ID</summary>
    ''' <param name="simID">the run ID</param>
    ''' <returns>the time step interval</returns>
    Public Function GetYearsInTimeStep(ByVal simID As Integer) As Integer
        Dim command As OleDbCommand
        Dim simIDParam As OleDbParameter
        Dim strSQL As String

        strSQL = "Select tblSimulation.YearsInTimestep " & _
            "From tblSimulation where tblSimulation.SimulationID = " & simID

        command = New OleDbCommand(strSQL, cn)
        simIDParam = New OleDbParameter(String.Empty, simID)
        command.Parameters.Add(simIDParam)

        MyBase.ConnectDB()

        Try
            ' When no row matches, ExecuteScalar returns Nothing, which CInt turns into 0.
            GetYearsInTimeStep = CInt(command.ExecuteScalar)
            command.ExecuteScalar()
        Catch ex As OleDbException
            ' Only OleDbException is wrapped; other exceptions pass through unchanged.
            Throw New PreProcessorDBException(StringUtilities.GetStringResource("PostLoaderError7"))
        Finally
            MyBase.DisConnectDB()
        End Try

    End Function
    ''' <summary>Returns the instance of ArchiveIndexDB.</summary>
    ''' <returns>ArchiveIndexDB instance</returns>
    Public Shared Function GetInstance() As ArchiveIndexDB

        ' This overload never creates the instance; GetInstance(connString) must have run
        ' first.
        If _db Is Nothing Then
            ExceptionState.State = ExceptionState.ExceptionStateValues.Param
            Throw New ArchiveIndexDBException(StringUtilities.GetStringResource("PostLoaderError8"))
        End If
        Return _db
    End Function
    ''' <summary>Returns the instance of ArchiveIndexDB.</summary>
    ''' <param name="connString">the connection string to the ArchiveIndexDB</param>
    ''' <returns>ArchiveIndexDB instance</returns>
    Public Shared Function GetInstance(ByVal connString As String) As ArchiveIndexDB

        ' Only the first connection string is used; later calls return the existing instance
        ' whatever string they pass.
        If _db Is Nothing Then _db = New ArchiveIndexDB(connString)
        Return _db

    End Function

    ''' <summary>Returns all the SPUs that have been procssed.</summary>
    ''' <returns>the Super Pool Units</returns>
    Public Function GetSPUsPreviouslyProcessed() As ArrayList
        If _simID = 0 Then
            ExceptionState.State = ExceptionState.ExceptionStateValues.Critical
            Throw New ArchiveIndexDBException(StringUtilities.GetStringResource("PostLoaderError9"))
        End If
        Dim alList As New ArrayList
        Dim spuProcessedRow As DataRow
        Dim spuProcessedRows As DataRow()

        ' Rows marked deleted are excluded, so after DeleteAllSpuRecordsThisRun this list is
        ' empty.
        spuProcessedRows = ds.Tables("tblProcessedSPU").Select("SimulationID = " & _simID)

        For Each spuProcessedRow In spuProcessedRows
            ' Processed is cast to Boolean, so a null there throws.
            If CType(spuProcessedRow("Processed"), Boolean) Then alList.Add(spuProcessedRow("SPUID"))
        Next
        Return alList
    End Function

    ''' <summary>Sets up the ArchiveIndex DataSet which the Loader uses to import data into the Run Results Database.</summary>
    Private Sub SetupDataSet()

        If _simID = 0 Then
            ExceptionState.State = ExceptionState.ExceptionStateValues.Critical
            Throw New ArchiveIndexDBException(StringUtilities.GetStringResource("PostLoaderError10"))
        End If
        ' Each RunID set discards the previous DataSet and its adapters, so unsaved edits to
        ' the earlier run are lost. If setup then fails, ds holds the partly built new
        ' DataSet.
        ds = Nothing
        ds = New DataSet
        ' The same three table names are added again below on every setup, so the map starts
        ' empty.
        adapterTable.Clear()

        Try
            Dim ada As OleDbDataAdapter
            Dim strSQL As String
            Dim pkey(0) As DataColumn

            ConnectDB()
            'Setup the tblSimulation
            strSQL = "SELECT * FROM tblSimulation"
            ada = New OleDbDataAdapter(strSQL, cn)
            ada.TableMappings.Add("tblSimulation", "tblSimulation")
            ada.Fill(ds, "tblSimulation")
            adapterTable.Add("tblSimulation", ada)

            ' Setting the key throws if the table holds a duplicate SimulationID.
            pkey(0) = ds.Tables("tblSimulation").Columns.Item("SimulationID")
            ds.Tables("tblSimulation").PrimaryKey = pkey

            Dim tblSimulation As DataTable = ds.Tables("tblSimulation")
            Dim tblSimulationPKey(0) As DataColumn
            Dim newRowID As Integer
            Dim runRows As DataRow()

            tblSimulationPKey(0) = tblSimulation.Columns("SimulationID")
            tblSimulation.PrimaryKey = tblSimulationPKey
            runRows = tblSimulation.Select("SimulationID = " & CType(_simID, String))
            If runRows.Length = 0 Then
                ExceptionState.State = ExceptionState.ExceptionStateValues.Data
                Throw New ArchiveIndexDBException(String.Format(StringUtilities.GetStringResource("PostLoaderError11"), _simID))
            End If
            ' A null InputDBID on the selected run throws here and surfaces as a Critical
            ' ArchiveIndexDBException.
            newRowID = CType(runRows(0)("InputDBID"), Integer)

            'Setup the tblInputDB
            strSQL = "SELECT * FROM tblInputDB;"
            ada = New OleDbDataAdapter(strSQL, cn)
            ada.TableMappings.Add("tblInputDB", "tblInputDB")
            ada.Fill(ds, "tblInputDB")
            adapterTable.Add("tblInputDB", ada)

            ' Set the Primary Key
            Dim tblInputDB As DataTable = ds.Tables("tblInputDB")
            Dim tblInputDBPKey(0) As DataColumn
            tblInputDBPKey(0) = tblInputDB.Columns("InputDBID")
            tblInputDB.PrimaryKey = tblInputDBPKey
            tblInputDB.Select("InputDBID = " & newRowID.ToString())

            'Setup the tblProcessedSPU
            strSQL = "SELECT * FROM tblProcessedSPU " & _
                        "WHERE tblProcessedSPU.SimulationID = " & _simID
            ada = New OleDbDataAdapter(strSQL, cn)
            ada.TableMappings.Add("tblProcessedSPU", "tblProcessedSPU")
            ada.Fill(ds, "tblProcessedSPU")
            adapterTable.Add("tblProcessedSPU", ada)

            ' Set the Primary Key
            Dim tblProcessedSPU As DataTable = ds.Tables("tblProcessedSPU")
            ' The key is the first two columns by position, so tblProcessedSPU must list
            ' SimulationID then SPUID first. The Find calls pass {_simID, SPUID} in that
            ' order, and InsertAllSPUsForThisRun adds rows as SimulationID, SPUID, Processed.
            Dim tblProcessedSPUPKey(1) As DataColumn
            tblProcessedSPUPKey(0) = tblProcessedSPU.Columns(0)
            tblProcessedSPUPKey(1) = tblProcessedSPU.Columns(1)
            tblProcessedSPU.PrimaryKey = tblProcessedSPUPKey

            'Set case sensitivity for each table in the DataSet
            Dim dt As DataTable
            For Each dt In ds.Tables
                ' Select comparisons become case sensitive. A lookup for "R.mdb" in
                ' RunResultsDBFileExistsInArchiveIndex will not match a stored "r.mdb".
                dt.CaseSensitive = True
            Next

            'Setup relations in tables
            ds.Relations.Add(RELATION_RUNS_TO_INPUTDB, ds.Tables("tblInputDB").Columns("InputDBID"), ds.Tables("tblSimulation").Columns("InputDBID"), True)
            ' Every tblProcessedSPU row needs a matching tblSimulation row. New SPU rows for
            ' _simID are accepted because setup already confirmed that run exists.
            ds.Relations.Add(RELATION_RUNS_TO_SPUSPROCESSED, ds.Tables("tblSimulation").Columns("SimulationID"), ds.Tables("tblProcessedSPU").Columns("SimulationID"), True)

        Catch ex As PostProcessorException
            Throw New ArchiveIndexDBException(ex.Message, ex.GetBaseException())
        Catch ex As Exception
            ExceptionState.State = ExceptionState.ExceptionStateValues.Critical
            Throw New ArchiveIndexDBException(ex.Message, ex)
        Finally
            ' The connection is released whether setup succeeds or fails.
            DisConnectDB()
        End Try

    End Sub
    ''' <summary>Update tblProcessedSPU in Archive Index DB datasource with the newest SPUs processed.</summary>
    ''' <param name="spusToProcess">an ArrayList of SPUs</param>
    Public Sub UpdateSpuProcessedSwitches(ByRef spusToProcess As System.Collections.ArrayList, ByVal TurnOn As Boolean)
        'This code is called to update switches on one Run ID in the ArchiveIndexDB
        'This code should be called for Run IDs where all the SPUs in the Archive have NOT been processed.
        Dim processedSpuDataTable As DataTable = ds.Tables("tblProcessedSPU")
        Dim someSpu As Object
        Dim spuRow As DataRow

        With processedSpuDataTable
            Dim spuPrimaryKeyCollection As DataRowCollection = .Rows

            ' The first pass checks every SPU before anything changes, so one bad ID leaves
            ' all rows untouched. Turning on an SPU that is already processed is an error;
            ' turning one off has no such check.
            For Each someSpu In spusToProcess
                spuRow = spuPrimaryKeyCollection.Find(New Object() {_simID, CType(someSpu, Integer)})
                If spuRow Is Nothing Then
                    ExceptionState.State = ExceptionState.ExceptionStateValues.Data
                    Throw New ArchiveIndexDBException(StringUtilities.GetStringResource("PostLoaderError12"))
                ElseIf TurnOn And CType(spuRow("Processed"), Boolean) Then
                    ExceptionState.State = ExceptionState.ExceptionStateValues.Data
                    Throw New ArchiveIndexDBException(StringUtilities.GetStringResource("PostLoaderError13"))
                End If
            Next

            For Each someSpu In spusToProcess
                spuRow = spuPrimaryKeyCollection.Find(New Object() {_simID, CType(someSpu, Integer)})
                spuRow("Processed") = TurnOn
            Next
        End With

    End Sub
    ''' <summary>deletes all spu processesd recrods of this run in tblProcessedSPU of ArchiveIndexDB</summary>
    Sub DeleteAllSpuRecordsThisRun()
        Dim rowProcessedSPU As DataRow
        Dim rowsProcessedSPU As DataRow()
        Dim dataTableProcessedSPU As DataTable

        dataTableProcessedSPU = ds.Tables("tblProcessedSPU") 'set up a reference

        rowsProcessedSPU = dataTableProcessedSPU.Select("SimulationID = " & _simID)
        For Each rowProcessedSPU In rowsProcessedSPU
            ' Delete only marks rows for removal; rows added but never saved vanish outright.
            ' Afterwards Select and GetChildRows no longer return them.
            rowProcessedSPU.Delete()
        Next
    End Sub
    ''' <summary>Processes the situation where the user has selected to process all SPUs in the archive</summary>
    ''' <returns>True if the situation occurred and was handled, false if all SPUs have not yet been processed.</returns>
    Public Function HandledAllSPUsProcessedCase() As Boolean
        Dim rowsUnprocessedSPU As DataRow()
        'Check to see if there are any rows which are not processed for this SimulationID

        rowsUnprocessedSPU = ds.Tables("tblProcessedSPU").Select("SimulationID = " & _simID & " AND Processed = False")
        If rowsUnprocessedSPU.Length = 0 Then 'all SPUs have been processed
            ' The setter is called through Item so the cached flag and the row stay in step.
            Me.Item("AllSPUsProcessed") = True
            ' Once the run is flagged all-processed, its per-SPU rows are dropped.
            DeleteAllSpuRecordsThisRun()
            Return True
        End If
        Return False
    End Function

    ''' <summary>Revert the ArchiveIndex DataSet to what was in the database</summary>
    Public Sub UndoDataSetChanges()
        'Just for safety

        ds.RejectChanges()


    End Sub

    ''' <summary>Populates tblProcessedSPU in Archive Index dataset with one record per SPU.</summary>
    ''' <param name="allSPUs"> List of SPUs that were either added to the Archive Index database or updated</param>
    Public Sub InsertAllSPUsForThisRun(ByRef allSPUs As ArrayList)
        'spUs that need to be inserted/updated could be either genrated while Loading FLM or Processing ORs of a Run input

        Dim tblRunRow As DataRow = Me.ds.Tables("tblSimulation").Select("SimulationID = " & _simID)(0)
        Dim someSPUID As Object
        Dim processedSPURows As DataRowCollection = Me.ds.Tables("tblProcessedSPU").Rows
        Dim processedSPURowCount As Integer
        ' Existing rows must number exactly allSPUs.Count, and only a run with none gets new
        ' rows, each with Processed False. Example: 5 rows and 5 SPUs adds nothing; 5 rows and
        ' 6 SPUs throws; 0 rows and 6 SPUs adds 6.
        processedSPURowCount = tblRunRow.GetChildRows(RELATION_RUNS_TO_SPUSPROCESSED).Length

        'whatever case, the number of SPUs of a Run input remains same,and all only updated
        ' a run can not be loaded twice ,so either 
        'case1:There are already some rows in tblProcessedSPU
        'case2:There are no rows in tblProcessedSPU
        If processedSPURowCount <> 0 And processedSPURowCount <> allSPUs.Count Then
            ExceptionState.State = ExceptionState.ExceptionStateValues.Data
            Throw New ArchiveIndexDBException(String.Format(StringUtilities.GetStringResource("PostLoaderError14"), _simID, _inputDBNameAndPath))
        ElseIf tblRunRow.GetChildRows(RELATION_RUNS_TO_SPUSPROCESSED).Length = 0 Then
            For Each someSPUID In allSPUs
                ' Values follow column order SimulationID, SPUID, Processed. A duplicate SPU
                ' ID in allSPUs breaks the two-column key and throws.
                processedSPURows.Add(New Object() {_simID, CType(someSPUID, Integer), False})
            Next
        End If
        someSPUID = Nothing
        processedSPURows = Nothing
        tblRunRow = Nothing
    End Sub

    ''' <summary>Look in the ArchiveIndexDB to see if the RunResultsDB file exists for the current InputDBName and SimulationID.</summary>
    ''' <param name="strFileNameAndPath">The name and path of the RunResultsDB file.</param>
    ''' <returns>True if the file name is found in the ArchiveIndexDB, else false.</returns>
    Public Function RunResultsDBFileExistsInArchiveIndex(ByVal strFileNameAndPath As String) As Boolean
        Dim rows As DataRow()
        Try
            Dim fileInfo As New System.IO.FileInfo(strFileNameAndPath)
            Dim tblSimulation As DataTable = ds.Tables("tblSimulation")
            If Not fileInfo Is Nothing Or fileInfo.Exists = False Or Not tblSimulation Is Nothing Then
                ' Name and directory are matched in the form FileInfo gives, against every run
                ' in tblSimulation, not only the selected one.
                rows = tblSimulation.Select("ResultsDBName = '" & fileInfo.Name.Replace("'", "''") & _
                                            "' AND ResultsDBPath = '" & fileInfo.DirectoryName.Replace("'", "''") & _
                                            "'")
                If rows.Length = 0 Then 'Not found
                    Return False
                Else
                    Return True
                End If
            Else
                Throw New ArchiveIndexDBException(String.Format(StringUtilities.GetStringResource("FileNotFound"), strFileNameAndPath))
            End If

        Catch ex As Exception
            ExceptionState.State = ExceptionState.ExceptionStateValues.Critical
            Throw New ArchiveIndexDBException(ex.Message, ex)
        End Try


    End Function

    ''' <summary>Copy all the default save tables from Pre-processor (target metadata) to the specified database.</summary>
    ''' <param name="DestDBNameAndPath">the destination database name and path</param>
    ''' <param name="tableNames">the names of table that need to be saved</param>
    Public Sub CopyDefaultTables(ByVal DestDBNameAndPath As String, ByRef tableNames As Hashtable)
        Try
            Dim index As Integer
            ' The Hashtable is read by integer keys 0, 1, 2 and so on, and the loop stops at
            ' the first missing key. Names must sit under consecutive keys from 0; with keys
            ' 0, 1 and 3, only the first two tables are copied.
            While Not tableNames(index) Is Nothing
                CopyTable(DestDBNameAndPath, CType(tableNames(index), String))
                ' The table name match ignores case and surrounding spaces.
                If tableNames.Item(index).ToString.Trim.ToUpper = "TBLDISTURBANCETYPE" Then
                    'seed default values into tblDistrurbanceType
                    Dim sql = "INSERT INTO tblDisturbanceType (DistTypeID, DistTypeName, DefaultDistTypeID) Values(0, 'Annual Processes', 0)"
                    ' The seed row is inserted on its own connection after the copy, so it is
                    ' added to whatever rows were copied.
                    Dim connection As New OleDbConnection(Global.PostProcessorLoader.PostOptions.ConnectionStringWithoutPath & DestDBNameAndPath)
                    Dim command As New OleDbCommand(sql, connection)

                    Try
                        connection.Open()
                        command.ExecuteNonQuery()
                    Catch ex As Exception
                        If connection.State <> ConnectionState.Closed Then connection.Close()
                        ExceptionState.State = ExceptionState.ExceptionStateValues.Critical
                        Throw New PreProcessorDBException(ex.Message, ex)
                    Finally
                        If connection.State <> ConnectionState.Closed Then connection.Close()
                    End Try
                End If
                index = index + 1
            End While
        Catch dbPostEx As PostProcessorException
            Throw New ArchiveIndexDBException(dbPostEx.Message, dbPostEx.GetBaseException())
        Catch ex As Exception
            ExceptionState.State = ExceptionState.ExceptionStateValues.Critical
            Throw New ArchiveIndexDBException(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Copy the specified table into the new run database.</summary>
    ''' <param name="DestDBNameAndPath">the destination database</param>
    ''' <param name="tableName">the table to copy</param>
    ''' <remarks>This code sets up a SQL statement including the name of the Run Data Template database (source),
    ''' and the name of the newly created Run Data Database (destination),
    ''' as well as the tables to be copied; it then issues a SQL command which imports this data into the Run Data Database.</remarks>
    Public Sub CopyTable(ByVal DestDBNameAndPath As String, ByVal tableName As String)
        Dim sourceConn As String
        Dim command As OleDbCommand
        Dim sql As New System.Text.StringBuilder
        Dim cnxn As New OleDbConnection(Global.PostProcessorLoader.PostOptions.ConnectionStringWithoutPath & DestDBNameAndPath)

        ' Mid is 1-based, so starting at the prefix length + 1 returns everything after
        ' ConnectionStringWithoutPath. This requires ConnectionString to begin with that
        ' prefix.
        sourceConn = Mid$(ConnectionString, Len(Global.PostProcessorLoader.PostOptions.ConnectionStringWithoutPath) + 1)

        sql = New Text.StringBuilder
        With sql
            ' This builds "INSERT INTO T SELECT T.* FROM T IN 'source' 'access';". The
            ' destination table must already exist with matching columns, and quotes in the
            ' source path are doubled.
            .Append("INSERT INTO ")
            .Append(tableName)
            .Append(" SELECT ")
            .Append(tableName)
            .Append(".* FROM ")
            .Append(tableName)
            .Append(" IN '")
            .Append(sourceConn.Replace("'", "''"))
            .Append("' 'access'")
            .Append(";")
        End With
        command = New OleDbCommand(sql.ToString, cnxn)

        Try
            cnxn.Open()
            command.ExecuteNonQuery()
        Catch ex As Exception
            If cnxn.State <> ConnectionState.Closed Then cnxn.Close()
            ExceptionState.State = ExceptionState.ExceptionStateValues.Critical
            Throw New ArchiveIndexDBException(ex.Message, ex)
        Finally
            If cnxn.State <> ConnectionState.Closed Then cnxn.Close()
        End Try
    End Sub
    ''' <summary>Copy the specified table from the Pre-Processor database to a different database 
    ''' </summary>
    ''' <param name="DestDBNameAndPath">the destination database connection string</param>
    ''' <param name="tableName">the table you'll like to transfer</param>
    ''' <remarks>Destination table structure must already exist!</remarks>
    Public Sub CopyTable(ByVal DestDBNameAndPath As String, ByVal sourceDBNamenPath As String, ByVal tableName As String)
        Dim command As OleDbCommand
        Dim sql As New System.Text.StringBuilder
        Dim cnxn As New OleDbConnection(Global.PostProcessorLoader.PostOptions.ConnectionStringWithoutPath & DestDBNameAndPath)

        sql = New Text.StringBuilder
        With sql
            .Append("INSERT INTO ")
            .Append(tableName)
            .Append(" SELECT ")
            .Append(tableName)
            .Append(".* FROM ")
            .Append(tableName)
            .Append(" IN '")
            ' Unlike the two-argument overload, the given source path is used as it stands.
            .Append(sourceDBNamenPath.Replace("'", "''"))
            .Append("' 'access'")
            .Append(";")
        End With
        command = New OleDbCommand(sql.ToString, cnxn)

        Try
            cnxn.Open()
            command.ExecuteNonQuery()
        Catch ex As Exception
            If cnxn.State <> ConnectionState.Closed Then cnxn.Close()
            ExceptionState.State = ExceptionState.ExceptionStateValues.Critical
            Throw New ArchiveIndexDBException(ex.Message, ex)
        Finally
            If cnxn.State <> ConnectionState.Closed Then cnxn.Close()
        End Try
    End Sub

#End Region

End Class
