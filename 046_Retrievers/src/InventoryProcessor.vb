' Caches inventory tables from one Access database, reached through Jet OLE DB, in a single
' DataSet and writes changes back. Tables are filled on demand, edits are made to the cached
' DataTables, and update then pushes them with a command builder. The SPU helpers read the cached
' tblSPU and add boundary, SPU, SPU group and lookup rows whose keys are one above the database's
' current maximum. Each fill, update or maximum query opens a new connection and closes it. Most
' methods swallow exceptions and fall back to a default result.
Option Compare Text

Imports System.IO
Imports [Global].StringUtilities
Imports Logger
Imports System.Data.OleDb

Public Class InventoryProcessor
#Region "Properties, fields, etc."
    ''' <summary>
    ''' Each member's name is used verbatim as the SQL table name and as the cached DataTable name,
    ''' so it must match the database table.
    ''' </summary>
    Public Enum table
        tblAdminBoundary
        tblAgeClass
        tblClassifiers
        tblClassifierValues
        tblDisturbanceType
        tblDMStructure
        tblEcoBoundary
        tblInventory
        tblMapSheet
        tblManagementType
        tblMaturityType
        tblSinkName
        tblSourceName
        tblSpeciesType
        tblSPU
        tblSPUGroup
        tblSPUGroupLookup
        tblSVLAttributes
        tblSVLBySpeciesType
    End Enum

    Private Const DEBUG As Boolean = False
    ''' <summary>
    ''' Built by joining the configured folder and file name as plain strings; the constructor
    ''' replaces it when given a file that exists.
    ''' </summary>
    Private _dbPath As String = [Global].Options.getInstance("", True).InputDbPath & [Global].Options.getInstance("", True).InputDbFileName
    Private _dbConnection As OleDbConnection = Nothing
    ''' <summary>
    ''' Reset to False after every operation, so each call builds a new connection.
    ''' </summary>
    Private _dbConnected As Boolean = False
    Private _dbConnetionStr As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="
    Private _dbInventoryDataSet As New DataSet("Inventory")
#End Region

    ''' <summary>
    ''' A path that names no existing file, including the empty default, keeps the path from the
    ''' options.
    ''' </summary>
    Public Sub New(Optional ByVal path As String = "")
        ' Reinitialize _dbPath, Necessary for casename change
        If File.Exists(path) Then _dbPath = path
    End Sub
#Region "Data Filling"
    ''' <summary>
    ''' Replaces the cached rows of tbl with a fresh Select *, creating the DataTable on first use.
    ''' If the database file is missing, no connection is made, Open fails, and the swallowed
    ''' exception leaves the cache untouched.
    ''' </summary>
    Private Sub fill(ByVal tbl As table)
        Dim sSql As String = "SELECT * FROM " & tbl.ToString
        Dim myOleDbCommand As OleDbCommand = Nothing
        Dim myOleDbDataReader As OleDbDataReader = Nothing
        Dim myDataAdapter As OleDbDataAdapter
        If Not _dbConnected Then connectDatabase(_dbPath)
        Try
            _dbConnection.Open()
            myOleDbCommand = New OleDbCommand(sSql, _dbConnection)
            myDataAdapter = New OleDbDataAdapter(myOleDbCommand)
            ' Tables returns Nothing for an unknown name, so the table is added before Clear is
            ' called on it.
            If _dbInventoryDataSet.Tables(tbl.ToString) Is Nothing Then _dbInventoryDataSet.Tables.Add(tbl.ToString)
            _dbInventoryDataSet.Tables(tbl.ToString).Clear()
            myDataAdapter.Fill(_dbInventoryDataSet, tbl.ToString)
            _dbConnection.Close()
        Catch ex As Exception
        Finally
            If _dbConnection IsNot Nothing Then _dbConnection.Close()
            _dbConnected = False
        End Try
    End Sub


    ''' <summary>
    ''' Only builds the connection object; opening is left to the caller, and a missing file leaves
    ''' _dbConnection as it was.
    ''' </summary>
    Private Sub connectDatabase(ByVal path As String)
        If File.Exists(path) = True Then
            _dbConnection = New OleDbConnection(_dbConnetionStr & path)
            If _dbConnection Is Nothing Then Log.getInstance().showMessage(GetStringResource("RetrDMNoConnection"), GetStringResource("RetrDMDBConnection"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Fetches only when clear is True or the cached table is missing or empty, so an empty table
    ''' is queried again on every call. Returns Nothing if the first fill failed.
    ''' </summary>
    Public Function getinv(ByVal tbl As table, Optional ByVal clear As Boolean = False) As DataTable
        Try
            If clear Or _dbInventoryDataSet.Tables(tbl.ToString) Is Nothing OrElse _dbInventoryDataSet.Tables(tbl.ToString).Rows.Count = 0 Then
                fill(tbl)
            End If
        Catch ex As Exception
        End Try
        Return _dbInventoryDataSet.Tables(tbl.ToString)
    End Function

    ''' <summary>
    ''' Sends the pending changes of one cached table to the database, with the command builder
    ''' deriving insert, update and delete commands from the Select. With preFixTbl False, "tbl" is
    ''' prepended, so update("SPU") and update("tblSPU", True) both write tblSPU.
    ''' </summary>
    Public Sub update(ByVal tblName As String, Optional ByVal preFixTbl As Boolean = False)
        Dim sSql As String
        If Not preFixTbl Then
            sSql = "SELECT * FROM tbl" & tblName
        Else
            sSql = "SELECT * FROM " & tblName
        End If
        Dim myOleDbCommand As OleDbCommand = Nothing
        Dim myDataAdapter As OleDbDataAdapter = Nothing
        Dim myCommandBuilder As OleDbCommandBuilder = Nothing

        If Not _dbConnected Then connectDatabase(_dbPath)
        Dim updTblName As String = Nothing
        If preFixTbl Then
            updTblName = tblName
        Else
            updTblName = "tbl" & tblName
        End If
        Try
            _dbConnection.Open()
            myOleDbCommand = New OleDbCommand(sSql, _dbConnection)
            myDataAdapter = New OleDbDataAdapter(myOleDbCommand)
            myCommandBuilder = New OleDbCommandBuilder(myDataAdapter)
            myDataAdapter.Update(_dbInventoryDataSet, updTblName)
            dataSet.Tables(updTblName).AcceptChanges()
        Catch ex As Exception
            ' A write the database refuses is taken back from the cache, so that the row is not
            ' kept as saved nor sent again, and refused again, with the next update of the table.
            If dataSet.Tables(updTblName) IsNot Nothing Then dataSet.Tables(updTblName).RejectChanges()
        Finally
            If _dbConnection IsNot Nothing Then _dbConnection.Close()
            _dbConnected = False
        End Try
    End Sub

    ''' <summary>
    ''' Each fill handles its own errors, so one failed table does not stop the others.
    ''' </summary>
    Public Sub initFillDsForSPUBuilder()
        Try
            Dim tbls() As table = {table.tblAdminBoundary, table.tblEcoBoundary, _
                table.tblSPU, table.tblSPUGroup, table.tblSPUGroupLookup}

            For Each tbl As table In tbls
                fill(tbl)
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The key column is the cached table's first column, so tblName must already be loaded;
    ''' otherwise the lookup fails before the Try and the exception reaches the caller. On an empty
    ''' table MAX yields null, CInt fails and 0 is returned, so the next key is 1. Any other failure
    ''' also gives 0.
    ''' </summary>
    Public Function getCurrentMaximumKeyID(ByVal tblName As String) As Integer
        Dim maxID As Integer = 0
        Dim keyColName As String = dataSet.Tables(tblName).Columns(0).ColumnName
        Dim sSql As String = "SELECT MAX(" & keyColName & ") FROM " & tblName
        Dim myOleDbCommand As OleDbCommand = Nothing
        Dim myOleDbDataReader As OleDbDataReader = Nothing
        If Not _dbConnected Then connectDatabase(_dbPath)
        Try
            _dbConnection.Open()
            myOleDbCommand = New OleDbCommand(sSql, _dbConnection)
            maxID = CInt(myOleDbCommand.ExecuteScalar)
            _dbConnection.Close()
        Catch ex As Exception
        Finally
            If _dbConnection IsNot Nothing Then _dbConnection.Close()
            _dbConnected = False
        End Try
        Return maxID
    End Function

    ''' <summary>
    ''' The key is one above the database maximum (12 becomes 13), the second column holds adm, and
    ''' the row is written at once.
    ''' </summary>
    Public Sub addNewAdminBoundary(ByVal adm As String, ByVal tblname As String)
        Try
            Dim newKeyId As Integer = getCurrentMaximumKeyID(tblname)
            Dim newAdmRecord As DataRow = dataSet.Tables(tblname).NewRow

            newAdmRecord.Item(0) = newKeyId + 1
            newAdmRecord.Item(1) = adm
            dataSet.Tables(tblname).Rows.Add(newAdmRecord)
            update(tblname, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' recordRow supplies every column, key included, in table order.
    ''' </summary>
    Public Sub addNewEcoBoundary(ByRef recordRow() As Object, ByVal tblname As String)
        Try
            Dim ecoRecord As DataRow = dataSet.Tables(tblname).NewRow()
            ecoRecord.ItemArray = recordRow
            dataSet.Tables(tblname).Rows.Add(ecoRecord)
            update(tblname, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' index is a position among the cached rows, not a key.
    ''' </summary>
    Public Function getKeyIdBySelection(ByVal index As Integer, ByVal tblName As String) As Integer
        Return CInt(dataSet.Tables(tblName).Rows(index).Item(0))
    End Function

    ''' <summary>
    ''' Filters the cached tblSPU, not the database; adminKey 3 gives the filter AdminBoundaryID =
    ''' 3. Returns the matching keys, or an empty list on failure.
    ''' </summary>
    Public Function getSpuIdsByAdminId(ByVal adminKey As Integer) As ArrayList
        Dim spuIds As New ArrayList
        Try
            Dim whereClause As String = "AdminBoundaryID = " & adminKey
            Dim selSpuRows As DataRow() = dataSet.Tables("tblSPU").Select(whereClause)
            Dim row As DataRow
            For Each row In selSpuRows
                Dim spuid As Integer = CInt(row.Item(0))
                spuIds.Add(spuid)
            Next
        Catch ex As Exception
        End Try
        Return spuIds
    End Function

    Public Function getSpuIdsByEcoId(ByVal ecoKey As Integer) As ArrayList
        Dim spuIds As New ArrayList
        Try
            Dim whereClause As String = "EcoBoundaryID = " & ecoKey
            Dim selSpuRows As DataRow() = dataSet.Tables("tblSPU").Select(whereClause)
            Dim row As DataRow
            For Each row In selSpuRows
                Dim spuid As Integer = CInt(row.Item(0))
                spuIds.Add(spuid)
            Next
        Catch ex As Exception
        End Try
        Return spuIds
    End Function

    ''' <summary>
    ''' Both keys must match for a row to be returned.
    ''' </summary>
    Public Function getSpuIdsByAdminEcoId(ByVal adminKey As Integer, ByVal ecoKey As Integer) As ArrayList
        Dim spuIds As New ArrayList
        Try
            Dim whereClause As String = "AdminBoundaryID = " & adminKey _
                                        & " AND EcoBoundaryID = " & ecoKey
            Dim selSpuRows As DataRow() = dataSet.Tables("tblSPU").Select(whereClause)
            Dim row As DataRow
            For Each row In selSpuRows
                Dim spuid As Integer = CInt(row.Item(0))
                spuIds.Add(spuid)
            Next
        Catch ex As Exception
        End Try
        Return spuIds
    End Function

    ''' <summary>
    ''' Refuses, with a message, an admin and eco pair that already has an SPU in the cache.
    ''' Otherwise the row gets key, admin key, eco key, map sheet id and availability, in that
    ''' column order, and is written at once.
    ''' </summary>
    Public Sub insertNewSpuRecord(ByVal adminKey As Integer, ByVal ecoKey As Integer)
        Try
            Dim whereClause As String = "AdminBoundaryID = " & adminKey _
                                        & " AND EcoBoundaryID = " & ecoKey
            Dim selSpuRows As DataRow() = dataSet.Tables("tblSPU").Select(whereClause)
            If selSpuRows.Length > 0 Then
                Log.getInstance().showMessage(GetStringResource("TRERetrAbortToAvoidDuplicateSPUid"), GetStringResource("TRERetrDuplicateSPUid"), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Return
            End If
            Dim tblName As String = "tblSPU"
            Dim newKeyId As Integer = getCurrentMaximumKeyID(tblName) + 1
            ' Test for -1 instead of 9999
            Dim performanceMapSheetId As Integer = -1
            Dim spuAvalability As Boolean = True
            Dim newSpuRecord As DataRow = dataSet.Tables(tblName).NewRow
            newSpuRecord.Item(0) = newKeyId
            newSpuRecord.Item(1) = adminKey
            newSpuRecord.Item(2) = ecoKey
            newSpuRecord.Item(3) = performanceMapSheetId
            newSpuRecord.Item(4) = spuAvalability
            dataSet.Tables(tblName).Rows.Add(newSpuRecord)
            update(tblName, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The group key is read before the Try, so a failure there reaches the caller. Each lookup row
    ''' is written with its own update, so a failure partway leaves the group and earlier lookups
    ''' saved. Selected items must convert to Integer SPU keys.
    ''' </summary>
    Public Sub insertNewSpuGrpLookupRecord(ByVal desc As String, ByVal spuIdCol As _
                                           ListBox.SelectedObjectCollection)
        'First create a new spuGroup record then insert spu look up records
        Dim spuGrpTbl As String = "tblSPUGroup"
        Dim spuGrpLookupTbl As String = "tblSPUGroupLookup"
        Dim newSpuGrpId As Integer = getCurrentMaximumKeyID(spuGrpTbl) + 1
        Try
            insertNewSpuGrpRecord(newSpuGrpId, desc)
            Dim SpuCount As Integer = spuIdCol.Count
            For i As Integer = 0 To SpuCount - 1
                Dim spuid As Integer = CInt(spuIdCol.Item(i))
                Dim newSpuGrpLookuRecord As DataRow = dataSet.Tables(spuGrpLookupTbl).NewRow
                newSpuGrpLookuRecord.Item(0) = spuid
                newSpuGrpLookuRecord.Item(1) = newSpuGrpId
                dataSet.Tables(spuGrpLookupTbl).Rows.Add(newSpuGrpLookuRecord)
                update(spuGrpLookupTbl, True)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' keyId comes from the caller; insertNewSpuGrpLookupRecord passes one above the current
    ''' maximum.
    ''' </summary>
    Public Sub insertNewSpuGrpRecord(ByVal keyId As Integer, ByVal desc As String)
        Dim tblName As String = "tblSPUGroup"
        Try
            Dim newSpuGrpRecord As DataRow = dataSet.Tables(tblName).NewRow
            newSpuGrpRecord.Item(0) = keyId
            newSpuGrpRecord.Item(1) = desc
            dataSet.Tables(tblName).Rows.Add(newSpuGrpRecord)
            update(tblName, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Empty if tblSPU is not loaded.
    ''' </summary>
    Public Function getAllSpuIds() As ArrayList
        Dim spuIds As New ArrayList
        Try
            Dim spurows As DataRowCollection = dataSet.Tables("tblSPU").Rows
            Dim row As DataRow
            For Each row In spurows
                Dim spuid As Integer = CInt(row.Item(0))
                spuIds.Add(spuid)
            Next
        Catch ex As Exception
        End Try
        Return spuIds
    End Function
#End Region

    ''' <summary>
    ''' Returns the live cache rather than a copy, so edits made through it are what update later
    ''' writes.
    ''' </summary>
    Public ReadOnly Property dataSet() As DataSet
        Get
            Return _dbInventoryDataSet
        End Get
    End Property
End Class
