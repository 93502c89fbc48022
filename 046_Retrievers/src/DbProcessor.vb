' Wraps a Jet OLE DB database file for derived classes: tables are copied into one shared DataSet,
' read from it by key or row position, and written back with command-builder updates. Each public
' call that touches the database first calls connectDatabase with the stored path, opens the
' connection, does its work and closes it in a Finally block. Because _dbConnected is only ever
' set to False here, the connection object is rebuilt on every such call. Derived classes must
' assign _dbDs, and tblNames for the parameterless load, before loading tables.
Imports System.IO
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports [Global].StringUtilities

''' <summary>
''' Lookups by key treat column 0 of every table as its key column and compare it as an Integer.
''' </summary>
Public MustInherit Class DbProcessor

    Protected _dbPath As String = Nothing
    Protected _dbConnection As OleDbConnection = Nothing
    Protected _dbConnected As Boolean = False
    ''' <summary>
    ''' The file path is appended directly after "Data Source=" when the connection is built.
    ''' </summary>
    Protected _dbConnetionStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
    Protected tblNames() As String
    Protected Const DoDebug As Boolean = False
    ''' <summary>
    ''' Shared cache filled by queryToFillDataset and read by every lookup; it starts as Nothing, so
    ''' it must be assigned before any table is loaded or queried.
    ''' </summary>
    Protected _dbDs As DataSet = Nothing
    Public ReadOnly Property dataSet() As DataSet
        Get
            Return _dbDs
        End Get
    End Property


    ''' <summary>
    ''' An empty or Nothing path falls back to the configured input database directory combined with
    ''' its file name.
    ''' </summary>
    Public Sub New(ByVal aPath As String)
        If Len(aPath) > 0 Then
            _dbPath = aPath
        Else
            Dim gO As [Global].Options = [Global].Options.getInstance("", True)
            _dbPath = Path.Combine(gO.InputDbPath, gO.InputDbFileName)
        End If
    End Sub


    ''' <summary>
    ''' If the file does not exist, only a message is shown and _dbConnection keeps its previous
    ''' value, so on the first call it stays Nothing and the caller's Open fails.
    ''' </summary>
    Public Sub connectDatabase(ByVal path As String)
        Try
            If File.Exists(path) Then
                _dbConnection = New OleDbConnection(_dbConnetionStr & path)
                If _dbConnection Is Nothing Then
                    Logger.Log.getInstance().showMessage(GetStringResource("RetrDMNoConnection"), GetStringResource("RetrDMDBConnection"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                Logger.Log.getInstance().showMessage(GetStringResource("TRERetrDBunavailable"), GetStringResource("RetrDMDBConnection"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Always fills _dbDs, not the dbDs argument; the caller must already have opened the
    ''' connection, since this method never opens or closes it.
    ''' </summary>
    Public Sub queryToFillDataset(ByRef dbDs As DataSet, ByVal tblName As String)
        Dim qryStr As String = "SELECT * FROM " & tblName
        Dim dbCommand As OleDbCommand = Nothing
        Dim dbDataAdapter As OleDbDataAdapter = Nothing
        Try
            dbCommand = New OleDbCommand(qryStr, _dbConnection)
            dbDataAdapter = New OleDbDataAdapter(dbCommand)
            ' Reusing an existing table and clearing it keeps references to that DataTable valid
            ' across reloads instead of appending duplicate rows.
            If _dbDs.Tables(tblName) Is Nothing Then
                _dbDs.Tables.Add(New DataTable(tblName))
            Else
                _dbDs.Tables(tblName).Clear()
            End If
            dbDataAdapter.Fill(_dbDs, tblName)
            ' Marks the freshly loaded rows Unchanged so a later commitTable sends only edits made
            ' after the load.
            _dbDs.Tables(tblName).AcceptChanges()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads every table named in tblNames over one open connection; any failure, including a
    ''' missing database, is swallowed, leaving tables loaded before the failure in place.
    ''' </summary>
    Public Sub initQueryData()
        Dim strTbl As String = Nothing
        If _dbConnected = False Then
            connectDatabase(_dbPath)
        End If

        Try
            _dbConnection.Open()
            For Each strTbl In tblNames
                queryToFillDataset(dataSet, strTbl)
            Next
        Catch ex As Exception
        Finally
            ' Runs on both success and failure, so the connection is never left open between
            ' calls.
            If _dbConnection IsNot Nothing Then _dbConnection.Close()
            _dbConnected = False
        End Try
    End Sub

    ''' <summary>
    ''' Same as the parameterless load, but with a caller-supplied list; each element is converted
    ''' to String for the table name.
    ''' </summary>
    Public Sub initQueryData(ByVal tblNmaes As Array)
        Dim strTbl As String = Nothing
        If _dbConnected = False Then
            connectDatabase(_dbPath)
        End If

        Try
            _dbConnection.Open()
            For Each strTbl In tblNmaes
                queryToFillDataset(dataSet, strTbl)
            Next
        Catch ex As Exception
        Finally
            If _dbConnection IsNot Nothing Then _dbConnection.Close()
            _dbConnected = False

        End Try
    End Sub

    ''' <summary>
    ''' Runs an arbitrary non-query SQL statement; unlike the loaders, errors are rethrown to the
    ''' caller after the connection is closed.
    ''' </summary>
    Public Sub updateDatabase(ByVal updateQry As String)
        Dim dbCommand As OleDbCommand = Nothing
        If _dbConnected = False Then
            connectDatabase(_dbPath)
        End If

        Try
            _dbConnection.Open()
            dbCommand = New OleDbCommand(updateQry, _dbConnection)
            dbCommand.ExecuteNonQuery()
        Catch ex As Exception
            Throw
        Finally
            If _dbConnection IsNot Nothing Then _dbConnection.Close()
            _dbConnected = False
        End Try
    End Sub

    ''' <summary>
    ''' Writes pending inserts, updates and deletes of one cached table back to the database;
    ''' returns False instead of throwing on any failure.
    ''' </summary>
    Public Function commitTable(ByVal tblName As String) As Boolean
        Dim qryStr As String = "SELECT * FROM " & tblName
        Dim dbCommand As OleDbCommand = Nothing
        Dim dbDataAdapter As OleDbDataAdapter = Nothing
        Dim updateCmdBuilder As OleDbCommandBuilder = Nothing
        Dim success As Boolean = True

        'Fix for TT#238
        If _dbConnected = False Then
            connectDatabase(_dbPath)
        End If

        Try
            _dbConnection.Open()
            dbCommand = New OleDbCommand(qryStr, _dbConnection)
            dbDataAdapter = New OleDbDataAdapter(dbCommand)
            ' The builder derives INSERT, UPDATE and DELETE commands from the SELECT * query,
            ' which requires the table to expose a primary key.
            updateCmdBuilder = New OleDbCommandBuilder(dbDataAdapter)
            dbDataAdapter.Update(dataSet, tblName)
            ' Only reached when Update succeeded, so on failure the rows keep their pending state
            ' and the caller can still reject them.
            dataSet.Tables(tblName).AcceptChanges()
        Catch ex As Exception
            success = False
        Finally
            If _dbConnection IsNot Nothing Then _dbConnection.Close()
        End Try
        Return success
    End Function

    ''' <summary>
    ''' Runs a scalar query such as a MAX over a key column; a NULL result or any error leaves the
    ''' result at 0.
    ''' </summary>
    Public Function getCurrentMaximumKeyID(ByVal qryStr As String) As Integer
        Dim currMaxKeyId As Integer = 0
        Dim dbCommand As OleDbCommand = Nothing
        Dim dbReader As OleDbDataReader = Nothing
        If _dbConnected = False Then
            connectDatabase(_dbPath)
        End If
        Try
            _dbConnection.Open()
            dbCommand = New OleDbCommand(qryStr, _dbConnection)
            currMaxKeyId = CInt(dbCommand.ExecuteScalar)
        Catch ex As Exception
        Finally
            If _dbConnection IsNot Nothing Then _dbConnection.Close()
            _dbConnected = False
        End Try

        If (currMaxKeyId = Nothing) Then
            currMaxKeyId = 0
        End If
        Return currMaxKeyId
    End Function

    ''' <summary>
    ''' Collects column 0 of each cached row in row order; a missing table yields an empty list, and
    ''' a failed cast stops collecting and returns the keys gathered so far.
    ''' </summary>
    Public Function getTblKeyIds(ByVal tblName As String) As ArrayList
        Dim tblKeyIdArray As New ArrayList
        Dim tblKeyDataRow As DataRow = Nothing
        Dim tblKeyId As Integer = 0
        Try
            For Each tblKeyDataRow In dataSet.Tables(tblName).Rows
                tblKeyId = CInt(tblKeyDataRow.Item(0))
                tblKeyIdArray.Add(tblKeyId)
            Next
        Catch ex As Exception
        End Try
        Return tblKeyIdArray
    End Function

    ''' <summary>
    ''' Counts rows until column 0 matches keyId; with three rows and no match the result is 3, one
    ''' past the last index, so callers must check the range.
    ''' </summary>
    Public Function getRecordIndex(ByVal keyId As Integer, ByVal tblName As String) As Integer
        Dim recIndex As Integer = 0
        Try
            Dim dataRowColls As DataRowCollection = dataSet.Tables(tblName).Rows
            Dim cursor As IEnumerator = dataRowColls.GetEnumerator
            Dim drRow As DataRow = Nothing
            Dim keyIdCol As Integer = 0
            While cursor.MoveNext
                drRow = CType(cursor.Current, DataRow)
                keyIdCol = CInt(drRow(0))
                If keyIdCol = keyId Then Exit While
                recIndex += 1
            End While
        Catch ex As Exception
        End Try
        Return recIndex
    End Function

    ''' <summary>
    ''' Builds a DataTable.Select filter such as "ID = 5" from the key column name; no match makes
    ''' index 0 throw, which is caught and returns Nothing.
    ''' </summary>
    Public Function getRecordFieldByKeyId(ByVal tblName As String, ByVal key As Integer, ByVal field As Integer) As String
        Dim recField As String = Nothing
        Try
            Dim keyName As String = getTblKeyName(tblName)
            Dim selectStr As String = keyName & " = " & key
            Dim drRow As DataRow = dataSet.Tables(tblName).Select(selectStr)(0)
            recField = CStr(drRow(field))
        Catch ex As Exception
        End Try

        Return recField
    End Function

    ''' <summary>
    ''' Returns the Integer in the given column of the first row whose key equals keyId, or 0 when
    ''' nothing matches or the cast fails.
    ''' </summary>
    Public Function getRecordFrnKeyIdByKeyId(ByVal tblname As String, ByVal keyId As Integer, ByVal column As Integer) As Integer
        Dim foreignKevlId As Integer = 0
        Try
            Dim matchDataRows() As DataRow
            Dim keyName As String = getTblKeyName(tblname)
            Dim selectStr As String = keyName & " = " & keyId
            matchDataRows = dataSet.Tables(tblname).Select(selectStr)
            If matchDataRows.Length > 0 Then
                foreignKevlId = CInt(matchDataRows(0).Item(column))
            End If
        Catch ex As Exception
        End Try

        Return foreignKevlId
    End Function

    ''' <summary>
    ''' Maps a row position, e.g. a list selection index, to that row's key; an out-of-range index
    ''' gives 0.
    ''' </summary>
    Public Function getKeyIdBySelection(ByVal index As Integer, ByVal tblName As String) As Integer
        Dim keyId As Integer = 0
        Try
            keyId = CInt(dataSet.Tables(tblName).Rows(index).Item(0))
        Catch ex As Exception
        End Try
        Return keyId
    End Function


    ''' <summary>
    ''' Returns Nothing if the table is not cached, which makes the filters built by the callers
    ''' invalid.
    ''' </summary>
    Public Function getTblKeyName(ByVal tblName As String) As String
        Dim keyName As String = Nothing
        Try
            keyName = dataSet.Tables(tblName).Columns(0).ColumnName
        Catch ex As Exception
        End Try
        Return keyName
    End Function

    ''' <summary>
    ''' Reads the cached SPU group lookup table, which must already be loaded; unmatched groups give
    ''' an empty list.
    ''' </summary>
    Public Function getSpuIdsBySpuGrpId(ByVal spuGroupID As Integer) As ArrayList
        Dim spuGroupIDlookupRows() As DataRow
        Dim selectStr As String
        Dim groupIdArray As New ArrayList
        selectStr = "SPUGroupID = " & spuGroupID
        Dim spuGroupIDRow As DataRow
        Dim spuId As Integer
        Try
            spuGroupIDlookupRows = _dbDs.Tables("tblSPUGroupLookup").Select(selectStr)
            For Each spuGroupIDRow In spuGroupIDlookupRows
                spuId = CInt(spuGroupIDRow.Item(0))
                groupIdArray.Add(spuId)
            Next
        Catch ex As Exception
        End Try

        Return groupIdArray
    End Function

    ''' <summary>
    ''' Marks the first row matching keyId as deleted and commits the table at once; lookup errors
    ''' here are not caught and reach the caller.
    ''' </summary>
    Public Function delteRecord(ByVal tblName As String, ByVal keyId As Integer) As Boolean
        Dim isDeleted As Boolean = False
        Dim delRecord() As DataRow
        Dim keyName As String = getTblKeyName(tblName)
        Dim selectStr As String = keyName & "= " & keyId

        delRecord = dataSet.Tables(tblName).Select(selectStr)
        Dim drRow As DataRow = Nothing

        If delRecord.Length > 0 Then
            drRow = delRecord(0)
            drRow.Delete()
            If commitTable(tblName) = True Then
                isDeleted = True
            Else
                ' After a failed commit, rejecting the change brings the deleted row back so the
                ' cache still matches the database.
                Try
                    'Fix for TT#214 - the dataSet was NOT committed at this point,
                    'so the delete set earlier is rejected.
                    drRow.RejectChanges()
                Catch
                End Try
            End If
        End If
        Return isDeleted
    End Function
End Class
