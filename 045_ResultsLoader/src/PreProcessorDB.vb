' Reads whole tables from the preprocessor Access database through the inherited connection cn,
' and copies tables or mapped columns into other Access databases with INSERT ... SELECT ... IN
' 'path' 'access' statements. The read methods open cn when needed and close it before returning.
' The copy methods open their own connection to the destination file. The column-mapping CopyTable
' walks rule rows in groups by mapping ID, using GetSrcColsToBeCopied, GetDestColsToWriteTo and
' GetNextMappingID, then builds the SQL in createInsertClause. The database methods write errors
' to the console instead of rethrowing them, so callers can get partial or empty results.
Imports System
Imports System.Data.Odbc
Imports System.Text
Imports System.Data
Imports System.Collections


Public Class PreProcessorDB
    Inherits DBBase

    Public Sub New(ByVal strConn As String)
        MyBase.New(strConn)

    End Sub

    ''' <summary>
    ''' The table name is placed into the SQL unquoted, so a name that needs brackets must arrive
    ''' already bracketed.
    ''' </summary>
    Private Function createReturnTableCommand(ByVal tableName As String) As String
        Return "Select * From " & tableName
    End Function

    ''' <summary>
    ''' The result table is created before the try block, so a failed query returns an empty
    ''' DataTable and the error is only logged.
    ''' </summary>
    Public Function GetSpecifiedTable(ByVal tableName As String) As DataTable
        Dim result As DataTable = New DataTable
        Try
            Dim cmd As New OdbcCommand(createReturnTableCommand(tableName), cn)
            ' cn is opened only if it is not already open, but it is closed afterwards in both
            ' paths. A caller that had it open gets it back closed.
            If cn.State <> ConnectionState.Open Then
                cn.Open()
            End If

            Dim adapter As New OdbcDataAdapter(cmd)
            adapter.Fill(result)
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
        Catch e As Exception
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
            Console.WriteLine(e.StackTrace & vbCrLf & vbCrLf & e.Message)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Every name becomes its own DataTable in the returned set, named after the table. If a later
    ''' query fails, or a name repeats (Tables.Add rejects duplicate names), the catch returns the
    ''' tables added so far.
    ''' </summary>
    Public Function GetSpecifiedTables(ByVal tableNames As ArrayList) As DataSet
        Dim result As DataSet = New DataSet
        Try
            If cn.State <> ConnectionState.Open Then
                cn.Open()
            End If

            Dim simpleCommand As OdbcCommand
            Dim adapter As OdbcDataAdapter
            Dim tbl As DataTable = New DataTable
            For i As Integer = 0 To tableNames.Count - 1
                simpleCommand = New OdbcCommand(createReturnTableCommand(tableNames.Item(i).ToString), cn)
                adapter = New OdbcDataAdapter(simpleCommand)
                adapter.Fill(tbl)
                tbl.TableName = tableNames.Item(i).ToString
                result.Tables.Add(tbl)
                ' A fresh DataTable is needed on each pass because a DataTable can belong to only
                ' one DataSet.
                tbl = New DataTable
            Next
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
        Catch e As Exception
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
            Console.WriteLine(e.StackTrace & vbCrLf & vbCrLf & e.Message)
        End Try
        Return result
    End Function

    'Convience overload of function of same name above
    Public Function GetSpecifiedTables(ByVal dtRules As DataTable, ByVal colIndexContainingTableNames As Integer) As DataSet
        ' Collects that column from every rule row, in row order and with duplicates, so repeated
        ' table names reach the duplicate-name failure above.
        Dim tableNames As ArrayList = New ArrayList
        For i As Integer = 0 To dtRules.Rows.Count - 1
            tableNames.Add(dtRules.Rows(i)(colIndexContainingTableNames).ToString)
        Next
        Return Me.GetSpecifiedTables(tableNames)
    End Function

    'Convience overload of function of same name above
    Public Function GetSpecifiedTables(ByVal dtRules As DataTable, ByVal colNameContainingTableNames As String) As DataSet
        Dim tableNames As ArrayList = New ArrayList
        For i As Integer = 0 To dtRules.Rows.Count - 1
            tableNames.Add(dtRules.Rows(i)(colNameContainingTableNames).ToString)
        Next
        Return Me.GetSpecifiedTables(tableNames)
    End Function

    ''' <summary>
    ''' tableNames is read by integer keys 0, 1, 2, and so on. The loop stops at the first key that
    ''' is missing, so the keys must be contiguous from 0 and any entries after a gap are ignored.
    ''' </summary>
    Public Sub CopyTables(ByVal DestDBNameAndPath As String, ByRef tableNames As Hashtable)
        Dim i As Integer = 0
        Try
            Do While tableNames.Item(i) IsNot Nothing
                CopyTable(DestDBNameAndPath, CStr(tableNames.Item(i)))
                ' After tblDisturbanceType is copied, an extra row with DistTypeID 0 is inserted
                ' into the destination. If that insert fails, for example on a duplicate key, the
                ' error is logged and the loop goes on to the next table.
                If tableNames.Item(i).ToString.Trim.ToUpper = "TBLDISTURBANCETYPE" Then
                    Dim cmd As OdbcCommand
                    Dim conn As OdbcConnection
                    Dim strSQL As String = "INSERT INTO tblDisturbanceType (DistTypeID, DistTypeName, DefaultDistTypeID) Values(0, 'Annual Processes', 0)"
                    conn = New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & DestDBNameAndPath)
                    Console.WriteLine("INSERT Statements from Copy table: " & strSQL & vbCrLf)
                    cmd = New OdbcCommand(strSQL, conn)
                    Try
                        conn.Open()
                        cmd.ExecuteNonQuery()
                    Catch copyEx As Exception
                        If conn.State <> ConnectionState.Closed Then
                            conn.Close()
                        End If
                        Console.WriteLine("Error caught in PreProcessor.vb, CopyTable Method, Table Name: TBLDISTURBANCETYPE " & vbCrLf & copyEx.Message)
                    Finally
                        If conn.State <> ConnectionState.Closed Then
                            conn.Close()
                        End If
                    End Try
                End If
                i += 1
            Loop
        Catch ex As Exception
            Console.WriteLine("Error caught in PreProcessor.vb, CopyTables Method: hmmm" & vbCrLf & ex.Message)
        End Try
    End Sub

    Public Sub CopyTable(ByVal DestDBNameAndPath As String, ByVal tableName As String)
        Dim cmd As OdbcCommand
        Dim conn As OdbcConnection
        Dim sourceDBNameAndPath As String
        Dim sb As StringBuilder = New StringBuilder
        conn = New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & DestDBNameAndPath)
        ' The source path is found by cutting the Access driver prefix off this object's
        ' connection string. For "Driver={Microsoft Access Driver (*.mdb)};DBQ=x.mdb" this gives
        ' "x.mdb". The connection string must start with exactly that prefix and end with the
        ' path.
        sourceDBNameAndPath = Mid(ConnectionString, Len("Driver={Microsoft Access Driver (*.mdb)};DBQ=") + 1)
        sb = New StringBuilder
        With sb
            .Append("INSERT INTO ")
            .Append(tableName)
            .Append(" SELECT ")
            .Append(tableName)
            .Append(".* FROM ")
            .Append(tableName)
            .Append(" IN '")
            ' Single quotes in the path are doubled so that the path stays inside the quoted IN
            ' clause.
            .Append(Replace(sourceDBNameAndPath, "'", "''"))
            .Append("' 'access'")
            .Append(";")
        End With
        Console.WriteLine("INSERT Statements from Copy table: " & sb.ToString & vbCrLf)
        cmd = New OdbcCommand(sb.ToString, conn)
        Try
            conn.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            If conn.State <> ConnectionState.Closed Then
                conn.Close()
            End If
            Console.WriteLine("Error caught in PreProcessor.vb, CopyTable Method, Table Name: " & tableName & vbCrLf & ex.Message)
        Finally
            If conn.State <> ConnectionState.Closed Then
                conn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Works like the overload above, except that the source database path is passed in rather than
    ''' taken from this object's connection string.
    ''' </summary>
    Public Sub CopyTable(ByVal DestDBNameAndPath As String, ByVal sourceDBNamenPath As String, ByVal tableName As String)
        Dim cmd As OdbcCommand
        Dim conn As OdbcConnection
        Dim sb As StringBuilder = New StringBuilder
        conn = New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & DestDBNameAndPath)
        sb = New StringBuilder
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
        Console.WriteLine("INSERT Statements from Copy table: " & sb.ToString & vbCrLf)
        cmd = New OdbcCommand(sb.ToString, conn)
        Try
            conn.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            If conn.State <> ConnectionState.Closed Then
                conn.Close()
            End If
            Console.WriteLine("Error caught in PreProcessor.vb, CopyTable Method, Table Name: " & tableName & vbCrLf & ex.Message)
        Finally
            If conn.State <> ConnectionState.Closed Then
                conn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rows must be sorted so that rows sharing a mapping ID (column 0) sit next to each other.
    ''' Each group becomes one INSERT, and its table names come from the group's first row. For IDs
    ''' 5, 5, 7, rows 0 and 1 give one two-column insert, GetNextMappingID returns 2, row 2 gives a
    ''' second insert, and 3 equals Count, which ends the loop. The first failing insert stops every
    ''' later group.
    ''' </summary>
    Public Sub CopyTable(ByVal connectionStringToRRDB As String, ByVal dvColMappingRules As DataView)
        Dim destTableName As String
        Dim srcTableName As String
        Dim currIndex As Integer
        Dim cmd As OdbcCommand
        Dim conn As OdbcConnection = New OdbcConnection(connectionStringToRRDB)
        Dim destCols As ArrayList = New ArrayList
        Dim tempList As ArrayList
        Dim mappingID As Integer
        Dim srcCols As ArrayList = New ArrayList
        tempList = New ArrayList
        Try
            If conn.State <> ConnectionState.Open Then
                conn.Open()
            End If
            ' currIndex starts at the Integer default of 0.
            Do While currIndex < dvColMappingRules.Count
                mappingID = CInt(dvColMappingRules(currIndex)(0))
                srcCols = GetSrcColsToBeCopied(mappingID, dvColMappingRules, currIndex)
                destCols = GetDestColsToWriteTo(mappingID, dvColMappingRules, currIndex)
                srcTableName = dvColMappingRules(currIndex)("TableNameInPreDB").ToString
                destTableName = dvColMappingRules(currIndex)("TableNameInPostDB").ToString
                cmd = New OdbcCommand(createInsertClause(srcTableName, destTableName, srcCols, destCols), conn)
                cmd.ExecuteNonQuery()
                currIndex = GetNextMappingID(currIndex, dvColMappingRules)
            Loop
            If conn.State <> ConnectionState.Closed Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State <> ConnectionState.Closed Then
                conn.Close()
            End If
            Console.WriteLine("Error caught in PreProcessor.vb, CopyTable Method, Table Name: " & srcTableName & " " & destTableName & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Walks the same rows as GetSrcColsToBeCopied, so the two lists have equal length and pair
    ''' source and destination columns by position.
    ''' </summary>
    Private Function GetDestColsToWriteTo(ByVal mappingID As Integer, ByVal dvRules As DataView, ByVal firstIndexOfCurrentMappingID As Integer) As ArrayList
        Dim i As Integer = firstIndexOfCurrentMappingID
        Dim destCols As ArrayList = New ArrayList
        While i <= dvRules.Count - 1 AndAlso mappingID = CInt(dvRules(i)(0))
            destCols.Add(dvRules(i)("DestinationColName"))
            i += 1
        End While
        Return destCols
    End Function

    Private Function GetSrcColsToBeCopied(ByVal mappingID As Integer, ByVal dvRules As DataView, ByVal firstIndexOfCurrentMappingID As Integer) As ArrayList
        Dim i As Integer = firstIndexOfCurrentMappingID
        Dim srcCols As ArrayList = New ArrayList
        While i <= dvRules.Count - 1 AndAlso mappingID = CInt(dvRules(i)(0))
            srcCols.Add(dvRules(i)("SourceColName"))
            i += 1
        End While
        Return srcCols
    End Function

    ''' <summary>
    ''' Returns the first index whose mapping ID differs from the current one, or the row count
    ''' if it reaches the end.
    ''' </summary>
    Private Function GetNextMappingID(ByVal currentIndex As Integer, ByVal dvRules As DataView) As Integer
        Dim i As Integer = currentIndex
        ' The do-loop advances at least once, so a one-row group still moves forward and the outer
        ' loop cannot stall.
        Do
            i += 1
        Loop While i < dvRules.Count AndAlso CInt(dvRules(i)(0)) = CInt(dvRules(currentIndex)(0))
        Return i
    End Function

    ''' <summary>
    ''' Both column lists must be non-empty. With an empty list the clause has no comma, so
    ''' LastIndexOf returns -1 and Remove throws. The source database always comes from
    ''' Options.inputDBNameAndPath, not from this object's connection.
    ''' </summary>
    Private Function createInsertClause(ByVal srcTblName As String, ByVal destTblName As String, ByVal srcColNames As ArrayList, ByVal destColNames As ArrayList) As String
        Dim i As Integer
        Dim clause As String = "INSERT INTO " & destTblName & "( "
        Dim inputDB As String
        For i = 0 To destColNames.Count - 1
            clause = clause & destColNames(i).ToString & ", "
        Next
        ' Removes the trailing ", " left by the loop. With columns a and b, "INSERT INTO t( a, b,
        ' " becomes "INSERT INTO t( a, b ) SELECT ".
        clause = clause.Remove(clause.LastIndexOf(","), 2) & " ) SELECT "
        For i = 0 To srcColNames.Count - 1
            clause = clause & srcTblName & "." & srcColNames(i).ToString & ", "
        Next
        clause = clause.Remove(clause.LastIndexOf(","), 2) & " FROM "
        inputDB = Options.getInstance.inputDBNameAndPath
        clause = clause & srcTblName & " IN '" & Replace(inputDB, "'", "''") & "' 'access';"
        Return clause
    End Function

    Public Function GetYearsInTimeStep(ByVal runID As Integer) As Integer
        Dim years As Integer
        Return years
    End Function

    ''' <summary>
    ''' Returns the first column of every tblSPU row, read as Int32, with no filtering by run. If a
    ''' read fails, the list holds the IDs read before the failure.
    ''' </summary>
    Public Function GetAllSPUsForThisRun() As ArrayList
        Dim spuIDs As ArrayList
        Dim cmd As OdbcCommand
        Dim reader As OdbcDataReader = Nothing
        Dim strSQL As String = "SELECT * FROM tblSPU;"
        cmd = New OdbcCommand(strSQL, cn)
        spuIDs = New ArrayList
        Try
            ConnectDB()
            reader = cmd.ExecuteReader
            While reader.Read
                spuIDs.Add(reader.GetInt32(0))
            End While
        Catch ex As Exception
            DisConnectDB()
            Console.WriteLine("Error caught in PreProcessorDB.vb, GetAllSPUsForThisRun Method: " & vbCrLf & ex.Message)
        Finally
            If reader IsNot Nothing Then
                reader.Close()
            End If
            DisConnectDB()
        End Try
        Return spuIDs
    End Function
End Class
