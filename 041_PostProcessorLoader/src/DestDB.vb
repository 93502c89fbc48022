Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports PostProcessorVisualization

''' <summary>Encapsulates any physical destination database for the Translator class.</summary>
Partial Public Class DestDB

    Inherits DBBase


#Region "GetSetMethods"
    '$I Part of DestDb Class
    '$N GetSetMethods
#End Region
#Region "Methods"
    '$I Part of DestDb Class
    '$N Methods

    Private _tableNames As ArrayList

    ''' <summary>
    ''' Filled on first use only; see GetSchemaOfAllTablesInPostDBTemplate.
    ''' </summary>
    Private _schemaForAllTablesInPostDB As New DataSet

    Private _classifierSetID As Integer = 0

    ''' <summary>Only constructor.</summary>
    ''' <param name="strConn">The connection string.</param>
    ''' <remarks>Set up the connection to the destination database.</remarks>
    Public Sub New(ByVal strConn As String)

        MyBase.New(strConn)
    End Sub

    Private _disposed As Boolean = False

    '$M public Dispose
    ''' <summary>
    ''' The optional Dispose method for cleaning up resources.  Be sure to call <c>MyBase.Dispose(disposing)</c> in <b>every method that overrides it.</b>
    ''' </summary>
    ''' <param name="disposing">True if you are closing the object properly.</param>
    ''' <remarks>Only override Dispose if you need to destroy objects you created.  If you must 
    ''' override it, override Dispose(ByVal disposing As Boolean) to deal with the disposing parameter.
    ''' It should be MyBase.Dispose(disposing), then, inside an If disposing Then block, destroy your objects.
    ''' When finished, include Finalize() method with only one statement:  Dispose(False).
    ''' </remarks>
    Public Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If Not Me._disposed Then

                If disposing Then
                    _tableNames = Nothing
                End If
                'clean up all your own resources here.
                'Call your base classes Dispose method here.

            End If
            ' Set on every call, so the own-resource cleanup above runs at most once.
            Me._disposed = True
        Finally
            ' The base Dispose runs on every call, including repeated ones and calls made
            ' after a failure above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Public ReadOnly Property GetSchemaOfAllTablesInPostDBTemplate() As System.Data.DataSet
        Get
            ' Lazy load: a template that yields zero tables is fetched again on every read.
            If _schemaForAllTablesInPostDB.Tables.Count <= 0 Then
                ' Reads the schema from the template database at
                ' PostOptions.TemplateDBNameAndPath, not from the connected destination.
                Dim sf As New GrandpaTester.SchemaFetcher(PostOptions.TemplateDBNameAndPath, GrandpaTester.DBConnector.DatabaseType.Jet)
                _schemaForAllTablesInPostDB = sf.GetSchemaForAllTablesInDB
            End If

            Return _schemaForAllTablesInPostDB
        End Get
    End Property

    Public Function Tables(ByVal tableName As String) As DataTable
        ' Reads from the member DataSet; a name that is not present returns Nothing.
        Return ds.Tables(tableName)
    End Function

    Public Sub Remove(ByVal tableName As String)

        ' DataTableCollection.Remove by name throws ArgumentException when no table has that
        ' name.
        ds.Tables.Remove(tableName)

    End Sub

    Public Sub Remove(ByVal table As DataTable)

        ds.Tables.Remove(table)

    End Sub

    ''' <summary>Get a DestTable object for the given tableName.</summary>
    ''' <param name="tableName">Name of the DataTable, which, for simplicity,
    ''' should be the same name as the table in the destination database.</param>
    ''' <remarks>A DestTable object is a wrapper for a DataTable in the destination 
    ''' database.  The DestTable is empty to start.</remarks>
    ''' <returns>The requested DestTable.</returns>
    Public Function GetDestTable(ByVal tableName As String) As DestTable
        ' A missing table name gives a DestTable around Nothing, so NewRecord on it fails.
        Return New DestTable(ds.Tables(tableName))
    End Function

    ''' <summary>Get a sorted list of DataRecords containing the key fields of each repeating group of fields.</summary>
    ''' <param name="numKeyFields">Positive integer indicating *how many* fields distinguish each repeat of 
    ''' fields (currently, this number is always 1.  The key fields must be positioned 
    ''' before other fields in the SQL string (if any), and must contain Integer data 
    ''' (Int32 or smaller).</param>
    ''' <param name="sql">An SQL string that returns a complete set of rows, each 
    ''' row containing the value(s) of the 'key' field(s) for one repeat of repeated 
    ''' fields; complete, in this context, means there is at least one row for each 
    ''' repeat.  The key field (or fields) must be the first (if not only) 
    ''' field(s) in the SELECT statement.  The SQL string need not return 
    ''' 'unique' rows, but this function will operate faster if it does.</param>
    ''' <remarks>Called from the Translator object.</remarks>
    ''' <returns>Hashtable of DataRecords containing the key fields of each 
    ''' repeating group of fields.  The key of this Hashtable is a number 
    ''' indicating the order the DataRows will be processed in by the 
    ''' Translator--in other words, the order in which these values will appear 
    ''' in any given row of a text file or other datasource that has repeating 
    ''' fields in a single row.</returns>
    Public Function GetRepKeyValueHashtable(ByVal sql As String, ByVal numKeyFields As Integer) As System.Collections.Hashtable
        ' At least one key field is needed, because the loops below index columns 0 to
        ' numKeyFields - 1.
        If numKeyFields < 1 Then
            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Fatal
            Throw New DestDBException([Global].StringUtilities.GetStringResource("PostLoaderError19"))
        End If
        Try
            ConnectDB()

            'This command returns a complete set of 
            'DataRecords containing values of the 'key' field(s).
            'This dataset is 'filled' when the combination of one or more of the 
            'rows' values change in 'distinct'-triggering fields.The first row of
            'every repeat (or at least one row for each repeat) must be returned 
            'by the recordsource when called with sql (unless it returns no rows,
            'which would happen if all the repeated data were set to 'not present', 
            'e.g. all planting years -1).All values in rows after the 'first' are not
            'currently checked for unless they are the same as in the row before it,
            'in which case they are ignored.(e.g.  if four rows occured for year 1980
            ' in the repeated data, four rows would be returned in the dataset, in
            'no particular order, as there is currently no 2nd key to 'order' by.
            'In one of the repeated data fields(the only 'distinct'-triggering field),
            'the value '1980' would appear four times.Any other fields chosen by the
            'algorithm for return by this command would have to be the same(excepting
            'null values in the last rows) for all four rows for this command to
            ' work 100 % correctly.
            ' Due to frequent null values in the last repeat, only those fields that are not
            ' expected to be null need to be 'compared' to differentiate between data for
            ' repeats of actual data, and repeats of no data.
            ' While numKeyFields can be any number less than the number of fields TotalCountOfFields is 1, as
            ' higher numbers are not really supported in the code and for the amount of additional work
            ' would deliver very little benefit, as current nested repeated groups are processed differently.

            'get the DataRecords containing the key fields of each repeating 'group' of fields
            'get an ordered dataset from the sql statement provided
            Dim cmd As New OleDbCommand(sql, cn)
            Dim da As New OleDbDataAdapter(cmd)

            ' This local DataSet hides the member ds, so the query rows never enter the
            ' destination DataSet.
            Dim ds As New DataSet
            da.Fill(ds)
            ' Only the first result set is used; the key fields must be its leading columns.
            Dim sqlDt As DataTable = ds.Tables(0)

            'Count
            Dim fldNum As Integer = 0
            'create my real ability to sort later, when I figure it out.
            Dim sortFields As String = String.Empty
            ' Example: with key columns A and B this builds "A ASC, B ASC, ", and the trim
            ' below leaves "A ASC, B ASC".
            For fldNum = 0 To numKeyFields - 1
                sortFields += sqlDt.Columns(fldNum).ColumnName & " ASC, "
            Next
            ' Always true here, since numKeyFields is at least 1.
            If sortFields.Length > 0 Then
                sortFields = sortFields.Substring(0, sortFields.LastIndexOf(","c))
            End If

            ' create a datarow array by selecting the datarows of the orignal datatable
            'using the sort critera as the value for the sort parameter 
            'This even works on multiple sort fields separated by commas (assuming this is true
            'worth the price of admission,  it's certainly the right answer here
            Dim selectStr As String = String.Empty
            ' An empty filter selects every row; the sort makes equal keys adjacent, which the
            ' duplicate check below depends on.
            Dim theDr() As DataRow = sqlDt.Select(selectStr, sortFields)

            ' No rows at all is fatal; this exception is caught below and wrapped again with
            ' the same message.
            If theDr.Length < 1 Then
                Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Fatal
                Throw New DestDBException([Global].StringUtilities.GetStringResource("PostLoaderError20"))
            End If

            'declare variables
            Dim retH As New Hashtable(theDr.Length) 'to return at end of sub
            Dim arrayPos As Integer = 0 'to set Key for each datarecord (0-based)
            Dim theDataRow As DataRow
            Dim compValue As Integer
            ' Holds the previous row's key values so that only adjacent duplicates need
            ' comparing.
            Dim lastValues(numKeyFields - 1) As Integer
            Dim isDifferent As Boolean
            Dim colNum, keyFieldNum As Integer   'allows processing of ordered dataset 

            'array will be in order, and have data! The order is replicated, for the record.

            'process values in theDr() datatable
            For Each theDataRow In theDr
                isDifferent = False
                If arrayPos = 0 Then
                    'Using the current record, set up lastValues
                    'TotalCountOfFields of 1 means there is one key field per record
                    For keyFieldNum = 0 To numKeyFields - 1
                        ' CInt fails on DBNull or on a value outside Int32, and that failure
                        ' becomes a DestDBException below.
                        lastValues(keyFieldNum) = CInt(theDataRow.Item(keyFieldNum))
                    Next
                    isDifferent = True
                Else
                    'Need to see if this time is different
                    'Currently only works for one keyEntity, but can theoretically handle more.
                    For keyFieldNum = 0 To numKeyFields - 1
                        ' A row counts as new when any key field differs from the previous
                        ' row, and that field's stored value is then updated.
                        compValue = CInt(theDataRow(keyFieldNum))
                        If compValue <> lastValues(keyFieldNum) Then
                            isDifferent = True
                            lastValues(keyFieldNum) = compValue
                        End If
                    Next
                End If
                If isDifferent Then  'then the datarecord was different from last one
                    ' Keys run 0, 1, 2 with no gaps. Example: sorted keys 1980, 1980, 1981
                    ' give {0: first 1980 row, 1: 1981 row}.
                    retH.Add(arrayPos, New DataRecord(theDataRow))
                    'set the key to 0 for the first rec, 1 for second, etc.
                    'The columns can be accessed by name if we need to later.
                    arrayPos += 1
                End If
            Next

            'return ordered(assuming the code I based it on works) hashtable
            Return retH
        Catch ex As Exception
            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Fatal
            ' Every failure, including the guards above, leaves the state Fatal and comes out
            ' as a DestDBException.
            Throw New DestDBException(ex.Message, ex)
        Finally
            ' The connection is closed on success and on failure alike.
            DisconnectDB()
        End Try

    End Function

    ''' <summary>Get a Hashtable containing names of all tables needed by the destination
    ''' database from the input database.</summary>
    ''' <remarks>This method specifically solves a problem for the PostProcessor Loader,
    ''' as
    ''' a run results database needs several lookup tables from the corresponding Input database
    ''' before it can load data.  Loader needs to get this information from
    ''' the DestDB object as this information is not available in the Rules object.<br /><br />
    ''' The key, in this hashtable, is a number representing the order in which these tables
    ''' need to be loaded into the destination database in order for referential
    ''' integrity not to be violated.</remarks>
    ''' <returns>The Hashtable of table names, 'ordered' by the 
    ''' integer key.</returns>
    Public Function TablesToGetFromInputDB(ByVal runID As Long) As Hashtable
        ' The table list depends on the version of this run, not on the run itself.
        Dim versionID As Integer = VersionManager.getVersionID(runID)

        ' LoadingStage ordering is what makes the integer keys a load order that respects
        ' referential integrity.
        Dim sql As String = "SELECT tblTableIndex.BaseTableName from tblTableIndex WHERE tblTableIndex.IsFromInputDB AND tblTableIndex.versionID = " & versionID & " ORDER BY tblTableIndex.LoadingStage ASC;"

        Dim reader As OleDbDataReader 'stores all values to be returned from the database.
        Dim baseTblName As String  'to store the BaseTableName returned from the reader 
        Dim i As Integer 'for use as a hashkey in the return Hashtable (indicates an 'order' for referential integrity)
        Dim tblNames As New Hashtable  'to return at end of sub
        Try
            ConnectDB()
            Dim cmd As New OleDbCommand(sql, cn)
            reader = cmd.ExecuteReader
            i = 0
            While reader.Read

                baseTblName = CStr(reader.Item(0))
                ' Names ending in "Default" are left out here; TablesToGetFromAIDB returns
                ' exactly those names from the same query.
                If Not baseTblName.EndsWith("Default") Then 'check for "Default" values in 0th index
                    tblNames.Add(i, baseTblName)
                    ' i counts only added names, so keys stay 0 to n-1 with no gaps.
                    i += 1 'increment here prevents failure on 'cancel'
                End If 'allows 'Defaults' tables to be retrieved just before indicator fields are 'added' to the table
            End While

            ' Returning inside Try still runs Finally, so the connection closes before the
            ' caller gets the table.
            Return tblNames
        Catch ex As Exception
            ' DisconnectDB runs here and again in Finally, so it is called twice on failure.
            DisconnectDB()
            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Fatal
            Throw New DestDBException(ex.Message, ex)
        Finally
            DisconnectDB()
        End Try
    End Function

    ''' <summary>
    ''' Same query as TablesToGetFromInputDB with the opposite filter; the two results together
    ''' cover every name the query returns.
    ''' </summary>
    Public Function TablesToGetFromAIDB(ByVal runID As Long) As Hashtable
        Dim versionID As Integer = VersionManager.getVersionID(runID)

        Dim sql As String = "SELECT tblTableIndex.BaseTableName from tblTableIndex WHERE tblTableIndex.IsFromInputDB AND tblTableIndex.versionID = " & versionID & " ORDER BY tblTableIndex.LoadingStage ASC;"

        Dim reader As OleDbDataReader 'stores all values to be returned from the database.
        Dim baseTblName As String  'to store the BaseTableName returned from the reader 
        Dim i As Integer 'for use as a hashkey in the return Hashtable (indicates an 'order' for referential integrity)
        Dim tblNames As New Hashtable  'to return at end of sub
        Try
            ConnectDB()
            Dim cmd As New OleDbCommand(sql, cn)
            reader = cmd.ExecuteReader
            i = 0
            While reader.Read

                baseTblName = CStr(reader.Item(0))
                ' Keys are consecutive from 0 in LoadingStage order among the names that end
                ' in "Default".
                If baseTblName.EndsWith("Default") Then 'check for "Default" values in 0th index
                    tblNames.Add(i, baseTblName)
                    i += 1 'increment here prevents failure on 'cancel'
                End If
            End While

            Return tblNames
        Catch ex As Exception
            DisconnectDB()
            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Fatal
            Throw New DestDBException(ex.Message, ex)
        Finally
            DisconnectDB()
        End Try
    End Function
    '5/12/09
    Public Function GetListOfTablesEffectedByClassifierSetID() As ArrayList
        Dim myArrayList As New ArrayList
        Dim i As Integer
        Dim dt As New DataTable

        ' Replaces the DataTable created above; the index table comes from GetTable.
        dt = GetTable("tblTableIndex")

        ' Selects index rows whose TablesEffectedByClassSetID flag is true.
        Dim drarray() As DataRow = dt.Select("TablesEffectedByClassSetID = true")


        For i = 0 To drarray.Length - 1
            ' Entries are the BaseTableName values as objects, in the table's row order.
            myArrayList.Add(CType(drarray.GetValue(i), DataRow).Item("BaseTableName"))
        Next

        Return myArrayList
    End Function

    ''' <summary>Returns the name of the requested columns; Requested columns are the indices 
    ''' (param2)</summary>
    ''' <param name="table">The table whose column names are in question</param>
    ''' <param name="colIndices">The indices of the columns whose names are in question</param>
    ''' <returns>Name of the columns pointed by colIndices are returned as an 
    ''' arraylist</returns>
    Public Function GetColNames(ByVal table As DataTable, ByVal colIndices As ArrayList) As ArrayList
        Dim colIndex As Integer
        Dim colNames As New ArrayList
        Dim ix
        For Each ix In colIndices
            ' Each index must convert to Integer and lie within the table's column range, or
            ' an exception is thrown.
            colIndex = CInt(ix)
            ' Each entry added is the DataColumn at that index.
            colNames.Add(table.Columns(colIndex))
        Next

        Return colNames
    End Function

    ''' <summary>Create an empty dataset from the existing dataset in the database.</summary>
    ''' <param name="tableNames">an ArrayList of names for the tables 
    ''' you want to create in the DataSet</param>
    ''' <remarks>Creates a DataSet containing empty DataTables for all tables named in 
    ''' the tableNames ArrayList.  This ArrayList can be obtained from the RulesProvider's
    ''' GetDestTableList method.  You need not include 'tblTableIndex' in the ArrayList.</remarks>
    Public Sub CreateEmptyDataSet(ByRef tableNames As ArrayList)


        Dim sql As String
        Dim da As OleDbDataAdapter
        Dim cmd As OleDbCommand
        Dim drs() As DataRow
        ' Resized with ReDim below before use, so the initial size of five does not limit the
        ' key count.
        Dim primKeys(4) As DataColumn 'init for max number of expected primary keys for any table(except tblRUN which should have one primary key
        Dim dr As DataRow
        Dim i As Integer
        Dim t As String
        Dim dt As DataTable

        ' A null list and an empty list are both fatal, and neither replaces the stored list.
        If tableNames Is Nothing Then
            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Fatal
            Throw New DestDBException([Global].StringUtilities.GetStringResource("PostLoaderError21"))
        ElseIf tableNames.Count = 0 Then
            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Fatal
            Throw New DestDBException([Global].StringUtilities.GetStringResource("PostLoaderError22"))
        Else
            _tableNames = tableNames 'store the tableNames ArrayList in member 
        End If

        Try
            ConnectDB()
            For Each t In _tableNames 'for each table's name 
                ' tblTableIndex is skipped here because it is filled with its rows further
                ' down, not only its schema.
                If t <> "tblTableIndex" Then

                    'Create two dataadapters for each table: one for the tblTableIndex, and one for all other tables.
                    'Fill the tblTableIndex dataadapter, and use the default columns for other tables to build the (empty) table.
                    'According to the info in the row in the tblTableIndex, create an appropriate primary key for each new datatable and
                    'in the case of tblRUN, make it an identity field if currently needed for convenience.
                    'The tblTableIndex dataadapter will then be used as the master DataAdapter for updating these tables

                    'Create empty dataset for all tables except tblTableIndex, which is a special case.
                    sql = "SELECT * FROM " & t
                    da = New OleDbDataAdapter(sql, cn) 'create the structure for this particular table
                    da.TableMappings.Add(t, t)
                    ' FillSchema with SchemaType.Source creates the table with its columns and
                    ' no rows.
                    da.FillSchema(ds, SchemaType.Source, t)

                    'store the datadapter for reference later in a collection
                    adapterTable.Add(t, da)
                End If
            Next

            sql = "SELECT * FROM tblTableIndex"
            da = New OleDbDataAdapter(sql, cn)
            ' The index rows must be loaded before the loop below, which reads key settings
            ' from them.
            da.Fill(ds, "tblTableIndex")

            ' This covers every table in the DataSet, including tables added by earlier calls.
            For Each dt In ds.Tables

                If dt.TableName <> "tblTableIndex" Then


                    'Identify and set the primary keys of ds.  Make tblRUN an identity column, too.

                    'Get the current row in tblTableIndex.
                    drs = ds.Tables("tblTableIndex").Select("BaseTableName = '" & dt.TableName & "'")
                    ' Every table except tblTableIndex needs a row in the index; only the
                    ' first matching row is used.
                    If drs.Length < 1 Then
                        Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Fatal
                        Throw New DestDBException(String.Format([Global].StringUtilities.GetStringResource("PostLoaderError23"), dt.TableName))
                    Else
                        dr = drs(0)
                    End If

                    'Set the primary keys
                    If CBool(dr.Item("IsPrimKeyAutoIncrement")) Then

                        'create a primary key from col[0]
                        dt.PrimaryKey = New DataColumn() {dt.Columns(0)}

                        'Set the AutoIncrement column.
                        With dt.Columns(0) 'column for each dt is just the 1st column
                            ' The key must be column 0, which becomes the auto-increment
                            ' column.
                            .AutoIncrement = True

                            'Set the AutoincrementSeed; this is unecessary for a datatable which will have data added to it, but
                            'not for an empty datatable which is going to be the destination table with data added from another
                            'datatable, because it provides autoincrement numbers for added rows if it knows the highest number
                            'that exists in the destination table already.



                            sql = "SELECT max(" & dt.TableName & "." & dt.Columns(0).ColumnName & ") AS nextAutoIncrementNumber FROM " & dt.TableName & ";"

                            ' The table name and column name are joined straight into the SQL
                            ' text.
                            cmd = New OleDbCommand(sql, cn)

                            'Try straight casting to Int32--this should work unless table was empty
                            'Failure may result in an InvalidCastException, which causes setting .AutoIncrementSeed = 1
                            Try
                                ' Example: an existing maximum of 57 gives a seed of 58. On an
                                ' empty table MAX returns DBNull, CInt throws
                                ' InvalidCastException, and the seed becomes 1.
                                .AutoIncrementSeed = CInt(cmd.ExecuteScalar) + 1
                            Catch iCe As InvalidCastException
                                'Set AutoIncrementSeed if nothing found  
                                .AutoIncrementSeed = 1
                            End Try

                        End With

                    Else

                        'Create a set of primary keys
                        ReDim primKeys(CInt(dr.Item("NumPrimKeyFields")) - 1)
                        ' The key is the first NumPrimKeyFields columns, in column order; for
                        ' example, 2 uses columns 0 and 1.
                        For i = 0 To CInt(dr.Item("NumPrimKeyFields")) - 1
                            primKeys(i) = dt.Columns(i)
                        Next
                        ' A NumPrimKeyFields of 0 gives an empty array, so the table gets no
                        ' primary key.
                        dt.PrimaryKey = primKeys 'only keeps array elements to number of keys in new table

                    End If 'close determine identity or k

                End If 'close if dt is tblRUN or...

            Next 'get next datatable

        Catch ex As PostProcessorException
            ' Errors already raised as PostProcessorException keep the state they set and are
            ' not marked Fatal again.
            Throw New DestDBException(ex.Message, ex)
        Catch ex As Exception
            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Fatal
            Throw New DestDBException(ex.Message, ex)
        Finally
            ' Runs after either catch, so the connection closes even when an error is
            ' rethrown.
            DisconnectDB()
        End Try
    End Sub

    ''' <summary>Clears the DataTable with the given name in the DataSet encapsulated 
    ''' in DestDB.</summary>
    ''' <remarks>Use this method after updating DataSet changes to the destination 
    ''' database (using SaveDataSet), to keep lots of RAM available.</remarks>
    ''' <param name="tableName">Name of the DataTable, which, for simplicity, 
    ''' should be the same name as the table in the destination database.</param>
    Public Sub EmptyTable(ByVal tableName As String)
        ' Clear removes the rows but keeps the columns and primary key, so the table can be
        ' filled again.
        ds.Tables(tableName).Clear()
        ' Forces a full garbage collection after each clear, which costs time on every call.
        GC.Collect()
    End Sub
    '$M public Sub SetRunID ()
    '$D Write the run number to the current record.
    ''' <summary>Writes the supplied run number to tblRunID in the new run results database.</summary>
    ''' <param name="runID">The run number for this run.</param>
    Public Sub SetRunID(ByVal runID As Integer)
        ' A VALUES list with no column names requires tblRunID to have exactly one column.
        Dim sql = String.Format("INSERT INTO tblRunID VALUES({0})", runID)
        Dim cmd As New OleDbCommand(sql, cn)

        Try
            ConnectDB()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' DisconnectDB runs here and again in Finally, so it is called twice on failure.
            DisconnectDB()
            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Fatal
            Throw New DestDBException(ex.Message, ex)
        Finally
            DisconnectDB()
        End Try

    End Sub

    Public Sub SetYearsInTimeStep(ByVal years As Integer)
        ' As with tblRunID, tblTimeStep must have exactly one column for this insert.
        Dim sql = String.Format("INSERT INTO tblTimeStep VALUES({0})", years)
        Dim cmd As New OleDbCommand(sql, cn)

        Try
            MyBase.ConnectDB()
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MyBase.DisconnectDB()
            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Fatal
            Throw New DestDBException(ex.Message, ex)
        Finally
            ' Runs even after a failed insert, and before the disconnect below.
            UpdateReferentialIntegrityForTimeStepTables()
            MyBase.DisconnectDB()
        End Try
    End Sub

    '5/6/09
    ''' <summary> There are 2 tables in RRDB that are exactly the same with different names: tblTimeStep and tblNumOfYearsInTimeStep
    ''' TimeStep is always updated by the loader; however the other table should also be updated as BVE queries make a use of this table (long story)...
    ''' The following function will therefor make sure that the other table is also updated (obviously, if we were dealing with trigger-capable db-systems
    ''' this wouldn't have been a problem... but for now, this function can be thought of as a trigger
    ''' 
    ''' THIS FUNCTION SHOULD ONLY BE CALLED FROM SetYearsInTimeStep(years as integer)... why? read above notes...
    ''' 
    ''' </summary>
    ''' <param name="runID">The run number for this run.</param>      
    ''' <remarks></remarks>
    Private Sub UpdateReferentialIntegrityForTimeStepTables()
        Try
            ' This copies every row of tblTimeStep, not only the newly inserted one.
            Dim sql = "INSERT INTO tblNumOfYearsInTimeStep (NumOfYearsInTimeStep) SELECT tblTimeStep.YearsInTimeStep FROM tblTimeStep"
            Dim cmd As New OleDbCommand(sql, cn)

            ' Opens the connection directly rather than through ConnectDB, so it also works
            ' after a failure has closed it.
            If cn.State <> ConnectionState.Open Then cn.Open()
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            If cn.State <> ConnectionState.Closed Then cn.Close()
            ' Errors are shown in a message box and then rethrown, so SetYearsInTimeStep
            ' fails too.
            MsgBox(ex.StackTrace & vbCrLf & vbCrLf & ex.Message)
            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Fatal
            Throw New DestDBException(ex.Message, ex)
        End Try
        ' Closes the connection after success (the catch closes it on failure), so the
        ' disconnect that follows in SetYearsInTimeStep finds it closed.
        If cn.State <> ConnectionState.Closed Then cn.Close()


    End Sub
    '9/30/10
    ''' <summary>Turns the SPUs passed in spuArrayList on or off in the destination data source, setting the SPUOnOffSwitch field in tblSPU to the value passed in switchOn.</summary>
    ''' <param name="switchOn">The boolean value to set the SPUOnOffSwitch to for each SPU in the ArrayList.</param>
    ''' <param name="spuArrayList">ArrayList of SPU numbers (integers) whose switch is to be turned on or off.</param>
    ''' <remarks>This method is typically used to turn the SPUs currently
    ''' being processed on (or off if called from Rollback) in the run results database, 
    ''' but can be used for any other purpose.</remarks>
    Public Sub SetSPUsProcessedThisTime(ByRef spuArrayList As ArrayList, ByVal switchOn As Boolean)
        ' Loads the whole of tblSPU, then writes back only the changed rows.
        Dim sql = "SELECT * FROM tblSPU"
        Dim da As New OleDbDataAdapter(sql, cn)
        Dim ds As New DataSet
        Dim dr As DataRow
        Dim rows As DataRowCollection
        Dim o 'object for use with spuArrayList As I don't know what it is...?
        Try
            ConnectDB()
            da.Fill(ds, "tblSPU")
            ' Find needs a primary key; column 0 holds the SPU number.
            ds.Tables("tblSPU").PrimaryKey = New DataColumn() {ds.Tables("tblSPU").Columns(0)}
            rows = ds.Tables("tblSPU").Rows

            'Set the OnOffSwitch for those SPUs represented in the spuArrayList.
            For Each o In spuArrayList
                ' Each entry must convert to Integer. An SPU that is not in the table returns
                ' Nothing and is skipped without error.
                dr = rows.Find(CInt(o)) 'rows.Find always occurs
                If Not dr Is Nothing Then dr("SPUOnOffSwitch") = switchOn
            Next

            ' The builder provides the UPDATE command; without it, Update fails on modified
            ' rows.
            Dim cb As New OleDbCommandBuilder(da)
            da.Update(ds, "tblSPU")

        Catch ex As Exception
            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Fatal
            Throw New DestDBException(ex.Message, ex)
        Finally
            DisconnectDB()
            ' Only clears the local reference; the caller's list is not changed.
            ds = Nothing
        End Try

    End Sub

#End Region
#Region "Events"
    '$I Part of DestDb Class
    '$N Events
    '-- INSTRUCTIONS --
    'Put the Region/EndRegion items here for any events raised in this file.
    '-- HINT --
    'Add name of any associated Handles events to event definition
    'for easy maintenance.

#End Region


End Class
