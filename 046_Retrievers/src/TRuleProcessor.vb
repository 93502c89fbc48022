' Reads and edits transition rule scenario data. Run-level scenarios in tblRunGCTRScenario are
' linked to SPU group scenarios, SPUs, disturbance types, classifier sets and rule options through
' lookup tables. Most getters filter cached DataTables with DataTable.Select and read columns by
' position, so they depend on each table's column order. Many of them swallow errors and return
' Nothing, 0 or a partial list. Lookup inserts and deletes and the option query go straight to the
' database through OLE DB, connecting first when _dbConnected is False, so the cached tables do
' not see those changes. New scenario rows go into the DataSet first and are then passed to
' commitTable.
Imports System.Data.OleDb
Public Class TRuleProcessor
    Inherits DbProcessor
    ''' <summary>
    ''' If the base constructor left _dbDs empty, a fresh DataSet is made here. tblNames lists the
    ''' eleven tables this processor uses. selectedOptionInfo starts without columns and is filled
    ''' later by fillselectedOptionInfo. Tables.Add throws if a table of that name is already in the
    ''' set.
    ''' </summary>
    Public Sub New(Optional ByVal path As String = "")
        MyBase.New(path)
        If _dbDs Is Nothing Then
            _dbDs = New DataSet("ScenarioEditor")
        End If

        tblNames = New String() {"tblRunGCTRScenario", "tblSPUGroupTRScenario", "tblRunGCTRScenarioLookup", "tblSPUGroupTRScenarioLookup", "tblTransitionRuleOptions", "tblTransitionRuleOptionsLookup", "tblClassifierSets", "tblClassifierSetValues", "tblDisturbanceType", "tblSPUGroup", "tblSPUGroupLookup"}
        _dbDs.Tables.Add(New DataTable("selectedOptionInfo"))
    End Sub


    ''' <summary>
    ''' Turns an SPU group scenario ID into its group's SPU IDs. Column 1 of the
    ''' tblSPUGroupTRScenario row gives the group ID, then column 0 of each tblSPUGroupLookup row
    ''' for that group is collected. A missing scenario row makes Select(...)(0) throw, and the
    ''' swallowed error yields an empty list.
    ''' </summary>
    Private Function getSpuIdsForAdding(ByVal spuGrpTrId As Integer) As ArrayList
        Dim spuGrpID As Integer = 0
        Dim spuIDsForAdding As New ArrayList
        Dim SPUIDs As DataRow() = Nothing
        Dim filterstring As String
        filterstring = String.Empty
        Dim spuID As DataRow = Nothing
        filterstring = "SPUGroupTRScenarioID = " & spuGrpTrId
        Try
            ' Column 1 is converted to Integer implicitly, so a DBNull there also ends in an empty
            ' list.
            spuGrpID = dataSet.Tables("tblSPUGroupTRScenario").Select(filterstring)(0)(1)

            'Get the spu ids to add into TrsLookup.
            filterstring = "SPUGroupID = " & spuGrpID
            SPUIDs = _dbDs.Tables("tblSPUGroupLookup").Select(filterstring)
            For Each spuID In SPUIDs
                spuIDsForAdding.Add(spuID(0))
            Next

        Catch ex As Exception
        End Try
        Return spuIDsForAdding
    End Function

    ''' <summary>
    ''' Column 1 of the first matching tblRunGCTRScenario row, or Nothing when no row matches,
    ''' because the index error is swallowed.
    ''' </summary>
    Public Function getTrsNameById(ByVal trsId As Integer) As String
        Dim TrsName As String = Nothing
        Dim trsRows As DataRow()
        Dim filterstring As String
        filterstring = "RunGCTRScenarioID = " & trsId
        Try
            trsRows = _dbDs.Tables("tblRunGCTRScenario").Select(filterstring)
            TrsName = trsRows(0)(1)

        Catch ex As System.Exception
        End Try
        Return TrsName
    End Function

    ''' <summary>
    ''' Collects column 0 of each lookup row once, in first-seen order. Contains compares the boxed
    ''' values with Equals.
    ''' </summary>
    Public Function getSpuGrpTrIDsForOneTrsID(ByVal trsId As Integer) As ArrayList
        Dim SpuGrpTrIDs As New ArrayList
        Dim TrsRows As DataRow()
        Dim filterstring As String
        filterstring = "RunGCTRScenarioID = " & trsId
        Try
            TrsRows = dataSet.Tables("tblRunGCTRScenarioLookup").Select(filterstring)
            Dim Trsrow As DataRow
            For Each Trsrow In TrsRows
                If Not SpuGrpTrIDs.Contains(Trsrow(0)) Then
                    SpuGrpTrIDs.Add(Trsrow(0))
                End If
            Next
        Catch ex As System.Exception

        End Try
        Return SpuGrpTrIDs
    End Function

    ''' <summary>
    ''' Column 2 of the first matching tblSPUGroupTRScenario row, or Nothing on a miss.
    ''' </summary>
    Public Function getspuGrpTrNameById(ByVal spuGrpTrId As Integer) As String
        Dim SpuGrpTrName As String = Nothing
        Dim SpuGrpTrRows As DataRow()
        Dim filterstring As String
        filterstring = "SPUGroupTRScenarioID = " & spuGrpTrId
        Try
            SpuGrpTrRows = _dbDs.Tables("tblSPUGroupTRScenario").Select(filterstring)
            SpuGrpTrName = SpuGrpTrRows(0)(2)

        Catch ex As System.Exception
        End Try
        Return SpuGrpTrName
    End Function


    ''' <summary>
    ''' Same lookup as getspuGrpTrNameById, but reads column 3.
    ''' </summary>
    Public Function getspuGrpTrDesById(ByVal spuGrpTrId As Integer) As String
        Dim SpuGrpTrDes As String = Nothing
        Dim SpuGrpTrRows As DataRow()
        Dim filterstring As String
        filterstring = "SPUGroupTRScenarioID = " & spuGrpTrId
        Try
            SpuGrpTrRows = _dbDs.Tables("tblSPUGroupTRScenario").Select(filterstring)
            SpuGrpTrDes = SpuGrpTrRows(0)(3)

        Catch ex As System.Exception
        End Try
        Return SpuGrpTrDes
    End Function

    ''' <summary>
    ''' Same lookup as getTrsNameById, but reads column 2.
    ''' </summary>
    Public Function getTrsDesById(ByVal trsId As Integer) As String
        Dim TrsDis As String = Nothing
        Dim trsRows As DataRow()
        Dim filterstring As String
        filterstring = "RunGCTRScenarioID = " & trsId
        Try
            trsRows = _dbDs.Tables("tblRunGCTRScenario").Select(filterstring)
            TrsDis = trsRows(0)(2)

        Catch ex As System.Exception
        End Try
        Return TrsDis
    End Function

    ''' <summary>
    ''' No Try here, so a missing table or a DBNull in column 0 throws to the caller. IDs come out
    ''' in the table's row order.
    ''' </summary>
    Public Function getAllSpuGrpTrIDs() As ArrayList
        Dim SpuGrpTrIDs As New ArrayList
        Dim spuGrpTrID As DataRow
        For Each spuGrpTrID In _dbDs.Tables("tblSPUGroupTRScenario").Rows
            SpuGrpTrIDs.Add(CInt(spuGrpTrID(0)))
        Next
        Return SpuGrpTrIDs
    End Function
    ''' <summary>
    ''' Reads column 1 of the same lookup rows as getSpuGrpTrIDsForOneTrsID, converts it to Integer
    ''' and keeps duplicates.
    ''' </summary>
    Public Function getSpuIdsForOneTrsId(ByVal trsId As Integer) As ArrayList
        Dim spuIDArray As New ArrayList
        Dim TrsRows As DataRow()
        Dim filterstring As String
        filterstring = "RunGCTRScenarioID = " & trsId
        Try
            TrsRows = dataSet.Tables("tblRunGCTRScenarioLookup").Select(filterstring)
            Dim Trsrow As DataRow
            For Each Trsrow In TrsRows
                ' CInt throws on DBNull. The catch then returns only the IDs read before that row.
                spuIDArray.Add(CInt(Trsrow(1)))
            Next

        Catch ex As System.Exception

        End Try
        Return spuIDArray
    End Function
    ''' <summary>
    ''' Takes column 0 of the first lookup row in Select's order. With no row, TrsRows(0) throws to
    ''' the caller.
    ''' </summary>
    Public Function getSpuGrpTrIdByTrsId(ByVal trsId As Integer) As Integer
        Dim SpuGrpTrId As Integer
        Dim TrsRows As DataRow()
        Dim filterstring As String
        filterstring = "RunGCTRScenarioID = " & trsId
        TrsRows = dataSet.Tables("tblRunGCTRScenarioLookup").Select(filterstring)
        SpuGrpTrId = CInt(TrsRows(0)(0))

        Return SpuGrpTrId
    End Function
    ''' <summary>
    ''' Gives the zero-based position, in tblDisturbanceType row order, of the disturbance type
    ''' linked to the scenario. Example: rows with IDs 5, 7 and 9 and a linked ID of 7 give 1. A
    ''' linked ID of 8 matches nothing, so the loop runs out and returns the row count, 3.
    ''' </summary>
    Public Function determineDTIndex(ByVal spuGrpTrId As Integer) As Integer
        Dim spuGrpDtId As Integer = getSpuGrpDtId(spuGrpTrId)
        Dim index As Integer
        index = 0
        Dim disturbTypeList As DataRowCollection
        disturbTypeList = dataSet.Tables("tblDisturbanceType").Rows
        Dim DisturbTypeIds As IEnumerator
        DisturbTypeIds = disturbTypeList.GetEnumerator
        Dim disturbTypeId As DataRow
        disturbTypeId = Nothing
        While DisturbTypeIds.MoveNext
            disturbTypeId = DisturbTypeIds.Current
            If CInt(disturbTypeId(0)) = spuGrpDtId Then
                Exit While
            End If
            index = index + 1
        End While
        Return index
    End Function

    ''' <summary>
    ''' Column 2 of the first lookup row for the scenario. With no lookup rows this throws, and
    ''' determineDTIndex passes the error on.
    ''' </summary>
    Public Function getSpuGrpDtId(ByVal spuGrpTrId As Integer) As Integer
        Dim SpuGrpDtId As Integer
        Dim TrsRows As DataRow()
        Dim filterstring As String
        filterstring = "SPUGroupTRScenarioID = " & spuGrpTrId
        TrsRows = dataSet.Tables("tblSPUGroupTRScenarioLookup").Select(filterstring)
        SpuGrpDtId = CInt(TrsRows(0)(2))

        Return SpuGrpDtId
    End Function

    ''' <summary>
    ''' Same read as getspuGrpTrDesById, but through dataSet. The table name differs in case, and
    ''' DataTableCollection falls back to a case-insensitive match when there is no exact one. Any
    ''' error returns Nothing.
    ''' </summary>
    Public Function getSpuGrpTrDes(ByVal spuGrpTrId As Integer) As String
        Dim SpuGrpTrDes As String
        Dim TrsRows As DataRow()
        Dim filterstring As String
        filterstring = "SPUGroupTRScenarioID = " & spuGrpTrId
        Try
            TrsRows = dataSet.Tables("tblSpuGroupTRScenario").Select(filterstring)
            SpuGrpTrDes = TrsRows(0)(3)

        Catch ex As System.Exception
        End Try
        Return SpuGrpTrDes
    End Function

    ''' <summary>
    ''' OLE DB ignores parameter names and binds by position, so the AddWithValue order must follow
    ''' the order of the "?" marks. Any error is passed on to the caller.
    ''' </summary>
    Public Sub updateTrsLookupForRmvSpuGrpTr(ByVal trsId As Integer, ByVal spuGrpId As Integer)
        Dim tmprm As String = "DELETE FROM tblRunGCTRScenarioLookup WHERE RunGCTRScenarioID = ? AND SPUGroupTRScenarioID = ?"
        ' Connects only when not flagged as connected. The Finally closes the connection and
        ' clears the flag, so every call starts over with connectDatabase.
        If Not _dbConnected Then Me.connectDatabase(_dbPath)
        Try
            Me._dbConnection.Open()
            Dim cmdtmp As OleDbCommand = New OleDbCommand(tmprm, Me._dbConnection)
            ' spuGrpId is bound to SPUGroupTRScenarioID, so callers must pass an SPU group
            ' scenario ID.
            cmdtmp.Parameters.AddWithValue("@RunGCTRScenarioID", trsId)
            cmdtmp.Parameters.AddWithValue("@SPUGroupTRScenarioID", spuGrpId)
            cmdtmp.ExecuteNonQuery()
        Catch ex As Exception
            Throw
        Finally
            If _dbConnection IsNot Nothing Then _dbConnection.Close()
            _dbConnected = False
        End Try

    End Sub

    ''' <summary>
    ''' Adds one lookup row per SPU of the scenario's group, found by getSpuIdsForAdding with
    ''' spuGrpId as the scenario ID. Each row is a separate INSERT with no transaction, so a failure
    ''' part way keeps the earlier rows before the error is rethrown. An empty SPU list only opens
    ''' and closes the connection.
    ''' </summary>
    Public Sub updateTrsLookupForAddSpuGrpTr(ByVal trsId As Integer, ByVal spuGrpId As Integer)
        Dim tmpadd As String
        Dim spuIdsForAdding As ArrayList = Me.getSpuIdsForAdding(spuGrpId)
        Dim spuId As Integer = 0
        tmpadd = Nothing
        If Not _dbConnected Then Me.connectDatabase(_dbPath)
        Try
            Me._dbConnection.Open()
            For Each spuId In spuIdsForAdding
                ' The INSERT has no column list, so the values must follow the table's column
                ' order: scenario ID, SPU ID, then run scenario ID, as the getters read them. The
                ' AddWithValue calls keep that order.
                tmpadd = "INSERT INTO tblRunGCTRScenarioLookup VALUES ( ?, ?, ?)"
                Dim cmdtmp As OleDbCommand = New OleDbCommand(tmpadd, Me._dbConnection)
                cmdtmp.Parameters.AddWithValue("@SPUGroupTRScenarioID", spuGrpId)
                cmdtmp.Parameters.AddWithValue("@SPUID", spuId)
                cmdtmp.Parameters.AddWithValue("@RunGCTRScenarioID", trsId)
                cmdtmp.ExecuteNonQuery()
            Next
        Catch ex As Exception
            Throw
        Finally
            If _dbConnection IsNot Nothing Then _dbConnection.Close()
            _dbConnected = False
        End Try

    End Sub

    ''' <summary>
    ''' Returns column 0 of the row at position index among the lookup rows for the TRS. Rows repeat
    ''' the same ID once per SPU, so index counts rows, duplicates included, not the distinct IDs
    ''' from getSpuGrpTrIDsForOneTrsID. An out-of-range index is swallowed and returns 0.
    ''' </summary>
    Public Function findRighSpuGrpTrId(ByVal parentTrsId As Integer, ByVal index As Integer) As Integer
        Dim SpuGrpTrId As Integer
        Dim SpuGrpTrIds As DataRow()
        Dim filterstring As String
        filterstring = "RunGCTRScenarioID = " & parentTrsId
        Try
            SpuGrpTrIds = dataSet.Tables("tblRunGCTRScenarioLookup").Select(filterstring)
            SpuGrpTrId = CInt(SpuGrpTrIds(index)(0))

        Catch ex As System.Exception
        End Try
        Return SpuGrpTrId
    End Function

    ''' <summary>
    ''' Column 1, the SPU group ID, of the scenario row, or 0 when no row matches.
    ''' </summary>
    Public Function getSpuGrpIdBySpuGrpTrId(ByVal spuGrpTrId As Integer) As Integer
        Dim SpuGrpId As Integer
        Dim SpuGrpTrIds As DataRow()
        Dim filterstring As String
        filterstring = "SPUGroupTRScenarioID = " & spuGrpTrId
        Try
            SpuGrpTrIds = dataSet.Tables("tblSPUGroupTRScenario").Select(filterstring)
            SpuGrpId = SpuGrpTrIds(0)(1)

        Catch ex As System.Exception
        End Try
        Return SpuGrpId
    End Function

    ''' <summary>
    ''' Collects the distinct column-2 disturbance type IDs in first-seen order. Contains compares
    ''' boxed Integers by value, so repeats are dropped. An error leaves a partial list.
    ''' </summary>
    Public Function getDistTypeIdsBySpuGrpTrId(ByVal spuGrpTrId As Integer) As ArrayList
        Dim dtIdArray As New ArrayList
        Dim dtId As Integer
        Dim SpuGrpTrRows As DataRow()
        Dim filterstring As String
        filterstring = "SPUGroupTRScenarioID = " & spuGrpTrId
        Try
            SpuGrpTrRows = dataSet.Tables("tblSPUGroupTRScenarioLookup").Select(filterstring)
            For Each row As DataRow In SpuGrpTrRows
                dtId = CInt(row(2))
                If Not dtIdArray.Contains(dtId) Then
                    dtIdArray.Add(dtId)
                End If
            Next
        Catch ex As System.Exception
        End Try
        Return dtIdArray
    End Function

    ''' <summary>
    ''' No Try here, so an unknown DistTypeID throws instead of returning Nothing.
    ''' </summary>
    Public Function getDistTypeNameById(ByVal distTypeId As Integer) As String

        Dim distTypeName As String
        Dim distTypeRows As DataRow()
        Dim filterstring As String
        filterstring = "DistTypeID = " & distTypeId
        distTypeRows = _dbDs.Tables("tblDisturbanceType").Select(filterstring)
        distTypeName = distTypeRows(0)(1)
        Return distTypeName
    End Function

    ''' <summary>
    ''' Collects column 1 of every lookup row matching both the scenario and the disturbance type,
    ''' with duplicates kept. An error leaves whatever was read so far.
    ''' </summary>
    Public Function getClassiferSetIDs(ByVal spuGrpTrId As Integer, ByVal distTypeId As Integer) As ArrayList

        Dim ctySets As New ArrayList
        Dim ctySetId As Integer
        Try
            Dim setIdRows As DataRow()
            Dim filterstring As String = "SPUGroupTRScenarioID = " & spuGrpTrId & " AND DistTypeID = " & distTypeId
            setIdRows = _dbDs.Tables("tblSPUGroupTRScenarioLookup").Select(filterstring)
            For Each row As DataRow In setIdRows
                ctySetId = CInt(row(1))
                ctySets.Add(ctySetId)
            Next

        Catch ex As System.Exception
        End Try
        Return ctySets
    End Function

    ''' <summary>
    ''' Column 1 of the first tblClassifierSets row for the set, or Nothing on a miss.
    ''' </summary>
    Public Function getForestTypeNameBySetId(ByVal setId As Integer) As String
        Dim forNameRows As DataRow()
        Dim forestTypeName As String
        Dim filterstring As String
        filterstring = "ClassifierSetID = " & setId
        Try
            forestTypeName = _dbDs.Tables("tblClassifierSets").Select(filterstring)(0)(1)
        Catch ex As System.Exception
        End Try
        Return forestTypeName
    End Function

    ''' <summary>
    ''' Works in two steps. First the option ID is read from column 3 of the cached lookup row
    ''' matching all three keys. Then the tblTransitionRuleOptionsLookup rows for that option are
    ''' loaded into selectedOptionInfo. If no cached row matches, selectedOptionID stays 0 and the
    ''' query still runs with 0.
    ''' </summary>
    Public Sub fillselectedOptionInfo(ByVal spuGrpTrId As Integer, ByVal setId As Integer, ByVal distTypeId As Integer)
        Dim selectedOptionIDrows As DataRow()
        Dim filterstring As String = "SPUGroupTRScenarioID = " & spuGrpTrId & " AND ClassifierSetID = " & setId & " AND DistTypeID = " & distTypeId
        Dim selectedOptionID As Integer
        Try

            selectedOptionIDrows = _dbDs.Tables("tblSPUGroupTRScenarioLookup").Select(filterstring)
            selectedOptionID = CInt(selectedOptionIDrows(0)(3))

        Catch ex As System.Exception
        End Try
        filterstring = "SELECT ClassifierSetID, OptionNumber, Proportion, ManagementTypeID, RegenDelay  FROM tblTransitionRuleOptionsLookup  WHERE OptionID = ?"
        If Not _dbConnected Then Me.connectDatabase(_dbPath)
        Try
            Me._dbConnection.Open()
            Dim cmdtmp As OleDbCommand = New OleDbCommand(filterstring, Me._dbConnection)
            cmdtmp.Parameters.AddWithValue("@OptionID", selectedOptionID)
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(cmdtmp)
            ' Clearing first keeps Fill from appending to the previous selection's rows. Any later
            ' failure is swallowed and can leave the table empty.
            Me._dbDs.Tables("selectedOptionInfo").Clear()
            da.Fill(_dbDs, "selectedOptionInfo")
        Catch ex As Exception
        Finally
            ' Unlike the update methods, this does not reset _dbConnected.
            If _dbConnection IsNot Nothing Then _dbConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the row to the DataSet, then hands the table to commitTable. Errors are swallowed: if
    ''' Rows.Add fails, nothing is committed and the caller is not told.
    ''' </summary>
    Public Sub insertsNewTrsRecord(ByVal addedTrsId As Integer, ByVal txtTRName As String, ByVal txtTRDesc As String)
        Dim trsRecord As DataRow
        Dim trsTlbName As String = "tblRunGCTRScenario"
        Try
            trsRecord = dataSet.Tables(trsTlbName).NewRow
            trsRecord(0) = addedTrsId
            trsRecord(1) = txtTRName
            trsRecord(2) = txtTRDesc
            dataSet.Tables(trsTlbName).Rows.Add(trsRecord)
            commitTable(trsTlbName)
        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for tblSPUGroupTRScenario. Values go in by position (ID, SPU group ID, name,
    ''' description), matching the positions the getters read.
    ''' </summary>
    Public Sub insertsNewSpuGrpTrRecord(ByVal addedSpuGrpTrId As Integer, ByVal spuGrpId As Integer, ByVal txtName As String, ByVal txtTRDesc As String)
        Dim spuGrpTrRecord As DataRow = Nothing
        Dim spuGrpTrName As String = "tblSPUGroupTRScenario"
        Try
            spuGrpTrRecord = dataSet.Tables(spuGrpTrName).NewRow
            spuGrpTrRecord(0) = addedSpuGrpTrId
            spuGrpTrRecord(1) = spuGrpId
            spuGrpTrRecord(2) = txtName
            spuGrpTrRecord(3) = txtTRDesc
            dataSet.Tables(spuGrpTrName).Rows.Add(spuGrpTrRecord)
            commitTable(spuGrpTrName)
        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' index is a position in tblSPUGroup's current row order. An index out of range throws to the
    ''' caller.
    ''' </summary>
    Public Function getSpuGrpIdBySelection(ByVal index As Integer) As Integer
        Dim SpuGrpId As Integer = 0
        SpuGrpId = _dbDs.Tables("tblSPUGroup").Rows(index)(0)
        Return SpuGrpId
    End Function

End Class
