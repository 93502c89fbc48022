Imports System.Data.Odbc
Imports ResultsLoader.reflection


''' <summary>
''' A destination database is a template database that will ultimately contain the simulation result data 
''' from simulation(s). The database will be loaded with the simulation data from the input 
''' database(s) that are located in the properties window for results loader, and in the corresponding
''' AIDB, if any (the AIDB files are homonymous to the input db and are generated automatically in some 
''' cases).
''' 
''' This class stores information on the template database that exists in a given state of results loading. 
''' A class is populated with the schema for all the data tables in the template db. These tables are 
''' empty at load time and they dont contain any records. This class is used to store the info for what 
''' kind of data is in each table that we collect upon loading records from the input DB and the AIDB.
''' </summary>
''' <remarks></remarks>
Partial Public Class DestDB : Inherits DBBase

    Private _tableNames As ArrayList
    Private _schemaForAllTablesInPostDB As DataSet = New DataSet
    Private _classifierSetID As Integer = 0
    Private _disposed As Boolean = False

    Public Sub New(ByVal strConn As String)
        MyBase.New(strConn)
    End Sub
    ' Deterministic finalizer
    Public Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If Not _disposed Then
                If disposing Then
                    _tableNames = Nothing
                End If

                ' Clean up unmanaged resources here.
            End If

            _disposed = True
        Finally
            ' MyBase.Dispose(disposing) takes care of the resources 
            ' (Connection object at the Data Access Layer) of 
            ' it's base class (DBBase)
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Public ReadOnly Property GetSchemaOfAllTablesInPostDBTemplate() As DataSet
        Get
            ' The schema is fetched on first access and cached. If the fetch yields no tables, it
            ' is tried again on the next access.
            If _schemaForAllTablesInPostDB.Tables.Count <= 0 Then
                Dim fetcher As New SchemaFetcher(Options.getInstance("", True).templateDBNameAndPath, DBConnector.DatabaseType.MSAccessDatabase)
                _schemaForAllTablesInPostDB = fetcher.GetSchemaForAllTablesInDB()
            End If
            Return _schemaForAllTablesInPostDB
        End Get
    End Property

    Public Function Tables(ByVal tableName As String) As DataTable
        ' An unknown name returns Nothing.
        Return ds.Tables(tableName)
    End Function

    Public Sub Remove(ByVal tableName As String)
        ds.Tables.Remove(tableName)
    End Sub

    Public Sub Remove(ByVal table As DataTable)
        ds.Tables.Remove(table)
    End Sub

    Public Function GetDestTable(ByVal tableName As String) As DestTable
        Dim dt As DataTable = ds.Tables(tableName)
        ' The DestTable wraps the same DataTable instance, so rows added through it land in ds. An
        ' unknown tableName gives a DestTable around Nothing.
        Return New DestTable(dt)
    End Function

    Public Function GetRepKeyValueHashtable(ByVal sql As String, ByVal numKeyFields As Integer) As Hashtable
        ' Exit Function in a Function returns Nothing. Callers must handle Nothing for a key count
        ' below one, for an empty result and for any error.
        If numKeyFields < 1 Then Exit Function

        Dim i As Integer
        Dim row As DataRow
        Dim recordIndex As Integer
        Dim adapter As OdbcDataAdapter
        Dim rows() As DataRow
        Dim dsResult As DataSet
        Dim dt As DataTable
        Dim repKeyValues As Hashtable
        Dim keyValues() As Integer
        Dim sortOrder As String
        Dim isNewKey As Boolean
        Dim iKey As Integer
        Dim jKey As Integer

        Try
            ConnectDB()
            adapter = New OdbcDataAdapter(New OdbcCommand(sql, cn))
            dsResult = New DataSet
            adapter.Fill(dsResult)
            dt = dsResult.Tables(0)

            sortOrder = String.Empty
            i = 0
            ' The key fields must be the first numKeyFields columns of the query result. This
            ' builds e.g. "A ASC, B ASC, " and then cuts at the last comma, leaving "A ASC, B
            ' ASC".
            For i = 0 To numKeyFields - 1
                sortOrder = sortOrder & dt.Columns(i).ColumnName & " ASC, "
            Next
            If sortOrder.Length > 0 Then
                sortOrder = sortOrder.Substring(0, sortOrder.LastIndexOf(","c))
            End If

            ' Sorting puts equal key tuples next to each other, so comparing each row only with
            ' the previous key is enough to spot a new key.
            rows = dt.Select(String.Empty, sortOrder)
            If rows.Length < 1 Then Exit Function

            repKeyValues = New Hashtable(rows.Length)
            ReDim keyValues(numKeyFields - 1)
            recordIndex = 0
            ' Keeps the first row of each distinct key tuple and stores it under consecutive
            ' indices from 0. For example, with two key fields the rows (1,1),(1,1),(1,2),(2,1)
            ' give three entries, keyed 0, 1 and 2. Key values must convert with CInt; a DBNull
            ' fails the cast and the method returns Nothing.
            For Each row In rows
                isNewKey = False
                If recordIndex = 0 Then
                    For iKey = 0 To numKeyFields - 1
                        keyValues(iKey) = CInt(row(iKey))
                    Next
                    isNewKey = True
                Else
                    ' Every differing key column is copied, not just the first one found, so
                    ' keyValues always holds the full key of the last kept row.
                    For jKey = 0 To numKeyFields - 1
                        If CInt(row(jKey)) <> keyValues(jKey) Then
                            isNewKey = True
                            keyValues(jKey) = CInt(row(jKey))
                        End If
                    Next
                End If
                If isNewKey Then
                    repKeyValues.Add(recordIndex, New DataRecord(row))
                    recordIndex += 1
                End If
            Next
            Return repKeyValues
        Catch ex As Exception
            Console.WriteLine("Error caught in DestDB.vb, GetRepKeyValueHashtable Method: " & vbNewLine & ex.Message)
        Finally
            ' Runs on every exit, including the early Exit Function and the Return.
            DisConnectDB()
        End Try
    End Function

    Public Function TablesToGetFromInputDB(ByVal runID As Long) As Hashtable
        Dim tableList As Hashtable
        Dim i As Integer
        Dim reader As OdbcDataReader
        Dim sql As String
        Dim versionID As Integer = 4

        ' Rows come in LoadingStage order and get Hashtable keys 0, 1, 2 in that order. Hashtable
        ' enumeration does not keep this order, so read entries by key from 0 to Count - 1.
        sql = "SELECT tblTableIndex.BaseTableName from tblTableIndex WHERE tblTableIndex.IsFromInputDB AND tblTableIndex.versionID = " & versionID & " ORDER BY tblTableIndex.LoadingStage ASC;"
        tableList = New Hashtable
        Try
            ConnectDB()
            Dim cmd As New OdbcCommand(sql, cn)
            reader = cmd.ExecuteReader()
            i = 0
            While reader.Read()
                ' Names ending in "Default" are left to TablesToGetFromAIDB, which runs the same
                ' query with the opposite test, so the two lists never share a name. EndsWith here
                ' is case-sensitive.
                If Not CStr(reader(0)).EndsWith("Default") Then
                    tableList.Add(i, CStr(reader(0)))
                    i += 1
                End If
            End While
        Catch ex As Exception
            DisConnectDB()
            ' On an error, the table returned holds only the names read before the failure.
            Console.WriteLine("Error caught in DestDB.vb, TablesToGetFromInputDB Method: " & vbNewLine & ex.Message)
        Finally
            DisConnectDB()
        End Try
        Return tableList
    End Function

    Public Function TablesToGetFromAIDB(ByVal runID As Long) As Hashtable
        Dim tableList As Hashtable
        Dim i As Integer
        Dim reader As OdbcDataReader
        Dim sql As String
        Dim versionID As Integer = 4

        sql = "SELECT tblTableIndex.BaseTableName from tblTableIndex WHERE tblTableIndex.IsFromInputDB AND tblTableIndex.versionID = " & versionID & " ORDER BY tblTableIndex.LoadingStage ASC;"
        tableList = New Hashtable
        Try
            ConnectDB()
            Dim cmd As New OdbcCommand(sql, cn)
            reader = cmd.ExecuteReader()
            i = 0
            While reader.Read()
                ' Keeps exactly the names that TablesToGetFromInputDB drops.
                If CStr(reader(0)).EndsWith("Default") Then
                    tableList.Add(i, CStr(reader(0)))
                    i += 1
                End If
            End While
        Catch ex As Exception
            DisConnectDB()
            Console.WriteLine("Error caught in DestDB.vb, TablesToGetFromAIDB Method: " & vbNewLine & ex.Message)
        Finally
            DisConnectDB()
        End Try
        Return tableList
    End Function

    Public Function GetListOfTablesEffectedByClassifierSetID() As ArrayList
        Dim i As Integer
        Dim rows() As DataRow
        Dim tableList As New ArrayList
        Dim dt As New DataTable

        dt = GetTable("tblTableIndex")
        ' BaseTableName values are added as stored, typed Object.
        rows = dt.Select("TablesEffectedByClassSetID = true")
        For i = 0 To rows.Length - 1
            tableList.Add(CType(rows.GetValue(i), DataRow).Item("BaseTableName"))
        Next
        Return tableList
    End Function

    Public Function GetColNames(ByVal table As DataTable, ByVal colIndices As ArrayList) As ArrayList
        Dim colIndex As Integer
        Dim colNames As New ArrayList

        ' Each item of colIndices must convert to Integer and be a valid column index, or Columns
        ' throws.
        For Each colIndex In colIndices
            ' Adds the DataColumn objects themselves, not their name strings.
            colNames.Add(table.Columns(colIndex))
        Next
        Return colNames
    End Function

    ''' <summary>
    ''' Create an empty DataSet for all DB tables. There are two steps
    ''' to this process. 1) Create the empty tables. In this step,
    ''' we only set the columns (fields) for each data table; no 
    ''' records are populated. The process of setting the columns for 
    ''' each table is automated. 2) Set the Primary Key for each table 
    ''' that we create.
    ''' 
    ''' The first time we load output results into the DBs, all the dbs 
    ''' are empty. Therefore, we can start by extracting schema info
    ''' (no records, just the schema) from the template DB and by 
    ''' inserting this info into an empty result db. When we load 
    ''' more results, to the same output DBs, the DB will already 
    ''' contain some data and therefore we can copy the schema for all
    ''' tables from the already loaded output DB (and not from the 
    ''' template db).
    ''' 
    ''' This class stores information about the schema for all tables 
    ''' in a DataSet object (ds), this acts as a 
    ''' router... At different stages of the input process this class 
    ''' will hold different info. For the purpose of commenting this 
    ''' function, the table structure we talk about is that just created
    ''' from the Template DB. This table only has an empty structure 
    ''' (schema) storing the columns for each table (no records). The 
    ''' empty schema is what pushes information (through our building 
    ''' recordsets and bulk loading them into the final db) into the 
    ''' SPU results dbs).
    ''' 
    ''' The routine programmatically reads the column names of each 
    ''' table from the template db by querying 
    ''' For example: Select * from Table1; By using a data adapter we 
    ''' pull out the records from the access db. Even though no records
    ''' will be pulled out, the dataset object associated with the data
    ''' adapter will hold info about the column structure for each table. 
    ''' Below we create a new table for each table selected from the
    ''' Template database... the table returned by the data adapter is
    ''' also given to the new table. Once we Identify the schema for each
    ''' table and the column names in the data adapter, that information
    ''' is also given to the new table which is added to the dataset. 
    ''' We keep record of the database tables by adding a hashtable object
    ''' which stores the data adapter for each table (adapterTable).
    ''' 
    ''' The primary Key comes from the Template DB which contains a
    ''' table (tblTableIndex) containing the primary key (PK) of each 
    ''' data table in the template db.  
    ''' The template DB needs be loaded with the PKs of each table.
    ''' </summary>
    ''' <param name="tableNames">An arraylist containing all the table names
    ''' stored in the template db</param>
    ''' <remarks></remarks>
    Public Sub CreateEmptyDataSet(ByRef tableNames As ArrayList)
        Dim command As String
        Dim adapter As OdbcDataAdapter
        Dim i_ThisRow As Integer
        Dim cmd As OdbcCommand
        Dim fldIndexArray(4) As DataColumn
        Dim resultRows() As DataRow
        Dim thisRow As DataRow
        Dim tblName As String

        ' Nothing or an empty list leaves ds untouched and does not connect.
        If tableNames Is Nothing Then Exit Sub
        If tableNames.Count = 0 Then Exit Sub
        ' The list is held by reference, so later changes the caller makes to it are seen here.
        _tableNames = tableNames
        Try
            ConnectDB()

            ' Here comes the part in which we create all the 
            ' post database tables. What happens in this step 
            ' is that we create a new table and set the 
            ' DataTypes and TableNames for each field.

            For Each tblName In _tableNames
                ' The template db contains the table tblTableIndex,
                ' which has a list of all tables and links to primary
                ' key tables. This table is loaded separately below.
                If tblName <> "tblTableIndex" Then
                    ' SELECT * with FillSchema reads only column definitions and key information;
                    ' no rows are brought in.
                    command = "SELECT * FROM " & tblName

                    adapter = New OdbcDataAdapter(command, cn)

                    ' The mapping keeps the DataSet table name equal to the source table name, so
                    ' ds.Tables(tblName) finds it.
                    adapter.TableMappings.Add(tblName, tblName)

                    adapter.FillSchema(ds, Data.SchemaType.Source, tblName)

                    ' One adapter is kept per table name, built for the same SELECT *.
                    adapterTable.Add(tblName, adapter)
                Else
                    ' Do nothing with this table
                End If
            Next

            ' The following step sets the Primary Key for each
            ' data table in the template database.
            command = "SELECT * FROM tblTableIndex"

            adapter = New OdbcDataAdapter(command, cn)
            ' tblTableIndex is filled with rows, not just schema, because its rows hold the key
            ' settings read below. This is also why the first loop skips it.
            adapter.Fill(ds, "tblTableIndex")

            Dim dt As DataTable
            ' Go through all the tables in the dataset
            ' set the primary keys.
            For Each dt In ds.Tables
                If dt.TableName <> "tblTableIndex" Then

                    'The tblTableIndex has information about how many fields are used 
                    ' as 'primary key' fields for each table. The query below
                    ' selects records in this table. The single filter condition
                    ' is the name of the table (in the example below Table1):
                    ' Select * FROM tblTableIndex where BaseTableName = Table1
                    resultRows = ds.Tables("tblTableIndex").Select("BaseTableName = '" & dt.TableName & "'")
                    ' A table with no tblTableIndex row is skipped and gets no key; the
                    ' remaining tables are still processed. Only the
                    ' first matching row is used.
                    If resultRows.Length < 1 Then Continue For

                    ' Based on the primary key info in tblTableindex, this if
                    ' condition will set the PK of each table to the number of 
                    ' fields indicated by NumPrimKeyFields.
                    thisRow = resultRows(0)

                    ' The AI is used/needed for getting the max value of the ID
                    ' within a given table at the time a function is processed.

                    If CBool(thisRow.Item("IsPrimKeyAutoIncrement")) Then
                        ' tblTableIndex Notes: The Proper tblTableIndex has two columns with 
                        ' primary key info: "IsPrimKeyAutoIncrement" & "NumPrimKeyFields".  


                        'We use the primary key field in the target table
                        ' The key field must be an integer and its value will be set by the database system. 
                        dt.PrimaryKey = New DataColumn() {dt.Columns(0)}

                        ' Set our ID to Autoincrement = True.
                        dt.Columns(0).AutoIncrement = True

                        ' We need to get the next value of this key to be entered
                        ' in this key field.
                        command = "SELECT max(" & dt.TableName & "." & dt.Columns(0).ColumnName & ") AS " & _
                            "nextAutoIncrementNumber FROM " & dt.TableName & ";"
                        cmd = New Odbc.OdbcCommand(command, cn)
                        Try
                            ' The auto-increment key is always column 0, seeded at the current
                            ' maximum plus one, so a largest key of 41 makes new rows start at 42.
                            ' On an empty table ExecuteScalar returns DBNull, CInt throws
                            ' InvalidCastException, and the seed falls back to 1.
                            dt.Columns(0).AutoIncrementSeed = CInt(cmd.ExecuteScalar) + 1
                        Catch e As InvalidCastException
                            ' If we get here the table was empty and the ExecuteScalar call returned DBNull
                            dt.Columns(0).AutoIncrementSeed = 1
                        End Try

                    Else

                        ' Loop and get the name of each column in reference tables.
                        ' Use a reference table to get the name of the fields
                        ' in each data table. Each table has a number of fields 
                        ' that are part of the primary key and that can be 
                        ' used to uniquely identify a record in a table. 
                        ReDim fldIndexArray(CInt(thisRow.Item("NumPrimKeyFields")) - 1)

                        ' The key is the first NumPrimKeyFields columns in column order, so key
                        ' fields must lead the table. A NumPrimKeyFields of 0 gives an empty
                        ' array, which leaves the table with no primary key.
                        For i_ThisRow = 0 To CInt(thisRow.Item("NumPrimKeyFields")) - 1
                            fldIndexArray(i_ThisRow) = dt.Columns(i_ThisRow)
                        Next

                        dt.PrimaryKey = fldIndexArray
                    End If
                End If
            Next
        Catch ex As Exception
            ' An error stops key setting partway; ds keeps whatever tables and keys were set
            ' before it.
            Console.WriteLine("Error caught in DestDB.vb, CreateEmptyDataSet Method: " & vbNewLine & ex.Message)
            Throw
        Finally
            ' Disconnect from the DB.
            DisConnectDB()
        End Try

    End Sub

    ''' <summary>
    ''' Empties a table in the cache based on the contents contained
    ''' in a data set.
    ''' </summary>
    ''' <param name="tableName">The table name to be emptied.</param>
    ''' <remarks>The database schema remains the same. The records in the table
    ''' are deleted. The method performs garbage collection to free resources.</remarks>
    Public Sub EmptyTable(ByVal tableName As String)
        ' Clear removes rows only; columns, keys and auto-increment settings stay. An unknown name
        ' makes Item return Nothing, and Clear then throws.
        ds.Tables.Item(tableName).Clear()
        GC.Collect()
    End Sub

    Public Sub SetRunID(ByVal runID As Integer)
        Dim cmd As OdbcCommand
        ' runID is an Integer, so formatting it into the SQL needs no quoting. The INSERT has no
        ' column list, so tblRunID must accept one value in column order.
        Dim sql As String = String.Format("INSERT INTO tblRunID VALUES({0})", runID)
        ' The command is bound to cn before ConnectDB runs, which relies on cn being the same
        ' object ConnectDB opens.
        cmd = New OdbcCommand(sql, cn)
        Try
            ConnectDB()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            DisConnectDB()
            ' Errors are written to the console and not rethrown, so callers cannot tell whether
            ' the row was inserted.
            Console.WriteLine("Error caught in DestDB.vb, SetRunID Method: " & vbNewLine & ex.Message)
        Finally
            DisConnectDB()
        End Try
    End Sub

    Public Sub SetYearsInTimeStep(ByVal years As Integer)
        Dim cmd As OdbcCommand
        Dim sql As String = String.Format("INSERT INTO tblTimeStep VALUES({0})", years)
        cmd = New OdbcCommand(sql, cn)
        Try
            MyBase.ConnectDB()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MyBase.DisConnectDB()
            Console.WriteLine("Error caught in DestDB.vb, SetYearsInTimeStep Method: " & vbNewLine & ex.Message)
        Finally
            ' This runs even if the INSERT failed. It copies each row in tblTimeStep whose value
            ' is not yet in tblNumOfYearsInTimeStep.
            UpdateReferentialIntegrityForTimeStepTables()
            MyBase.DisConnectDB()
        End Try
    End Sub

    Private Sub UpdateReferentialIntegrityForTimeStepTables()
        Try
            Dim cmd As OdbcCommand
            Dim sql As String = "INSERT INTO tblNumOfYearsInTimeStep (NumOfYearsInTimeStep) SELECT tblTimeStep.YearsInTimeStep FROM tblTimeStep WHERE tblTimeStep.YearsInTimeStep NOT IN (SELECT NumOfYearsInTimeStep FROM tblNumOfYearsInTimeStep)"
            cmd = New OdbcCommand(sql, cn)
            ' Opens cn itself when needed, so this also works after the caller's connection was
            ' closed by an error.
            If cn.State <> ConnectionState.Open Then
                cn.Open()
            End If
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
            Console.WriteLine(ex.StackTrace & vbNewLine & vbNewLine & ex.Message)
        End Try
        ' cn is left closed after both success and failure.
        If cn.State <> ConnectionState.Closed Then
            cn.Close()
        End If
    End Sub

    Public Sub SetSPUsProcessedThisTime(ByRef spuArrayList As ArrayList, ByVal switchOn As Boolean)
        Dim builder As OdbcCommandBuilder
        Dim adapter As OdbcDataAdapter
        Dim row As DataRow
        Dim dsSPU As DataSet
        Dim spu As Object
        Dim rows As DataRowCollection
        Dim sql As String = "SELECT * FROM tblSPU"

        adapter = New OdbcDataAdapter(sql, cn)
        dsSPU = New DataSet
        Try
            ConnectDB()
            adapter.Fill(dsSPU, "tblSPU")
            ' Rows.Find needs a primary key, so column 0 of tblSPU is made the key after Fill. The
            ' values in spuArrayList are matched against that column.
            dsSPU.Tables("tblSPU").PrimaryKey = New DataColumn() {dsSPU.Tables("tblSPU").Columns(0)}
            rows = dsSPU.Tables("tblSPU").Rows
            For Each spu In spuArrayList
                ' Each item must convert with CInt. IDs with no matching row are skipped silently.
                row = rows.Find(CInt(spu))
                If row IsNot Nothing Then
                    row("SPUOnOffSwitch") = switchOn
                End If
            Next
            ' The builder generates the UPDATE from the SELECT and must exist before Update is
            ' called. Only rows whose switch value changed are written back.
            builder = New OdbcCommandBuilder(adapter)
            adapter.Update(dsSPU, "tblSPU")
        Catch ex As Exception
            Console.WriteLine("Error caught in DestDB.vb, SetSPUsProcessedThisTime Method: " & vbNewLine & ex.Message)
            Throw
        Finally
            DisConnectDB()
            dsSPU = Nothing
        End Try
    End Sub

End Class
