Option Explicit On 
Option Strict Off

Imports System.Data.Odbc
Imports System.IO
Imports System.Text


Public Class ArchiveIndexDB

#Region "Class Attributes"
    Inherits DBBase

    Private Const RELATION_RUNS_TO_INPUTDB As String = "RunsToInputDBInfo"
    Private Const RELATION_RUNS_TO_SPUSPROCESSED As String = "RunsToSPUsProcessed"

    ''' <summary>
    ''' The single shared instance; set only by GetInstance(connString) and cleared by Dispose.
    ''' </summary>
    Private Shared _db As ArchiveIndexDB

    ''' <summary>
    ''' 0 means no run is selected yet.
    ''' </summary>
    Private _simID As Integer
    Private _timeStepYears As Integer
    Private _runResultsNameAndPath As String
    Private _inputDBNameAndPath As String
    Private _allSPUsProcessed As Boolean
    Private _disposed As Boolean
    Private _dataSetSetUp As Boolean
    Private _rulesVersionID As Integer


    Private _colMappingRules As New DataTable
    Private _tblRecSourceRules As New DataTable
    Private _tblSimulation As New DataTable


    Private _InputSimulationID As Integer

#End Region

#Region "Class Constructor"

    ''' <summary>
    ''' Protected so that instances come only from GetInstance. The rule and simulation tables
    ''' are read once here and are not refreshed later.
    ''' </summary>
    Protected Sub New(ByVal strConn As String)

        MyBase.New(strConn)

        ' If you need to begin a run where a previous run was never
        ' able to complete, do this.
        '
        ' NOTE: You need to explicitly call the Dispose method or
        ' allow the garbage collector to come along and reclaim
        ' the memory used by this object.
        _simID = 0

        Dim rulesCmd As OdbcCommand
        Dim ruleAdtr As OdbcDataAdapter
        Dim sqlRules As String = "Select * from tblRecSourceRule"

        rulesCmd = New OdbcCommand(sqlRules, cn)
        ruleAdtr = New OdbcDataAdapter(rulesCmd)

        If cn.State <> ConnectionState.Open Then
            cn.Open()
        End If
        ruleAdtr.Fill(_tblRecSourceRules)
        ' The same command object is reused, so the second Fill runs the new text against the
        ' same open connection.
        rulesCmd.CommandText = "Select * from tblSimulation"
        ruleAdtr.SelectCommand = rulesCmd
        ruleAdtr.Fill(_tblSimulation)

        If cn.State <> ConnectionState.Closed Then
            cn.Close()
        End If


    End Sub

#End Region

#Region "Class Methods and Properties"
#Region "'Protected/Overridden' Method and Properties"

    ''' <summary>
    ''' Clearing the shared instance lets the next GetInstance(connString) build a new one.
    ''' </summary>
    Public Overrides Sub Dispose(ByVal disposing As Boolean)

        Try
            If Not Me._disposed Then

                If disposing AndAlso Not _db Is Nothing Then
                    _db = Nothing
                End If

            End If

            Me._disposed = True

        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Getter and Setter for Initializing the tracking attributes specific to each class.
    Default Public Property Item(ByVal strIndex As String) As Object
        Get
            If strIndex <> "CBMRunID" AndAlso _simID = 0 Then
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
                    ' This reads the snapshot of tblSimulation taken in the constructor, not
                    ' ds; with no matching row the getter returns Nothing.
                    If Not _tblSimulation Is Nothing AndAlso _tblSimulation.Rows.Count > 0 AndAlso _tblSimulation.Select("SimulationID = " & _simID).Length > 0 Then

                        Return _tblSimulation.Select("SimulationID = " & _simID)(0)("InputSimulationID")

                    End If

            End Select
        End Get

        Set(ByVal Value As Object)
            If strIndex.ToUpper.Trim <> "RunID".ToUpper.Trim AndAlso _simID = 0 Then
            End If

            ' Set "RunID" first; every other case looks up the row for _simID in ds, and
            ' Select(...)(0) throws IndexOutOfRangeException when that row is missing.
            Select Case strIndex
                Case "RunID"
                    _simID = CInt(Value)
                    Try
                        SetupDataSet()
                        _dataSetSetUp = True
                    Catch ex As Exception
                        Console.WriteLine("Error caught in ArchiveIndexDB.vb, Item Method: " & ControlChars.NewLine & ex.Message)
                    End Try

                    Dim dr1 As DataRow = Me.ds.Tables("tblSimulation").Select("SimulationID = " & _simID)(0)

                    'Get the data in the Simulation table. (at the moment, there is no tblRun table, 
                    'the table is more archive specific.

                    'The ResultsDBPath and Name only should be meaningful if not null.
                    If Not Convert.IsDBNull(dr1("ResultsDBPath")) AndAlso Not Convert.IsDBNull(dr1("ResultsDBName")) AndAlso CType(dr1("ResultsDBPath"), String).Trim <> "" AndAlso CType(dr1("ResultsDBName"), String).Trim <> "" Then
                        ' For example "C:\runs" and "r1.mdb" give "C:\runs\r1.mdb".
                        _runResultsNameAndPath = IO.Path.Combine(CType(dr1("ResultsDBPath"), String), CType(dr1("ResultsDBName"), String))
                    Else
                        _runResultsNameAndPath = String.Empty
                    End If

                    'AllSPUsProcessed returning False will imply that the run is not complete.
                    'If it returns true, then yes it has already been rectified.
                    If dr1("AllSPUsProcessed") Is Convert.DBNull OrElse CBool(dr1("AllSPUsProcessed")) = False Then
                        _allSPUsProcessed = False
                    Else
                        If _runResultsNameAndPath = String.Empty Then
                        End If
                        _allSPUsProcessed = CBool(dr1("AllSPUsProcessed"))
                    End If

                    'If null assume not set.
                    If dr1("RulesVersionID") Is Convert.DBNull OrElse CInt(dr1("RulesVersionID")) = 0 Then
                        _rulesVersionID = 0
                    Else
                        _rulesVersionID = CInt(dr1("RulesVersionID"))
                    End If

                    'Get the input database through the relation of runs to inputs.
                    Dim drInput As DataRow = dr1.GetParentRow(RELATION_RUNS_TO_INPUTDB)
                    If drInput("Path") Is Convert.DBNull Or drInput("Name") Is Convert.DBNull Then
                    End If
                    ' Trailing backslashes are trimmed before one is added, so "C:\in\" or
                    ' "C:\in" with "a.mdb" both give "C:\in\a.mdb".
                    Me._inputDBNameAndPath = drInput("Path").ToString().TrimEnd("\"c) & "\" & drInput("Name").ToString()

                Case "InputDBNameAndPath"
                    ' The input database path comes only from the RunID lookup; values written
                    ' here are ignored.
                    Exit Property

                Case "RunResultsNameAndPath"
                    _runResultsNameAndPath = CType(Value, String)

                    Dim dr1 As DataRow = Me.ds.Tables("tblSimulation").Select("SimulationID = " & _simID)(0)

                    'For new run where _runResultsNameAndPath=string.empty, set name and path in 
                    'data table Null, reflecting in db when this data set is pushed into the db table.
                    If _runResultsNameAndPath = String.Empty Then
                        dr1("ResultsDBName") = Convert.DBNull
                        dr1("ResultsDBPath") = Convert.DBNull
                    Else
                        'The path and filename are set in the row: assuming for now, a non-null value,
                        'for the datarow.
                        Try
                            ' If the path cannot be parsed, the error goes to the console and
                            ' the row keeps its old name and path while the field holds the
                            ' new value.
                            Dim fiResults As New FileInfo(_runResultsNameAndPath)
                            dr1 = Me.ds.Tables("tblSimulation").Select("SimulationID = " & _simID)(0)
                            dr1("ResultsDBName") = fiResults.Name
                            dr1("ResultsDBPath") = fiResults.DirectoryName
                        Catch ex As Exception
                            Console.WriteLine("Error caught in ArchiveIndexDB.vb, Item Method: " & ControlChars.NewLine & ex.Message)
                        End Try
                    End If

                Case "AllSPUsProcessed"
                    _allSPUsProcessed = CBool(Value)
                    'Round trip update of the data to the dataset via the data row.
                    Dim dr1 As DataRow
                    dr1 = Me.ds.Tables("tblSimulation").Select("SimulationID = " & _simID)(0)
                    dr1("AllSPUsProcessed") = _allSPUsProcessed

                Case "RulesVersionID"
                    Dim dr1 As DataRow
                    dr1 = Me.ds.Tables("tblSimulation").Select("SimulationID = " & _simID)(0)
                    'Round trip update of the data to the dataset via the data row.
                    If Convert.IsDBNull(Value) Then
                        _rulesVersionID = 0
                        ' DBNull is written to the row unchanged while the field becomes 0,
                        ' the "not set" value.
                        dr1("RulesVersionID") = Value
                    Else
                        _rulesVersionID = CInt(Value)
                        dr1("RulesVersionID") = _rulesVersionID
                    End If
            End Select
        End Set

    End Property

    Shared ReadOnly Property HasInstance() As Boolean
        Get
            Return Not _db Is Nothing
        End Get
    End Property

    ''' <summary>
    ''' The table is not cleared between calls; Fill adds the query's rows to what it already
    ''' holds. The filter uses _rulesVersionID, so set RunID or RulesVersionID first. On any
    ''' exception the property returns Nothing.
    ''' </summary>
    Public ReadOnly Property GetColMappingRules() As DataTable

        Get
            Try
                Dim cmd As OdbcCommand
                Dim adtr As OdbcDataAdapter
                'Filling and iterating thru this datatable will give us
                'a list of rules to apply to the results db input tables
                Dim sql_Fill_InputToResultsMappingTable As String = "SELECT * FROM   tblInputTable4RRDBTable INNER JOIN tblInput2OutputColMapping ON tblInputTable4RRDBTable.MappingID = tblInput2OutputColMapping.MappingID WHERE  tblInputTable4RRDBTable.RulesVersionID=" & _rulesVersionID

                ' Assigning ConnectionString needs the connection to be closed, or
                ' OdbcConnection throws.
                cn.ConnectionString = Me.strConn

                If cn.State <> ConnectionState.Open Then
                    cn.Open()
                End If

                cmd = New OdbcCommand(sql_Fill_InputToResultsMappingTable, cn)
                adtr = New Odbc.OdbcDataAdapter(cmd)


                adtr.Fill(Me._colMappingRules)

                If cn.State <> ConnectionState.Closed Then
                    cn.Close()
                End If

                Return Me._colMappingRules

            Catch ex As Exception
                Console.WriteLine(ex.StackTrace & ControlChars.NewLine & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical)
            End Try

        End Get
    End Property
    ''' <summary>
    ''' Matches against the constructor's copy of tblRecSourceRule on the RuleVersionID column.
    ''' A quote in the name is doubled for the filter, e.g. a'b.csv becomes 'a''b.csv'. An empty
    ''' value gives -1, the first of several matches is used, and no match throws.
    ''' </summary>
    ReadOnly Property whatIsFirstIndexOfClassifierSetID(ByVal fileName As String) As Integer
        Get
            Dim selectionString As String = "FileNamePattern = '" & Replace(fileName, "'", "''") & "' And RuleVersionID = " & _rulesVersionID
            'tblrecsourcerule
            Dim foundRows() As DataRow = Me._tblRecSourceRules.Select(selectionString)

            If foundRows.Length > 1 Then
            End If

            If foundRows(0)("FirstIndexOfClassifierValueID").ToString() <> "" Then
                Return CInt(foundRows(0)("FirstIndexOfClassifierValueID"))
            Else
                Return -1
            End If

        End Get
    End Property


    ''' <summary>
    ''' Returns 0 when the query raises an OdbcException.
    ''' </summary>
    Public Function GetYearsInTimeStep(ByVal simID As Integer) As Integer

        Dim cmdGetYearsInTimeStepFromDB As OdbcCommand


        Dim strSimRec As String = "Select tblSimulation.YearsInTimestep From tblSimulation where tblSimulation.SimulationID = " & simID

        cmdGetYearsInTimeStepFromDB = New OdbcCommand(strSimRec, Me.cn)

        Dim p1 As New OdbcParameter(String.Empty, simID)
        cmdGetYearsInTimeStepFromDB.Parameters.Add(p1)

        MyBase.ConnectDB()

        Dim tempTimeSteps As Integer
        Try
            tempTimeSteps = CInt(cmdGetYearsInTimeStepFromDB.ExecuteScalar)
            cmdGetYearsInTimeStepFromDB.ExecuteScalar()
        Catch ex As OdbcException
            Console.WriteLine("Error caught in ArchiveIndexDB.vb, GetYearsInTimeStep Method: " & ControlChars.NewLine & ex.Message)
        End Try

        MyBase.DisConnectDB()

        Return tempTimeSteps
    End Function
    ''' <summary>
    ''' Returns Nothing until GetInstance(connString) has run.
    ''' </summary>
    Public Shared Function GetInstance() As ArchiveIndexDB
        If _db Is Nothing Then
        End If
        Return _db

    End Function

    ''' <summary>
    ''' Only the first connection string is used; later calls return the existing instance and
    ''' ignore theirs.
    ''' </summary>
    Public Shared Function GetInstance(ByVal connString As String) As ArchiveIndexDB

        If _db Is Nothing Then
            _db = New ArchiveIndexDB(connString)
        End If
        Return _db

    End Function

    ''' <summary>
    ''' Returns the SPUIDs marked processed for this run, or an empty list when none are. Needs
    ''' the dataset from setting RunID.
    ''' </summary>
    Public Function GetSPUsPreviouslyProcessed() As ArrayList

        If _simID = 0 Then
        End If


        Dim SPUs As New ArrayList()
        Dim drSimRecords() As DataRow
        drSimRecords = Me.ds.Tables("tblProcessedSPU").Select("SimulationID = " & _simID)
        For Each drSpus As DataRow In drSimRecords
            If CBool(drSpus("Processed")) <> False Then
                SPUs.Add(drSpus("SPUID"))
            End If
        Next
        Return SPUs

    End Function

    ''' <summary>
    ''' Rebuilds ds and adapterTable from scratch, so unsaved changes to the previous run's rows
    ''' are lost. The tables must load in this order because the relations at the end need all
    ''' three tables and their keys.
    ''' </summary>
    Private Sub SetupDataSet()

        If Me._simID = 0 Then
        End If

        Me.ds = Nothing
        Me.ds = New DataSet

        Me.adapterTable.Clear()
        Dim adp1 As OdbcDataAdapter
        Dim filter1() As DataRow
        Dim tempTable1 As DataTable
        Dim OpenInputDBID As Integer

        Dim sqlSelect1 As String

        Try
            'Open the archive index
            Me.ConnectDB()

            'Select all simulations from the archive index.
            sqlSelect1 = "SELECT * FROM tblSimulation"
            adp1 = New OdbcDataAdapter(sqlSelect1, cn)
            adp1.TableMappings.Add("tblSimulation", "tblSimulation")
            adp1.Fill(ds, "tblSimulation")

            'Instantiate a primary key for the tblSimulation table by ensuring
            'that its column collection has a column called 'SimulationID' available for
            'the primary key constraint.
            Me.adapterTable.Add("tblSimulation", adp1)

            ds.Tables("tblSimulation").PrimaryKey = New DataColumn() {ds.Tables("tblSimulation").Columns("SimulationID")}

            tempTable1 = ds.Tables("tblSimulation")
            'make the columns the primary key, then query based on a constraint that is the primary key
            tempTable1.PrimaryKey = New DataColumn() {tempTable1.Columns("SimulationID")}

            filter1 = tempTable1.Select("SimulationID = " & _simID)

            If filter1.Length = 0 Then
                Console.WriteLine("Error caught in ArchiveIndexDB.vb, SetupDataset Method")
            End If

            ' When no row has this SimulationID, filter1(0) throws, the catch logs it and the
            ' tables after this point and the relations are never set up.
            OpenInputDBID = CInt(filter1(0)("InputDBID"))


            'Return all rows of tblInputDB
            sqlSelect1 = "SELECT * FROM tblInputDB;"

            adp1 = New OdbcDataAdapter(sqlSelect1, cn)
            adp1.TableMappings.Add("tblInputDB", "tblInputDB")
            adp1.Fill(ds, "tblInputDB")
            adapterTable.Add("tblInputDB", adp1)

            'Return the values where the fk ID of the archive index equals the ID 
            'of the input table directly.
            tempTable1 = ds.Tables("tblInputDB")
            'make the columns the primary key, then query based on a constraint that is the primary key
            tempTable1.PrimaryKey = New DataColumn() {tempTable1.Columns("InputDBID")}
            tempTable1.Select("InputDBID = " & OpenInputDBID)


            '***********************************************************************************************
            '*************** Open the Processed SPU table
            '***********************************************************************************************
            sqlSelect1 = "SELECT * FROM tblProcessedSPU WHERE tblProcessedSPU.SimulationID = " & Me._simID

            ' Only this run's rows are loaded, so ds.tblProcessedSPU never holds rows of
            ' another simulation.
            adp1 = New OdbcDataAdapter(sqlSelect1, cn)
            adp1.TableMappings.Add("tblProcessedSPU", "tblProcessedSPU")
            adp1.Fill(ds, "tblProcessedSPU")
            adapterTable.Add("tblProcessedSPU", adp1)

            tempTable1 = ds.Tables("tblProcessedSPU")
            ' The key is taken by position, so the first two columns must be SimulationID then
            ' SPUID; Rows.Find in UpdateSpuProcessedSwitches and Rows.Add in
            ' InsertAllSPUsForThisRun both pass values in that order.
            tempTable1.PrimaryKey = New DataColumn() {tempTable1.Columns(0), tempTable1.Columns(1)}


            ' ensure case sensitivity in the data table names
            For Each tempTable1 In ds.Tables
                ' String filters on these tables now match case exactly, e.g. ResultsDBPath
                ' "C:\Runs" does not match "c:\runs".
                tempTable1.CaseSensitive = True
            Next
            ' With constraints on, every tblSimulation row's InputDBID must exist in
            ' tblInputDB, or Add throws and the catch below only logs it; GetParentRow in the
            ' Item setter then has no relation to follow.
            ds.Relations.Add(RELATION_RUNS_TO_INPUTDB, ds.Tables("tblInputDB").Columns("InputDBID"), ds.Tables("tblSimulation").Columns("InputDBID"), True)
            ds.Relations.Add(RELATION_RUNS_TO_SPUSPROCESSED, ds.Tables("tblSimulation").Columns("SimulationID"), ds.Tables("tblProcessedSPU").Columns("SimulationID"), True)
        Catch ex As Exception
            Console.WriteLine("Error caught in ArchiveIndexDB.vb, SetupDataSet Method: " & ControlChars.NewLine & ex.Message)
        Finally
            DisConnectDB()
        End Try
    End Sub


    ''' <summary>
    ''' Every id must already have a row for this run (see InsertAllSPUsForThisRun); otherwise
    ''' Find returns Nothing and indexing it throws. Changes stay in ds.
    ''' </summary>
    Public Sub UpdateSpuProcessedSwitches(ByRef spusToProcess As ArrayList, ByVal TurnOn As Boolean)

        'You don't need to check initial conditions because if the info is valid at one instant,
        'there is no action to preserve a valid boolean state as a programmer.
        'Considering that this is handled by the programmer, and not tested for exceptions
        'as our integration step to this loop, these should work.

        Dim tempTable As DataTable
        Dim thisRow As DataRow
        Dim rowCollection As DataRowCollection
        Dim thisSpuID As Object '(cast to int)

        'Note -- it is important to reference these with variables, otherwise, the rows 
        'delete upon iterating to the next row collection number.
        tempTable = Me.ds.Tables("tblProcessedSPU")
        rowCollection = tempTable.Rows

        For Each thisSpuID In spusToProcess

            'Like a dictionary object, use the Key value for both rows?
            thisRow = rowCollection.Find(New Object() {Me._simID, CInt(thisSpuID)})
            If TurnOn And CBool(thisRow("Processed")) Then
            End If
        Next

        For Each thisSpuID In spusToProcess

            'Like a dictionary object, use the Key value for both rows?
            thisRow = rowCollection.Find(New Object() {Me._simID, CInt(thisSpuID)})
            thisRow("Processed") = TurnOn
        Next

    End Sub
    ''' <summary>
    ''' Select returns an array, so deleting while looping does not skip rows. Rows added since
    ''' the last load are removed outright; loaded rows are marked Deleted.
    ''' </summary>
    Public Sub DeleteAllSpuRecordsThisRun()

        Dim filter() As DataRow
        Dim thisRow As DataRow
        Dim tempTable As DataTable


        'Note -- it is important to reference these with variables, otherwise, the rows 
        'delete upon iterating to the next row collection number.
        tempTable = Me.ds.Tables("tblProcessedSPU")

        filter = tempTable.Select("SimulationID = " & _simID)

        For Each thisRow In filter
            thisRow.Delete()
        Next

    End Sub
    ''' <summary>
    ''' Also true when the run has no processed-SPU rows at all. The flag goes through the
    ''' indexer so the tblSimulation row is updated before the SPU rows are deleted; otherwise
    ''' returns False.
    ''' </summary>
    Public Function HandledAllSPUsProcessedCase() As Boolean

        If ds.Tables("tblProcessedSPU").Select("SimulationID = " & _simID & " AND Processed = False").Length = 0 Then

            Me("AllSPUsProcessed") = True
            DeleteAllSpuRecordsThisRun()
            Return True
        End If

    End Function
    Public Sub UndoDataSetChanges()

        ' Undoes every change since the tables were loaded, including added and deleted rows.
        Me.ds.RejectChanges()
    End Sub
    ''' <summary>
    ''' Adds rows only when the run has none; if rows exist, nothing is added even when the
    ''' counts differ. A duplicate id in allSPUs breaks the primary key and throws
    ''' ConstraintException.
    ''' </summary>
    Public Sub InsertAllSPUsForThisRun(ByRef allSPUs As ArrayList)

        'To avoid scenarios with null reference for important.net objects,
        'begin by creating a specific temporary data object.
        Dim childCount As Integer
        Dim tblProcessedSpuRows As DataRowCollection
        Dim deletion As Object
        Dim drParentSimulationTable As DataRow

        drParentSimulationTable = Me.ds.Tables("tblSimulation").Select("SimulationID = " & _simID)(0)
        tblProcessedSpuRows = Me.ds.Tables("tblProcessedSPU").Rows

        'Using the primary key, discover if the child of that data table has 
        'rows or not.
        'It is possible to make the key into a data object type for
        'all the datacolumns.
        ' Select all child rows
        childCount = drParentSimulationTable.GetChildRows(RELATION_RUNS_TO_SPUSPROCESSED).Length

        If childCount <> 0 And childCount <> allSPUs.Count Then
        End If

        ' GetChildRows needs the relation added by SetupDataSet.
        If drParentSimulationTable.GetChildRows(RELATION_RUNS_TO_SPUSPROCESSED).Length = 0 Then
            'If there are no rows, insert one record for each SPU to process.
            For Each deletion In allSPUs
                tblProcessedSpuRows.Add(New Object() {Me._simID, CInt(deletion), False})
            Next
        End If

        'Conditions to permit this to happen
        'Already exists for this run:
        'Exists, if it when the collection sizes are compared, both exist, 
        'then: there are 0 new records to process

        'If All SPUs already exist = Count        
        'If there is no record set : DsCount = 0

        deletion = Nothing
        tblProcessedSpuRows = Nothing
        drParentSimulationTable = Nothing
    End Sub

   
    ''' <summary>
    ''' The match is on the name and directory stored in tblSimulation, e.g. "C:\runs\r1.mdb"
    ''' matches ResultsDBPath "C:\runs" but not "C:\runs\". Whether the file exists on disk does
    ''' not change the result. On an exception it returns False.
    ''' </summary>
    Public Function RunResultsDBFileExistsInArchiveIndex(ByVal strFileNameAndPath As String) As Boolean
        Dim simIDRow() As DataRow
        Dim tempFileInfo As FileInfo
        Dim tempTable As DataTable


        Try
            tempFileInfo = New FileInfo(strFileNameAndPath)
            tempTable = Me.ds.Tables("tblSimulation")

            If Not tempFileInfo Is Nothing Or tempFileInfo.Exists = False Or Not tempTable Is Nothing Then

                simIDRow = tempTable.Select("ResultsDBName = '" & Replace(tempFileInfo.Name, "'", "''") & "' AND ResultsDBPath = '" & Replace(tempFileInfo.DirectoryName, "'", "''") & "'")

                If simIDRow.Length = 0 Then
                    'This implies that the database with this file name and path was never
                    'opened in this table with a relative path.
                    Return False
                Else
                    'This implies the database already exists in this path and location
                    'that the user is selecting.
                    Return True
                End If

            End If

        Catch ex As Exception
            Console.WriteLine("Error caught in ArchiveIndexDB.vb, RunResultsDBFileExistsInArchiveIndex Method: " & ControlChars.NewLine & ex.Message)
        End Try

    End Function


    ''' <summary>
    ''' Keys must be boxed Integers 0, 1, 2 and so on; copying stops at the first missing key,
    ''' so an empty table copies nothing. Failures are logged, not thrown.
    ''' </summary>
    Public Sub CopyDefaultTables(ByVal DestDBNameAndPath As String, ByRef tableNames As Hashtable)
        'Insert all data from all default tables into new database


        Dim ctr As Integer
        Try
            Do While tableNames.Item(ctr) Is Nothing = False

                CopyTable(DestDBNameAndPath, CStr(tableNames.Item(ctr)))

                ' The extra row with DistTypeID 0 is inserted into the destination after the
                ' table's rows are copied; if the insert fails it is logged and the loop goes
                ' on.
                If (tableNames.Item(ctr)).ToString.Trim.ToUpper = "TBLDISTURBANCETYPE" Then
                    'CREATE THE ANNUAL PROCESSES RECORD

                    Dim cmdAnnualProcess As OdbcCommand
                    Dim cn1 As OdbcConnection
                    Dim strSQLInsertIntoDistTypeTbl As String = "INSERT INTO tblDisturbanceType (DistTypeID, DistTypeName, DefaultDistTypeID) " & _
                                                                "Values(0, 'Annual Processes', 0)"

                    cn1 = New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & DestDBNameAndPath)

                    cmdAnnualProcess = New OdbcCommand(strSQLInsertIntoDistTypeTbl, cn1)

                    Try
                        'implies that this is a new archive

                        cn1.Open()

                        cmdAnnualProcess.ExecuteNonQuery()

                    Catch ex As Exception
                        If cn1.State <> ConnectionState.Closed Then
                            cn1.Close()
                        End If
                        Console.WriteLine("Error caught in ArchiveIndexDB.vb, CopyDefaultTables Method: " & ControlChars.NewLine & ex.Message)
                    Finally
                        If cn1.State <> ConnectionState.Closed Then
                            cn1.Close()
                        End If
                    End Try

                End If

                ctr = ctr + 1
            Loop

        Catch ex As Exception
            Console.WriteLine("Error caught in ArchiveIndexDB.vb, CopyDefaultTables Method: " & ControlChars.NewLine & ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Uses the Access IN clause to read from the archive index file; the destination table
    ''' must already exist with the same columns. Errors are logged and not rethrown.
    ''' </summary>
    Public Sub CopyTable(ByVal DestDBNameAndPath As String, ByVal tableName As String)
        'Insert from the archive index, all the data in this table 
        'into the table that contains the same column definitions


        Dim cmdCopyTable As OdbcCommand
        Dim cn1 As OdbcConnection
        Dim sb As New StringBuilder()
        Dim srcDBNameAndPath As String

        cn1 = New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & DestDBNameAndPath)
        ' Mid is 1-based, so this starts right after "DBQ=", e.g. "Driver={Microsoft Access
        ' Driver (*.mdb)};DBQ=C:\idx.mdb" gives "C:\idx.mdb". This only works when
        ' ConnectionString starts with exactly that prefix.
        srcDBNameAndPath = Mid(ConnectionString, (Len("Driver={Microsoft Access Driver (*.mdb)};DBQ=") + 1))
        sb = New StringBuilder()

        With sb
            .Append("INSERT INTO ")
            .Append(tableName)
            .Append(" SELECT ")
            .Append(tableName)
            .Append(".* FROM ")
            .Append(tableName)
            .Append(" IN '")
            ' Quotes in the path are doubled so the path stays inside the quoted literal.
            .Append(Replace(srcDBNameAndPath, "'", "''"))
            .Append("' 'access'")
            .Append(";")
        End With

        cmdCopyTable = New OdbcCommand(sb.ToString(), cn1)

        Try
            'implies that this is a new archive
            cn1.Open()
            cmdCopyTable.ExecuteNonQuery()
        Catch ex As Exception
            If cn1.State <> ConnectionState.Closed Then
                cn1.Close()
            End If
            Console.WriteLine("Error caught in ArchiveIndexDB.vb, CopyTable Method: " & ControlChars.NewLine & ex.Message)
        Finally
            If cn1.State <> ConnectionState.Closed Then
                cn1.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same copy as above, but from the source database given by the caller.
    ''' </summary>
    Public Sub CopyTable(ByVal DestDBNameAndPath As String, ByVal sourceDBNamenPath As String, ByVal tableName As String)
        'This handles the copy of the table from the given source database
        'into the table that contains the same column definitions

        Dim cmdCopyTable As OdbcCommand
        Dim cn1 As OdbcConnection
        Dim sb As New StringBuilder()

        cn1 = New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & DestDBNameAndPath)
        sb = New StringBuilder()

        With sb
            .Append("INSERT INTO ")
            .Append(tableName)
            .Append(" SELECT ")
            .Append(tableName)
            .Append(".* FROM ")
            .Append(tableName)
            .Append(" IN '")
            .Append(Replace(sourceDBNamenPath, "'", "''"))
            .Append("' 'access'")
            .Append(";")
        End With

        cmdCopyTable = New OdbcCommand(sb.ToString(), cn1)

        Try
            'implies that this is a new archive
            cn1.Open()
            cmdCopyTable.ExecuteNonQuery()
        Catch ex As Exception
            If cn1.State <> ConnectionState.Closed Then
                cn1.Close()
            End If
            Console.WriteLine("Error caught in ArchiveIndexDB.vb, CopyTable Method: " & ControlChars.NewLine & ex.Message)
        Finally
            If cn1.State <> ConnectionState.Closed Then
                cn1.Close()
            End If
        End Try

    End Sub

#End Region

#End Region
End Class
