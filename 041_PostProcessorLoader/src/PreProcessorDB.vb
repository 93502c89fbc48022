Imports System.Text
Imports System.Data.OleDb
Imports Exceptions

''' <summary>
''' Encapsulates the physical Pre Processor Database.
''' </summary>
Public Class PreProcessorDB
    Inherits DBBase

    ''' <param name="strConn">the connection string</param>
    ''' <summary>Connect to the physical Pre Processor Database</summary>
    Public Sub New(ByVal strConn As String)
        MyBase.New(strConn)
    End Sub

    ''' <param name="tableName">Name of the table to be returned from input DB; This will be used in From clause of SQL: Select * From tableName</param>
    ''' <summary>Returns an SQL string for querying an entire table</summary>
    Private Function createReturnTableCommand(ByVal tableName As String) As String
        Return "Select * From " & tableName
    End Function

    ''' <param name="tableName">Name of the table to be returned from input DB</param>
    ''' <summary>Returns the requested table along with the data stored in it</summary>
    Public Function GetSpecifiedTable(ByVal tableName As String) As DataTable
        ' On failure the error is shown in a message box and the empty or partly filled table
        ' is returned; no exception reaches the caller.
        Dim dtRows As New DataTable
        Dim cmd1 As OleDbCommand
        Dim adp As OleDbDataAdapter
        Try
            cmd1 = New OleDbCommand(createReturnTableCommand(tableName), cn)
            ' The connection is closed afterwards even when it was already open on entry.
            If cn.State <> ConnectionState.Open Then
                cn.Open()
            End If
            adp = New OleDbDataAdapter(cmd1)
            adp.Fill(dtRows)
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
            MsgBox(ex.StackTrace & vbNewLine & vbNewLine & ex.Message)
        End Try
        Return dtRows
    End Function

    ''' <param name="tableNames">List of tables to be returned... the list should contain string values and name of tables should exist in list of PreDB tablenames</param>
    ''' <summary>Returns the requested table along with the data stored in it</summary>
    Public Function GetSpecifiedTables(ByVal tableNames As ArrayList) As DataSet
        ' All tables are read over one open connection. As in GetSpecifiedTable, errors go to
        ' a message box and the tables filled before the failure are returned.
        Dim ds As New DataSet
        Dim cmd1 As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim dtRows As DataTable
        Try
            If cn.State <> ConnectionState.Open Then
                cn.Open()
            End If
            dtRows = New DataTable
            For i As Integer = 0 To tableNames.Count - 1
                cmd1 = New OleDbCommand(createReturnTableCommand(tableNames(i).ToString), cn)
                adp = New OleDbDataAdapter(cmd1)
                adp.Fill(dtRows)
                ' Each DataTable is named after its source table, so a name listed twice makes
                ' Tables.Add throw and ends the loop there.
                dtRows.TableName = tableNames(i).ToString
                ds.Tables.Add(dtRows)
                ' A fresh DataTable is needed on each pass because a table already added to
                ' the DataSet cannot be added again.
                dtRows = New DataTable
            Next
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
        Catch ex As Exception
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
            MsgBox(ex.StackTrace & vbNewLine & vbNewLine & ex.Message)
        End Try
        Return ds
    End Function

    ''' <param name="dtRules">A datatable with a field containing the name of the tables to be returned</param>
    ''' <param name="colIndexContainingTableNames">The index of the col in Param1 that contains the name of the tables to be returned</param>
    ''' <summary>Returns the requested table along with the data stored in it</summary>
    Public Function GetSpecifiedTables(ByVal dtRules As DataTable, ByVal colIndexContainingTableNames As Integer) As DataSet
        Dim idxTableG20 As Integer
        Dim tableNames As New ArrayList

        'read table names
        For idxTableG20 = 0 To dtRules.Rows.Count - 1 'read wanted rules one by one
            ' Names are taken in row order and duplicates are kept.
            tableNames.Add(dtRules.Rows(idxTableG20)(colIndexContainingTableNames).ToString) 'add the name of tables to be returned to tableNames
        Next
        'get requested table plus data
        Return GetSpecifiedTables(tableNames)
    End Function

    ''' <param name="colNameContainingTableNames">The name of the col in Param1 that contains the name of the tables to be returned</param>
    ''' <param name="dtRules">A datatable with a field containing the name of the tables to be returned</param>
    ''' <summary>Returns the requested table along with the data stored in it</summary>
    Public Function GetSpecifiedTables(ByVal dtRules As DataTable, ByVal colNameContainingTableNames As String) As DataSet
        Dim idxTableG20 As Integer
        Dim tableNames As New ArrayList

        'read table names
        For idxTableG20 = 0 To dtRules.Rows.Count - 1 'read wanted rules one by one
            tableNames.Add(dtRules.Rows(idxTableG20)(colNameContainingTableNames).ToString) 'add the name of tables to be returned to tableNames
        Next

        'get requested table plus data
        Return GetSpecifiedTables(tableNames)
    End Function

    ''' <param name="tableNames">A hashtable containing the names of tables to copy from the input database to the destination database.  This method expects the keys in this hashtable to be integers, and for the tablenames to be ordered such that tables higher in the parent-child relationship pedigrees go before lower ones.  This order is indicated by the LoadingStage field in the tblTableIndex table.</param>
    ''' <param name="DestDBNameAndPath">the destination database OleDB connection string</param>
    ''' <summary>Copy the specified tables from the Pre-Processor database to a different database</summary>
    ''' <remarks>Destination table structures must already exist!</remarks>
    Public Sub CopyTables(ByVal DestDBNameAndPath As String, ByRef tableNames As Hashtable)
        Dim i As Integer = 0

        ' Each table is copied on its own connection with no shared transaction, so on failure
        ' the tables copied earlier stay in the destination.
        Try
            ' Keys must run 0, 1, 2 and on without gaps: a missing key reads as Nothing and
            ' ends the loop, so tables after a gap are never copied and a missing key 0 copies
            ' nothing. Key order is load order, so parent tables need lower keys than their
            ' children.
            Do While Not tableNames(i) Is Nothing
                CopyTable(DestDBNameAndPath, CStr(tableNames(i)))
                ' After tblDisturbanceType is copied (name matched trimmed and
                ' case-insensitively), a row with DistTypeID 0 is added. If the destination
                ' rejects that row, the whole call throws.
                If (tableNames(i).ToString.Trim.ToUpper = "TBLDISTURBANCETYPE") Then
                    'There is probably a system-maker/deletion process for this.  
                    'For now, I'll insert individually the record required by the Post Processor.

                    Dim strInsertDisturbanceType As String = "INSERT INTO tblDisturbanceType (DistTypeID, DistTypeName, DefaultDistTypeID) Values(0, 'Annual Processes', 0)"
                    Dim destCon As New OleDb.OleDbConnection(PostOptions.ConnectionStringWithoutPath & DestDBNameAndPath) 'connect to destDB
                    Dim dcmd As New OleDb.OleDbCommand(strInsertDisturbanceType, destCon) 'create command to be used in destDB
                    Try 'insert row into disturbanceType table
                        destCon.Open() 'open connection to destDB
                        dcmd.ExecuteNonQuery() 'inserts row
                    Catch ex As Exception
                        If destCon.State <> ConnectionState.Closed Then
                            destCon.Close()
                        End If
                        ExceptionState.State = ExceptionState.ExceptionStateValues.Reset
                        Throw New PreProcessorDBException(ex.Message, ex)
                    Finally
                        If destCon.State <> ConnectionState.Closed Then
                            destCon.Close()
                        End If
                    End Try
                End If
                i += 1
            Loop
        Catch pe As PostProcessorException
            Throw New PreProcessorDBException(pe.Message, pe.GetBaseException)
        Catch ex As Exception
            ExceptionState.State = ExceptionState.ExceptionStateValues.Reset
            Throw New PreProcessorDBException(ex.Message, ex)
        End Try
    End Sub

    ''' <param name="DestDBNameAndPath">the destination database connection string</param>
    ''' <param name="tableName">the table you'll like to transfer</param>
    ''' <summary>Copy the specified table from the Pre-Processor database to a different database</summary>
    ''' <remarks>Destination table structure must already exist!</remarks>
    Public Sub CopyTable(ByVal DestDBNameAndPath As String, ByVal tableName As String)

        Dim DACmd As OleDbCommand
        Dim destCon As OleDb.OleDbConnection
        Dim src As String

        Dim strInsertTable As New System.Text.StringBuilder

        ' DestDBNameAndPath is a file path, not a connection string; the Jet prefix is
        ' prepended here.
        destCon = New OleDb.OleDbConnection(PostOptions.ConnectionStringWithoutPath & DestDBNameAndPath) 'connect to destDB
        ' Recovers the source file path by dropping the Jet prefix:
        ' "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=C:\in.mdb" yields "C:\in.mdb". This
        ' connection string must start with exactly that prefix and hold nothing after the
        ' path, or the extra text becomes part of the IN path.
        src = Mid(ConnectionString, Len(PostOptions.ConnectionStringWithoutPath) + 1)
        strInsertTable = New System.Text.StringBuilder
        With strInsertTable
            ' Builds Jet SQL "INSERT INTO t SELECT t.* FROM t IN 'C:\in.mdb' 'access';", where
            ' the IN clause reads t from the external file through the destination connection.
            ' The destination table must already exist with columns that accept every source
            ' column.
            .Append("INSERT INTO ")
            .Append(tableName)
            .Append(" SELECT ")
            .Append(tableName)
            .Append(".* FROM ")
            .Append(tableName)
            .Append(" IN '")
            .Append(src)
            .Append("' 'access'")
            .Append(";")
        End With
        DACmd = New OleDbCommand(strInsertTable.ToString, destCon) 'create command to be used in destDB
        Try 'insert rows into destination table
            destCon.Open() 'open connection to destDB
            DACmd.ExecuteNonQuery() 'inserts rows
        Catch ex As Exception
            If destCon.State <> ConnectionState.Closed Then
                destCon.Close()
            End If
            ExceptionState.State = ExceptionState.ExceptionStateValues.Reset
            Throw New PreProcessorDBException(ex.Message, ex)
        Finally
            If destCon.State <> ConnectionState.Closed Then
                destCon.Close()
            End If
        End Try
    End Sub

    ''' <summary>Copy the specified table from the Pre-Processor database to a different database</summary>
    ''' <param name="tableName">the table you'll like to transfer</param>
    ''' <param name="DestDBNameAndPath">the destination database connection string</param>
    ''' <remarks>Destination table structure must already exist!</remarks>
    Public Sub CopyTable(ByVal DestDBNameAndPath As String, ByVal sourceDBNamenPath As String, ByVal tableName As String)
        Dim DACmd As OleDbCommand
        Dim destCon As OleDb.OleDbConnection
        Dim strInsertTable As New System.Text.StringBuilder

        ' Same statement as the two-argument overload, but the source file path is passed in
        ' instead of taken from this object's connection string.
        destCon = New OleDb.OleDbConnection(PostOptions.ConnectionStringWithoutPath & DestDBNameAndPath) 'connect to destDB
        strInsertTable = New System.Text.StringBuilder
        With strInsertTable
            .Append("INSERT INTO ")
            .Append(tableName)
            .Append(" SELECT ")
            .Append(tableName)
            .Append(".* FROM ")
            .Append(tableName)
            .Append(" IN '")
            .Append(sourceDBNamenPath)
            .Append("' 'access'")
            .Append(";")
        End With
        DACmd = New OleDbCommand(strInsertTable.ToString, destCon) 'create command to be used in destDB
        Try 'insert rows into destination table
            destCon.Open() 'open connection to destDB
            DACmd.ExecuteNonQuery() 'inserts rows
        Catch ex As Exception
            If destCon.State <> ConnectionState.Closed Then
                destCon.Close()
            End If
            ExceptionState.State = ExceptionState.ExceptionStateValues.Reset
            Throw New PreProcessorDBException(ex.Message, ex)
        Finally
            If destCon.State <> ConnectionState.Closed Then
                destCon.Close()
            End If
        End Try
    End Sub

    ''' <param name="DestDBNameAndPath">the path to destination database </param>
    ''' <param name="tblColMappingRules">A datatable containing all names of the Source and destination table as well as the rules by which the columns of the source table should be copied to the columns of the destination DB</param>
    ''' <summary>Copy the specified table from the Pre-Processor database to a different database</summary>
    ''' <remarks>Destination table structure must already exist!</remarks>
    Public Sub CopyTable(ByVal connectionStringToRRDB As String, ByVal dvColMappingRules As DataView)
        'Note the following: we go through a 'mapping' table to determine which columns
        'need to go from A to B.  This mapping table is composed of multiple rows.  Each
        'set of rows that have the same 'mappingRulesID' is a set of 'rules' that specify
        'the from/to column mappings between the input and the output tables. 

        Dim dbDestination As New OleDb.OleDbConnection(connectionStringToRRDB)
        Dim destTableColNames As New ArrayList
        Dim sTableNameInDestDB As String
        Dim alSourceColNames As ArrayList
        Dim irulesID As Integer
        Dim alTemp As New ArrayList
        Dim alDestCol As New ArrayList
        Dim dest_Command As OleDb.OleDbCommand
        Dim sTableNameInSourceDB As String

        ' One destination connection stays open for every generated INSERT, with no
        ' transaction, so a failing rule leaves the inserts of earlier rules in place.
        Try
            'open connection to DestDB
            If dbDestination.State <> ConnectionState.Open Then
                dbDestination.Open()
            End If
            'create the insert clause for each tableCopyRuleID
            Dim idxLaRuleG20 As Integer = 0
            ' Rows sharing the ID in column 0 must be contiguous in the view, since each run
            ' of equal IDs becomes one INSERT; a group split by sorting turns into separate
            ' INSERTs. The loop ends once the next index passes the last row of the view.
            Do While idxLaRuleG20 < dvColMappingRules.Count
                ' Column 0 holds the mapping ID and must convert with CInt.
                irulesID = CInt(dvColMappingRules(idxLaRuleG20)(0)) 'the value of PrimaryKeyCol
                alSourceColNames = GetSrcColsToBeCopied(irulesID, dvColMappingRules, idxLaRuleG20)
                destTableColNames = GetDestColsToWriteTo(irulesID, dvColMappingRules, idxLaRuleG20)

                ' Table names come from the first row of each group; the other rows of the
                ' group only contribute column names.
                sTableNameInSourceDB = dvColMappingRules(idxLaRuleG20)("TableNameInPreDB").ToString
                'need the name of the table in source and destDB
                sTableNameInDestDB = dvColMappingRules(idxLaRuleG20)("TableNameInPostDB").ToString

                dest_Command = New OleDb.OleDbCommand(createInsertClause(sTableNameInSourceDB, sTableNameInDestDB, alSourceColNames, destTableColNames), dbDestination)
                dest_Command.ExecuteNonQuery()

                idxLaRuleG20 = GetNextMappingID(idxLaRuleG20, dvColMappingRules)
            Loop

            If dbDestination.State <> ConnectionState.Closed Then
                dbDestination.Close()
            End If
        Catch ex As Exception
            If dbDestination.State <> ConnectionState.Closed Then
                dbDestination.Close()
            End If
            ExceptionState.State = ExceptionState.ExceptionStateValues.Reset
            Throw New PreProcessorDBException(ex.Message, ex)
        Finally 'For Now Do Nothing
        End Try
    End Sub

    ''' <summary>Determine the columns in DestTable that should be populated w/ data</summary>
    ''' <remarks>The Col part of the insert clause is created; (INSERT INTO tablename (COLCLAUSE))</remarks>
    ''' <param name="mappingID">Identifies the set of rules that map the cols of source Table to destTable</param>
    ''' <param name="dtRules">A datatable containing the rules for mapping parts of a table in one database to another; The columns of this rule Datatable is expected to have the following columns: mappingID, sourceColName, DestinationColName, mappingID2, RulesVersionID, TableNameInPreDB, TableNameInPostDB</param>
    ''' <param name="firstIndexOfCurrentMappingID">The first row in dtRules that corresponds to mappingID</param>
    Private Function GetDestColsToWriteTo(ByVal mappingID As Integer, ByVal dvRules As DataView, ByVal firstIndexOfCurrentMappingID As Integer) As ArrayList
        Dim idxLa As Integer
        Dim alTemp As New ArrayList

        idxLa = firstIndexOfCurrentMappingID 'initialize value
        ' Must walk exactly the rows GetSrcColsToBeCopied walks, or the column pairing shifts.
        Do While idxLa <= dvRules.Count - 1 AndAlso mappingID = CInt(dvRules(idxLa)(0))
            alTemp.Add(dvRules(idxLa)("DestinationColName"))
            idxLa += 1
        Loop
        Return alTemp
    End Function

    ''' <summary>Get the values from source Table</summary>
    ''' <remarks>the value clause of the Insert clause is created: INSERT INTO tblname(col1, ....) VALUES(VALUES FROM SOURCE TABLE)</remarks>
    ''' <param name="mappingID">Identifies the set of rules that map the cols of source Table to destTable</param>
    ''' <param name="firstIndexOfCurrentMappingID">The first row in dtRules that corresponds to mappingID</param>    
    ''' <param name="dtRules">A datatable containing the rules for mapping parts of a table in one database to another; The columns of this rule Datatable is expected to have the following columns: mappingID, sourceColName, DestinationColName, mappingID2, RulesVersionID, TableNameInPreDB, TableNameInPostDB</param>
    Private Function GetSrcColsToBeCopied(ByVal mappingID As Integer, ByVal dvRules As DataView, ByVal firstIndexOfCurrentMappingID As Integer) As ArrayList
        Dim idxLa As Integer
        Dim alTemp As New ArrayList

        idxLa = firstIndexOfCurrentMappingID 'initialize value
        ' Source and destination lists are read from the same rows in the same order, so
        ' columns pair up by position. The scan stops at the first row with another ID or at
        ' the end of the view.
        Do While idxLa <= dvRules.Count - 1 AndAlso mappingID = CInt(dvRules(idxLa)(0))
            alTemp.Add(dvRules(idxLa)("SourceColName"))
            idxLa += 1
        Loop
        Return alTemp
    End Function

    ''' <summary>Return the index of next mappingID in dtRules</summary>
    ''' <param name="currentIndex">Index of next mappingID will be returned in relation to the index of current mappingID</param>
    ''' <param name="dtRules">A datatable containing the rules for mapping parts of a table in one database to another; The columns of this rule Datatable is expected to have the following columns: mappingID, sourceColName, DestinationColName, mappingID2, RulesVersionID, TableNameInPreDB, TableNameInPostDB</param>
    Private Function GetNextMappingID(ByVal currentIndex As Integer, ByVal dvRules As DataView) As Integer
        ' Returns the first index whose ID differs from the row at currentIndex, or Count
        ' once the scan passes the last row. With IDs 5,5,7,7,7, starting at 0 gives 2 and
        ' starting at 2 gives 5. currentIndex must be below Count, because the compare
        ' reads the row at currentIndex.
        Dim idx As Integer
        idx = currentIndex
        Do
            idx += 1
        Loop While idx < dvRules.Count AndAlso (CInt(dvRules(idx)(0)) = CInt(dvRules(currentIndex)(0))) 'keep incrementing idx until you find a mappingID that's different from the id of current mappingID, OR idx has reached the total number of rows in dtRules Datatable

        Return idx
    End Function

    Private Function createInsertClause(ByVal srcTblName As String, ByVal destTblName As String, ByVal srcColNames As ArrayList, ByVal destColNames As ArrayList) As String
        Dim insertclause As String
        Dim i As Integer
        ' For destination tblB with P, Q and source tblA with X, Y this builds "INSERT INTO
        ' tblB( P, Q ) SELECT tblA.X, tblA.Y FROM tblA IN 'C:\in.mdb' 'access';". An empty
        ' column list leaves no comma to find, so Remove throws.
        insertclause = "INSERT INTO " & destTblName & "( "

        For i = 0 To destColNames.Count - 1
            insertclause &= destColNames(i).ToString & ", "
        Next
        insertclause = insertclause.Remove(insertclause.LastIndexOf(","), 2) & " ) SELECT " 'remove the last ", "

        For i = 0 To srcColNames.Count - 1
            insertclause &= srcTblName & "." & srcColNames(i).ToString & ", "
        Next
        insertclause = insertclause.Remove(insertclause.LastIndexOf(","), 2) & " FROM " 'remove the last ", "

        'this db is to be attached in the From clause of SQL Qry
        Dim srcDB As String = IO.Path.Combine(Options.getInstance("", True).InputDbPath, Options.getInstance("", True).InputDbFileName)
        ' The source file comes from the Options input database settings, not from this
        ' object's connection string, so it can differ from the file the other CopyTable
        ' overloads read.
        insertclause &= srcTblName & " IN '" & srcDB & "' 'access';"
        Return insertclause
    End Function

    ''' <summary>Get the number of number of years in a TimeStep using the supplied run number.</summary>
    ''' <param name="runID">the run number</param>
    ''' <returns>number of years in one time step</returns>
    ''' <remarks>Connects and disconnects to database automatically.</remarks>
    Public Function GetYearsInTimeStep(ByVal runID As Integer) As Integer

    End Function

    ''' <summary>Gets number of SPUs contained in this run, regardless of whether they are being processed this time.</summary>
    ''' <returns>all the SPUs ok?</returns>
    ''' <remarks>Shared method; connects and disconnects to database automatically.</remarks>
    Public Function GetAllSPUsForThisRun() As ArrayList
        Dim sql As String = "SELECT * FROM tblSPU;"
        Dim cmd As New OleDbCommand(sql, cn)
        Dim results As OleDbDataReader
        Dim tempAL As New ArrayList

        Try
            ConnectDB()
            results = cmd.ExecuteReader
            While (results.Read)
                ' Reads column 0 of every tblSPU row with GetInt32, which does no conversion,
                ' so that column must be a 32-bit integer without nulls. No run filter or
                ' ORDER BY is applied: the list holds every SPU in the database this object
                ' points at, in the order Jet returns them.
                tempAL.Add(results.GetInt32(0))
            End While
        Catch ex As Exception
            DisConnectDB()
            ExceptionState.State = ExceptionState.ExceptionStateValues.Reset
            Throw New PreProcessorDBException(ex.Message, ex)
        Finally
            DisConnectDB()
        End Try
        Return tempAL
    End Function
End Class
