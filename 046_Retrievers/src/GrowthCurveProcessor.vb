' Loads, groups and edits growth-scenario data held in a DataSet backed by an OLE DB database.
' addSpecialTable must run first: it builds tblGcClassifier, with one column per row of
' tblClassifiers, and an empty tblQueryResult. prepareGridDataSource then queries the GCID and
' classifier-value rows for one SPU-group growth scenario into tblQueryResult and folds them into
' one tblGcClassifier row per GCID. The other public methods read or change
' tblRunGrowthScenarioLookup, whose rows hold a run growth scenario ID, an SPU-group growth
' scenario ID and an SPU ID in that order, and the scenario tables. Writes go through commitTable,
' and the insert and update methods put the row back in memory when the commit fails.
Option Strict On
Option Explicit On 

Imports System.Data.OleDb

''' <summary>
''' Summary of GrowthCruveProcessor.
''' </summary>
Public Class GrowthCurveProcessor
    Inherits DbProcessor

    ''' <summary>
    ''' The base constructor runs first with the path; a new DataSet is created only when the base
    ''' left _dbDs unset, and tblNames is set to the seven table names.
    ''' </summary>
    Public Sub New(ByVal path As String)
        MyBase.New(path)
        If _dbDs Is Nothing Then
            _dbDs = New DataSet("ScenarioEditor")
        End If
        Me.tblNames = New String() {"tblSPUGroup", "tblClassifiers", "tblGCAssociation", "tblRunGrowthScenario", _
                                    "tblSPUGroupLookup", "tblRunGrowthScenarioLookup", "tblSPUGroupGrowthScenario"}
    End Sub

    ''//Methods		
    ' This function is used to crerate table reperesent the GCIDs and classifier combination as follow:
    ''
    '	GCID	Ground_Surface	TSLF	Shrub_Type	    Comp_Type	SppGroup
    ''	1	    Conifer	        1	    Mountain_Sitka	Soft_Intol	Non
    ''	2	    Conifer	        1	    Mountain_Sitka	Soft_Intol	Pine
    '	
    'In the upper table, 1 row contains all classiffiers combination that related to GCID 1.
    ''
    'In order to get this table, we need to filter values in tables 
    '(tblClassiferSetValues, tblClassiferValues) which are related to tblGCAssociation table.        
    Private Sub addColumnHeader(ByRef table As DataTable, ByVal nameArray As ArrayList)
        ' Column 0 is GCID and the classifier columns follow in tblClassifiers row order.
        ' fillRowValue writes each value under the column of its classifier's position in
        ' that order.
        Try
            ' Any exception while adding columns is swallowed, so a partial column set can remain,
            ' for example when a classifier name repeats and Columns.Add rejects the duplicate
            ' name.
            Dim col As DataColumn
            col = New DataColumn()
            col.DataType = Type.GetType("System.String")
            col.ColumnName = "GCID"
            col.ReadOnly = True
            table.Columns.Add(col)

            Dim classifierName As String = Nothing
            For Each classifierName In nameArray
                col = New DataColumn()
                col.DataType = Type.GetType("System.String")
                col.ColumnName = classifierName
                col.ReadOnly = True
                col.AllowDBNull = True
                ' A classifier cell for which a GCID has no value keeps this default, so a missing
                ' value reads X?? while a null name from the query reads ???.
                col.DefaultValue = "X??"
                table.Columns.Add(col)
            Next
        Catch exp As Exception
        End Try
    End Sub
    ''
    ''    GCID			CLass1	CLass2	CLass3
    ''		1		        1		
    ''		1				        1
    ''		1						Name1
    ''
    ''		2				
    '   
    'We add each classifier name value into the giving dataRow at index represent for Classifier code 
    Private Sub fillRowValue(ByVal tblGcClassfier As DataTable, ByVal tblQueryResult As String)
        ' currentCflId holds the GCID of the previous query row, not a classifier ID; starting at
        ' -1 makes the first row open a new output row, since the query keeps only GCID > 0.
        Dim currentCflId As Integer = -1   'current classifier ID value of the cflIDName row in the data table 
        Dim currentGcId As Integer = -1    'the current GCID we are getting
        Dim cflValueName As String = Nothing               'the classifier name we are adding
        Dim cflGcRowData As DataRow = Nothing              'one row in tblGcClassifier
        Dim queryRowData As DataRow = Nothing              'one row in tblQueryResult
        Dim cflId As Integer                                'ID value of a giving classifier's name

        ' Clearing first means each call rebuilds the table from tblQueryResult alone.
        tblGcClassfier.Clear()
        Try
            ' Rows arrive sorted by GCID, so all values of one GCID are consecutive and a change
            ' of GCID ends a group. Example: (1,4,Conifer), (1,7,Pine), (2,4,Conifer) gives a row
            ' for GCID 1 with two filled classifier columns, then a row for GCID 2.
            For Each queryRowData In dataSet.Tables(tblQueryResult).Rows
                currentGcId = CInt(queryRowData.Item(0))

                cflId = CInt(queryRowData.Item(1))

                Dim indexER As Object = queryRowData.Item(2)
                If Not indexER Is Nothing AndAlso Not IsDBNull(indexER) Then
                    cflValueName = CStr(indexER)
                Else
                    cflValueName = "???"
                End If

                ' Add unfinished row into data table (next GCID)
                If currentGcId <> currentCflId Then
                    ' The previous group's row is added only when it exists, which skips the very
                    ' first query row.
                    If Not cflGcRowData Is Nothing Then
                        tblGcClassfier.Rows.Add(cflGcRowData)
                    End If
                    cflGcRowData = tblGcClassfier.NewRow()
                End If

                cflGcRowData.Item(0) = currentGcId
                ' The ClassifierID is mapped to the position of that classifier's column, in
                ' tblClassifiers order after GCID.
                Dim columnIndex As Integer = getClassifierColumnIndex(cflId)
                ' A classifier ID not found in tblClassifiers gives -1, and its value is dropped.
                If columnIndex > 0 Then cflGcRowData.Item(columnIndex) = cflValueName

                currentCflId = currentGcId
            Next

            ' The last group is never closed by a GCID change, so it is added here; with no query
            ' rows cflGcRowData is still Nothing and Add fails, which is why prepareGridDataSource
            ' calls this only when rows exist.
            tblGcClassfier.Rows.Add(cflGcRowData)
        Catch exp As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the 1-based position of the classifier in tblClassifiers row order, matching the
    ''' column layout addColumnHeader builds from getsAllClassifierNames. Example: rows with IDs 4,
    ''' 7, 9 give 2 for ID 7; an unknown ID gives -1.
    ''' </summary>
    Private Function getClassifierColumnIndex(ByVal classifierId As Integer) As Integer
        Dim index As Integer = 1
        Dim curRow As DataRow = Nothing
        ' The lowercase name still finds tblClassifiers, because DataTableCollection matches names
        ' case-insensitively when only one table fits.
        For Each curRow In dataSet.Tables("tblclassifiers").Rows
            If CInt(curRow.Item(0)) = classifierId Then Return index
            index += 1
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Reads column 1 of every tblClassifiers row as the name, in the same row order
    ''' getClassifierColumnIndex counts; a null name makes CStr throw, and nothing here catches it.
    ''' </summary>
    Private Function getsAllClassifierNames() As ArrayList
        Dim result As New ArrayList()
        Dim curRow As DataRow = Nothing
        For Each curRow In dataSet.Tables("tblclassifiers").Rows
            result.Add(CStr(curRow.Item(1)))
        Next
        Return result
    End Function

    ''' <summary>
    ''' The ORDER BY on GCID is what fillRowValue relies on to group rows, and GCID &gt; 0 drops
    ''' non-positive IDs. OLE DB parameters are positional, so the single added parameter fills the
    ''' single ? placeholder.
    ''' </summary>
    Private Sub fillTblQueryResult(ByVal tblQueryResultName As String, ByVal sgsId As Integer)
        Dim sqlSelectQuery As String = "SELECT tblGCAssociation.GCID, tblClassifierSetValues.ClassifierID, " & _
            "tblClassifierValues.Name " & _
            "FROM (tblGCAssociation INNER JOIN tblClassifierSetValues ON tblGCAssociation.ClassifierSetID = " & _
            "tblClassifierSetValues.ClassifierSetID) INNER JOIN tblClassifierValues ON " & _
            "(tblClassifierSetValues.ClassifierValueID = tblClassifierValues.ClassifierValueID) AND " & _
            "(tblClassifierSetValues.ClassifierID = tblClassifierValues.ClassifierID) " & _
            "WHERE (tblGCAssociation.SPUGroupGrowthScenarioID = ?" & _
            " AND tblGCAssociation.GCID > 0) ORDER BY tblGCAssociation.GCID"
        Dim dbCommand As OleDbCommand = Nothing
        Dim dbAdapter As OleDbDataAdapter = Nothing
        If Not _dbConnected Then
            connectDatabase(_dbPath)
        End If

        Try
            _dbConnection.Open()

            dbCommand = New OleDbCommand(sqlSelectQuery, _dbConnection)
            dbCommand.Parameters.AddWithValue("?", sgsId)
            dbAdapter = New OleDbDataAdapter(dbCommand)
            ' Clearing before Fill keeps rows of an earlier scenario from mixing in; if Fill then
            ' fails, the swallowed exception leaves the table empty.
            _dbDs.Tables(tblQueryResultName).Clear()
            dbAdapter.Fill(_dbDs, tblQueryResultName)

            _dbConnection.Close()
        Catch exp As Exception
        Finally
            ' The finally block closes the connection even after an error and resets _dbConnected,
            ' so the next database call reconnects through connectDatabase.
            If _dbConnection IsNot Nothing Then
                _dbConnection.Close()
            End If
            _dbConnected = False
        End Try
    End Sub

    ''' <summary>
    ''' Filters tblRunGrowthScenarioLookup in memory by run scenario and returns column 1, the
    ''' SPU-group growth scenario IDs, once each in first-seen order; the same ID recurs because
    ''' there is one lookup row per SPU. An error yields the IDs gathered so far.
    ''' </summary>
    Public Function getSpuGrpGrowthScenarioIDsForOneRgsID(ByVal rgsId As Integer) As ArrayList
        Dim result As New ArrayList()
        Dim rowFilter As String
        rowFilter = "RunGrowthScenarioID = " & rgsId
        Try
            Dim filterRows() As DataRow = dataSet.Tables("tblRunGrowthScenarioLookup").Select(rowFilter)
            Dim curRow As DataRow = Nothing
            Dim sgsId As Integer = 0
            For Each curRow In filterRows
                sgsId = CInt(curRow(1))
                If Not result.Contains(sgsId) Then
                    result.Add(sgsId)
                End If
            Next
        Catch exp As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Reads _dbDs directly and keeps column 0 of every row in table order, duplicates included.
    ''' </summary>
    Public Function getAllSpuGrpGrwthScenarioIDs() As ArrayList
        Dim result As New ArrayList()
        Try
            Dim curRow As DataRow = Nothing
            For Each curRow In _dbDs.Tables("tblSPUGroupGrowthScenario").Rows
                result.Add(CInt(curRow(0)))
            Next
        Catch exp As Exception
        End Try
        Return result
    End Function


    ''' <summary>
    ''' Returns column 2, the SPU IDs, of every lookup row for the run scenario, keeping duplicates;
    ''' no match gives an empty list.
    ''' </summary>
    Public Function getSpusForOneRgsId(ByVal rgsId As Integer) As ArrayList
        Dim result As New ArrayList()
        Dim rowFilter As String
        rowFilter = "RunGrowthScenarioID = " & rgsId
        Try
            Dim filterRows() As DataRow = dataSet.Tables("tblRunGrowthScenarioLookup").Select(rowFilter)
            Dim curRow As DataRow = Nothing
            If filterRows.Length > 0 Then
                For Each curRow In filterRows
                    result.Add(CInt(curRow(2)))
                Next
            End If
        Catch exp As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Returns the SPU-group growth scenario ID of the index-th (0-based) lookup row for the run
    ''' scenario, in Select's row order. When index is past the end or the lookup throws, no Return
    ''' runs and the function yields 0, the Integer default.
    ''' </summary>
    Public Function findRighSgsId(ByVal parentRgsId As Integer, ByVal index As Integer) As Integer
        Dim rowFilter As String
        rowFilter = "RunGrowthScenarioID = " & parentRgsId
        Try
            Dim filterRows() As DataRow = dataSet.Tables("tblRunGrowthScenarioLookup").Select(rowFilter)
            If filterRows.Length > index Then
                Return CInt(filterRows(index)(1))
            End If
        Catch exp As Exception

        End Try
    End Function

    ''' <summary>
    ''' Asks the database, not the DataSet, for the SPU IDs of the SPU group the scenario points to.
    ''' GetInt16 needs SPUID stored as a 16-bit integer; any other type throws, and the swallowed
    ''' exception leaves the list holding the IDs read so far.
    ''' </summary>
    Public Function findSPUsForOneSgsId(ByVal sgsId As Integer) As ArrayList
        Dim dbCommand As OleDbCommand = Nothing
        Dim dbReader As OleDbDataReader = Nothing
        Dim result As New ArrayList()
        Dim sqlSelectQuery As String = _
            "SELECT tblSPUGroupLookup.SPUID FROM tblSPUGroupLookup, tblSPUGroupGrowthScenario " & _
            "WHERE tblSPUGroupGrowthScenario.SPUGroupID = tblSPUGroupLookup.SPUGroupID AND tblSPUGroupGrowthScenario." & _
            "SPUGroupGrowthScenarioID = ?"
        If Not _dbConnected Then
            connectDatabase(_dbPath)
        End If
        Try
            _dbConnection.Open()
            dbCommand = New OleDbCommand(sqlSelectQuery, _dbConnection)
            dbCommand.Parameters.AddWithValue("?", sgsId)
            dbReader = dbCommand.ExecuteReader()
            While dbReader.Read()
                result.Add(CInt(dbReader.GetInt16(0)))
            End While
            dbReader.Close()
            _dbConnection.Close()
        Catch exp As Exception

        Finally
            If dbReader IsNot Nothing Then
                dbReader.Close()
            End If
            If _dbConnection IsNot Nothing Then
                _dbConnection.Close()
            End If
            _dbConnected = False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Precondition: addSpecialTable has already created tblQueryResult and tblGcClassifier, or the
    ''' first line fails with no handler. The query fills tblQueryResult for the scenario, then
    ''' fillRowValue folds it into one row per GCID; an empty result only clears tblGcClassifier.
    ''' </summary>
    Public Sub prepareGridDataSource(ByVal sgsId As Integer)
        Dim gcTableName As String = dataSet.Tables("tblQueryResult").TableName
        Dim gcClassifier As DataTable = dataSet.Tables("tblGcClassifier")
        fillTblQueryResult(gcTableName, sgsId)
        If dataSet.Tables("tblQueryResult").Rows.Count > 0 Then
            fillRowValue(gcClassifier, gcTableName)
        Else
            gcClassifier.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Adds one lookup row (run scenario, SPU-group scenario, SPU) for each SPU found in the
    ''' database for sgsId and commits after each row. A failed commit deletes that row and accepts
    ''' the change so it is not sent again, sets the result to False and goes on with the remaining
    ''' SPUs, so rows already committed stay. A scenario with no SPUs adds nothing and returns True.
    ''' </summary>
    Public Function updateRgsLookupForAddSgs(ByVal rgsId As Integer, ByVal sgsId As Integer) As Boolean
        Dim spuIDs As ArrayList = Me.findSPUsForOneSgsId(sgsId)
        Dim spuId As Integer = 0
        Dim tblName As String = "tblRunGrowthScenarioLookup"
        Dim rgsLoRow As DataRow = Nothing
        Dim success As Boolean = True
        Try
            For Each spuId In spuIDs
                rgsLoRow = dataSet.Tables(tblName).NewRow()
                rgsLoRow(0) = rgsId
                rgsLoRow(1) = sgsId
                rgsLoRow(2) = spuId
                dataSet.Tables(tblName).Rows.Add(rgsLoRow)
                If Not Me.commitTable(tblName) Then
                    rgsLoRow.Delete()
                    rgsLoRow.AcceptChanges()
                    success = False
                End If
            Next
        Catch exp As Exception
            success = False
        End Try
        Return success
    End Function

    ''' <summary>
    ''' Marks every lookup row of the pair deleted and commits once; no matching rows counts as
    ''' success without touching the database.
    ''' </summary>
    Public Function updateRgsLookupForRmvSgs(ByVal rgsId As Integer, ByVal sgsId As Integer) As Boolean
        Dim rowFilter As String
        Dim success As Boolean = True
        Dim tbName As String = "tblRunGrowthScenarioLookup"
        rowFilter = "RunGrowthScenarioID = " & rgsId & " AND SPUGroupGrowthScenarioID = " & sgsId
        Try
            Dim filterRows() As DataRow = dataSet.Tables(tbName).Select(rowFilter)
            If filterRows.Length = 0 Then
                Return success
            End If
            Dim row As DataRow = Nothing
            For Each row In filterRows
                row.Delete()
            Next

            If Not Me.commitTable(tbName) Then
                success = False
            End If
        Catch exp As Exception
            success = False
        End Try
        Return success
    End Function

    ''' <summary>
    ''' Columns are filled as ID, name, description, multiplier. On a failed commit the added row is
    ''' deleted and accepted so the DataSet no longer holds it, and the call returns False.
    ''' </summary>
    Public Function insetNewRgsRecord(ByVal rgsId As Integer, ByVal name As String, ByVal desc As String, ByVal gcMul As Integer) As Boolean
        Dim result As Boolean = True
        Dim tblName As String = "tblRunGrowthScenario"
        Dim newRow As DataRow = Nothing
        Try
            newRow = dataSet.Tables(tblName).NewRow()
            newRow(0) = rgsId
            newRow(1) = name
            newRow(2) = desc
            newRow(3) = gcMul
            dataSet.Tables(tblName).Rows.Add(newRow)

            If Not Me.commitTable(tblName) Then
                newRow.Delete()
                newRow.AcceptChanges()
                result = False
            End If
        Catch exp As Exception
            result = False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' The parameters list the SPU group ID second, but it is stored in column 3 after name and
    ''' description; keep this mapping when changing either side.
    ''' </summary>
    Public Function insertNewSgsRecord(ByVal sgsId As Integer, ByVal spuGrpId As Integer, ByVal name As String, _
                                        ByVal desc As String) As Boolean
        Dim result As Boolean = True
        Dim tblName As String = "tblSPUGroupGrowthScenario"
        Dim newRow As DataRow = Nothing
        Try
            newRow = dataSet.Tables(tblName).NewRow()
            newRow(0) = sgsId
            newRow(1) = name
            newRow(2) = desc
            newRow(3) = spuGrpId
            dataSet.Tables(tblName).Rows.Add(newRow)

            If Not Me.commitTable(tblName) Then
                newRow.Delete()
                newRow.AcceptChanges()
                result = False
            End If
        Catch exp As Exception
            result = False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' When no row has the ID, filterRows(0) throws and the catch returns False. The old values are
    ''' kept so a failed commit can put them back in memory; a DBNull name or description also
    ''' throws on CStr and ends in False.
    ''' </summary>
    Public Function updateRgsRecord(ByVal rgsId As Integer, ByVal name As String, ByVal desc As String, ByVal gcMul As Integer) As Boolean
        Dim result As Boolean = True
        Dim rowFilter As String = "RunGrowthScenarioID = " & rgsId
        Dim tblName As String = "tblRunGrowthScenario"
        Try
            Dim filterRows() As DataRow = dataSet.Tables(tblName).Select(rowFilter)
            Dim row As DataRow = filterRows(0)
            Dim oldName As String = CStr(row(1))
            Dim oldDesc As String = CStr(row(2))
            Dim oldGcMul As Integer = CInt(row(3))

            row(1) = name
            row(2) = desc
            row(3) = gcMul

            If Not Me.commitTable(tblName) Then
                row(1) = oldName
                row(2) = oldDesc
                row(3) = oldGcMul
                result = False
            End If

        Catch exp As Exception
            result = False
        End Try
        Return result
    End Function

    Public Function updateSgsRecord(ByVal sgsId As Integer, ByVal spuGrpId As Integer, ByVal name As String, _
                                        ByVal desc As String) As Boolean
        Dim result As Boolean = True
        Dim tblName As String = "tblSPUGroupGrowthScenario"
        Dim rowFilter As String = "SPUGroupGrowthScenarioID = " & sgsId
        Try
            Dim filterRows() As DataRow = dataSet.Tables(tblName).Select(rowFilter)
            Dim row As DataRow = filterRows(0)
            Dim oldName As String = CStr(row(1))
            Dim oldDesc As String = CStr(row(2))
            Dim oldGrpId As Integer = CInt(row(3))

            ' Column 0 is written with the same ID the row was found by, so the key does not
            ' change.
            row(0) = sgsId
            row(1) = name
            row(2) = desc
            row(3) = spuGrpId

            If Not Me.commitTable(tblName) Then
                row(1) = oldName
                row(2) = oldDesc
                row(3) = oldGrpId
                result = False
            End If
        Catch exp As Exception
            result = False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Must run once, after tblClassifiers is loaded: the classifier columns are fixed here, and a
    ''' second call fails because tables with these names already exist. tblQueryResult starts with
    ''' no columns; Fill creates them from the query.
    ''' </summary>
    Public Sub addSpecialTable()
        _dbDs.Tables.Add(New DataTable("tblGcClassifier"))
        Me.addColumnHeader(_dbDs.Tables("tblGcClassifier"), Me.getsAllClassifierNames())

        _dbDs.Tables.Add(New DataTable("tblQueryResult"))
    End Sub

    ''' <summary>
    ''' Finds the SPUs of the added scenario's SPU group in tblSPUGroupLookup, then marks deleted
    ''' every lookup row of lastSelectedRgsId on any of those SPUs and drops each such row's
    ''' scenario ID from appliedSgsIds. Nothing is committed here. Example: the group holds SPUs 3
    ''' and 5 and the run has scenario 8 on SPU 5; that row is deleted and 8 leaves the list, even
    ''' if scenario 8 still has rows for other SPUs.
    ''' </summary>
    Public Sub removeRgsLookupForAdding(ByRef appliedSgsIds As ArrayList, ByVal lastSelectedRgsId As Integer, _
                                        ByVal addedSgsId As Integer)
        Dim sgRow, spuRow As DataRow
        Dim rowFilter As String
        Dim sgsId, spuId As Integer
        Dim relSpuIds As New ArrayList()
        Dim tbName As String
        'Find all spu in the added sgs
        Dim spugId As Integer = CInt(DbXmlUtilities.DBUtil.getRecordFieldByKeyId(dataSet, "tblSPUGroupGrowthScenario", _
                                            addedSgsId, "SPUGroupID"))
        rowFilter = "SPUGroupID = " & spugId
        tbName = "tblSPUGroupLookup"
        Dim filterRows() As DataRow = dataSet.Tables(tbName).Select(rowFilter)
        If filterRows.Length > 0 Then
            For Each spuRow In filterRows
                spuId = CInt(spuRow("SPUID"))
                ' Each SPU is kept once, so a repeated SPUID in the group does not repeat the
                ' lookup pass.
                If Not relSpuIds.Contains(spuId) Then
                    relSpuIds.Add(spuId)
                End If
            Next
        End If

        tbName = "tblRunGrowthScenarioLookup"
        For Each spuId In relSpuIds
            rowFilter = "RunGrowthScenarioID = " & lastSelectedRgsId & " AND SPUID = " & spuId
            filterRows = dataSet.Tables(tbName).Select(rowFilter)
            For Each sgRow In filterRows
                sgsId = CInt(sgRow("SPUGroupGrowthScenarioID"))
                If appliedSgsIds.Contains(sgsId) Then
                    appliedSgsIds.Remove(sgsId)
                End If
                ' Delete only marks the row, and Select skips deleted rows by default, so a later
                ' pass for another SPU does not see it again.
                sgRow.Delete()
            Next
        Next
    End Sub

End Class
