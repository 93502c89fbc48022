' Queries and edits disturbance scenario tables held in ADO.NET DataSets: run disturbance scenario
' records, a lookup table whose rows tie a run scenario ID to a DistTypeID, an SPU ID and a
' disturbance group scenario ID, the disturbance group scenario table and the SPU group TR
' scenario table. Read methods build a DataTable.Select filter from integer IDs, copy one column
' of the matching rows into an ArrayList, usually skipping repeats, and swallow exceptions so
' callers get an empty or partial list. Category-based reads first call mapDistTypeFromDeafult to
' turn a category constant into DistTypeID values and OR them into the filter. Write methods
' change or add a row and call commitTable for that table. When it reports failure they put the
' old values back or delete the new row, and return False. Most reads go through _dbDs, while
' writes, the lookup removal and the type mapping go through dataSet.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data

Public Class DisturbanceProcessor
    Inherits Retrievers.DbProcessor

    Public Sub New(ByVal path As String)
        MyBase.New(path)

        ' The base constructor runs first. An empty DataSet named ScenarioEditor is created only
        ' when _dbDs is still unset afterwards, so an existing one is kept.
        If _dbDs Is Nothing Then
            _dbDs = New DataSet("ScenarioEditor")
        End If
        ' tblNames is assigned only after MyBase.New returns, so the base constructor cannot see
        ' these eight names.
        tblNames = New String() {"tblDM", "tblSPUGroup", "tblSPUGroupLookup", "tblDisturbanceType", _
                                 "tblRunDisturbanceScenario", "tblRunDisturbanceScenarioLookup", _
                                 "tblDisturbanceGroupScenario", "tblSPUGroupTRScenario"}

    End Sub

    ''' <summary>
    ''' Removes every lookup row that pairs this run scenario with this disturbance group scenario.
    ''' It returns True only when each deletion was committed.
    ''' </summary>
    Public Function updateRdsLookupForRmv(ByVal rdsId As Integer, ByVal dgsId As Integer) As Boolean
        Dim isUpdated As Boolean = True
        Dim tblName As String = DbXmlUtilities.DBName.TBL_RUN_DIST_SCENARIO_LOOKUP
        Dim str As String = "RunDisturbanceScenarioID = " & rdsId & " AND " & _
                            "DisturbanceGroupScenarioID = " & dgsId
        Try
            Dim rows() As DataRow = dataSet.Tables(tblName).Select(str)
            ' A Boolean function returning Nothing yields False, so the absence of matching rows
            ' is reported the same way as a failure.
            If rows.Length = 0 Then Return Nothing
            Dim r As DataRow = Nothing
            ' Each row is deleted and committed on its own. A failed commit restores only that row
            ' with RejectChanges and the loop moves on, so rows already committed stay removed.
            For Each r In rows
                r.Delete()
                If Not commitTable(tblName) Then
                    r.RejectChanges()
                    isUpdated = False
                End If
            Next
        Catch ex As Exception
            isUpdated = False
        End Try
        Return isUpdated
    End Function

    ''' <summary>
    ''' Collects column 0 of every row without removing repeats. An exception, such as a missing
    ''' table or a non-numeric value, ends the loop and returns the IDs read so far.
    ''' </summary>
    Public Function getAllRdsIds() As ArrayList
        Dim myIds As New ArrayList
        Dim rdsId As Integer
        Try
            Dim row As DataRow
            For Each row In _dbDs.Tables(DbXmlUtilities.DBName.TBL_RUN_DIST_MAN_SCENARIO).Rows
                rdsId = CInt(row(0))
                myIds.Add(rdsId)
            Next
        Catch ex As Exception
        End Try
        Return myIds
    End Function

    ''' <summary>
    ''' Column 0 of the lookup table holds the run scenario ID, matching the layout written by
    ''' insertRdsLookupByAddingDgs. One entry is added per matching row, so a scenario linked
    ''' through several SPUs appears several times.
    ''' </summary>
    Public Function getAllRdsIdsByDtId(ByVal dtId As Integer) As ArrayList
        Dim myKeys As New ArrayList
        Dim tblRowRds As DataRow
        Dim tblRows() As DataRow
        Dim str As String
        Dim key As Integer
        Dim tblType As String = DbXmlUtilities.DBName.TBL_RUN_DIST_SCENARIO_LOOKUP
        str = "DistTypeID = " & dtId

        Try
            tblRows = _dbDs.Tables(tblType).Select(str)
            For Each tblRowRds In tblRows
                key = CInt(tblRowRds(0))
                myKeys.Add(key)
            Next
        Catch ex As Exception
        End Try
        Return myKeys
    End Function

    ''' <summary>
    ''' Returns the distinct SPU IDs (lookup column 2) linked to the run scenario through any
    ''' DistTypeID in the given category.
    ''' </summary>
    Public Function getRdsSpuIdsByRdsAndDt(ByVal rdsId As Integer, ByVal dtKinds As String) As ArrayList
        Dim myIds As New ArrayList
        Dim dtIds As ArrayList
        Dim str As String
        Dim i As Integer
        Dim spuId As Integer

        ' For rdsId 5 and type IDs 3 and 4, the loop builds "RunDisturbanceScenarioID = 5 AND (
        ' DistTypeID = 3 OR DistTypeID = 4 OR".
        str = "RunDisturbanceScenarioID = " & rdsId & " AND ("
        dtIds = mapDistTypeFromDeafult(dtKinds)

        For i = 0 To dtIds.Count - 1
            str = str & " DistTypeID = " & CInt(dtIds(i)) & " OR"
        Next
        ' Cutting at the last space drops the trailing " OR", which gives "... DistTypeID = 4)".
        ' With no type IDs, the cut is made before "(" and leaves "... AND)". Select rejects that,
        ' and the catch returns an empty list.
        str = str.Substring(0, str.LastIndexOf(" ")) & ")"
        spuId = 0
        Try
            Dim rows() As DataRow = _dbDs.Tables(DbXmlUtilities.DBName.TBL_RUN_DIST_SCENARIO_LOOKUP).Select(str)
            For Each row As DataRow In rows
                spuId = CInt(row(2))
                If Not myIds.Contains(spuId) Then
                    myIds.Add(spuId)
                End If
            Next

        Catch ex As Exception
        End Try
        Return myIds
    End Function

    ''' <summary>
    ''' Maps a category constant to the DistTypeID values of every row in the disturbance type table
    ''' whose DefaultDistTypeID is in that category's fixed set.
    ''' </summary>
    Public Function mapDistTypeFromDeafult(ByVal distKinds As String) As ArrayList
        Dim dtIds As New ArrayList
        Dim dtId As Integer
        Dim rows() As DataRow
        Dim tblName As String = DbXmlUtilities.DBName.TBL_DIST_TYPE
        Dim filter As String = Nothing

        ' A value that matches no case leaves filter as Nothing, and Select with a null filter
        ' returns every row. An unknown category therefore yields every DistTypeID.
        Select Case distKinds
            Case DbXmlUtilities.DBName.LAND_USE_CHANGE
                filter = "DefaultDistTypeID = 7 OR DefaultDistTypeID = 8"
            Case DbXmlUtilities.DBName.MANAGEMENT
                filter = "DefaultDistTypeID = 3 OR DefaultDistTypeID = 4 OR " & _
                         "DefaultDistTypeID = 5 OR DefaultDistTypeID = 6 OR DefaultDistTypeID = 10"
            Case DbXmlUtilities.DBName.NATURAL_DISTURBANCE
                filter = "DefaultDistTypeID = 1 OR DefaultDistTypeID = 2 OR DefaultDistTypeID = 11"
            Case DbXmlUtilities.DBName.OTHER
                filter = "DefaultDistTypeID = 0 OR DefaultDistTypeID = 9"
        End Select
        ' There is no Try here, so a missing table propagates an exception. Callers invoke this
        ' method outside their own Try blocks, so the exception escapes them too.
        rows = dataSet.Tables(tblName).Select(filter)
        If rows.Length > 0 Then
            For Each row As DataRow In rows
                ' The returned values are the table's own DistTypeID values, not the
                ' DefaultDistTypeID values used in the filter.
                dtId = CInt(row("DistTypeID"))
                dtIds.Add(dtId)
            Next
        End If

        Return dtIds
    End Function

    ''' <summary>
    ''' Returns the distinct disturbance group scenario IDs applied to the run scenario for exactly
    ''' one disturbance type.
    ''' </summary>
    Public Function getAppDgsIdsByRdsIdAndDtId(ByVal rdsId As Integer, ByVal dtId As Integer) As ArrayList
        Dim dgsId As Integer
        Dim appIds As New ArrayList
        Dim rows() As DataRow

        Dim str As String = "RunDisturbanceScenarioID = " & rdsId & " AND " & _
                            "DistTypeID = " & dtId
        Dim tblName As String = DbXmlUtilities.DBName.TBL_RUN_DIST_SCENARIO_LOOKUP

        Try
            rows = _dbDs.Tables(tblName).Select(str)
            For Each row As DataRow In rows
                ' Lookup column 3 holds the disturbance group scenario ID.
                dgsId = CInt(row(3))
                If Not appIds.Contains(dgsId) Then
                    appIds.Add(dgsId)
                End If
            Next
        Catch ex As Exception
        End Try
        Return appIds

    End Function

    ''' <summary>
    ''' Returns the intersection of two sets. The first holds the group scenarios applied to the run
    ''' scenario for this type. The second holds the group scenarios defined for this SPU group and
    ''' type. For example, applied {4, 7, 9} and defined {7, 9, 12} give {7, 9}.
    ''' </summary>
    Public Function getAppDgsIdsByRdsDtAndSpuGrpIds(ByVal rdsId As Integer, ByVal dtId As Integer, ByVal spuGrpId As Integer) As ArrayList
        Dim dgsId As Integer
        Dim appIds As New ArrayList
        Dim availIds As ArrayList
        Dim appList As New ArrayList
        Dim rows() As DataRow
        Dim str As String = "RunDisturbanceScenarioID = " & rdsId & " AND " & _
                            "DistTypeID = " & dtId
        Dim tblName As String = DbXmlUtilities.DBName.TBL_RUN_DIST_SCENARIO_LOOKUP
        Try
            rows = _dbDs.Tables(tblName).Select(str)
            For Each row As DataRow In rows
                dgsId = CInt(row(3))
                If Not appList.Contains(dgsId) Then
                    appList.Add(dgsId)
                End If
            Next
        Catch ex As Exception
        End Try
        ' This query runs even if the first one failed. In that case appList is empty, so the
        ' result is empty too.
        availIds = New ArrayList
        str = "SPUGroupID = " & spuGrpId & " AND " & _
                    "DistTypeID = " & dtId
        tblName = DbXmlUtilities.DBName.TBL_DIST_GROUP_SCENARIO
        Try
            rows = _dbDs.Tables(tblName).Select(str)
            For Each row As DataRow In rows
                dgsId = CInt(row(0))
                If Not availIds.Contains(dgsId) Then
                    availIds.Add(dgsId)
                End If
            Next
        Catch ex As Exception
        End Try

        ' The result keeps the order of the disturbance group scenario table's matches, not the
        ' lookup table's order.
        For Each dgsId In availIds
            If appList.Contains(dgsId) Then
                If Not appIds.Contains(dgsId) Then
                    appIds.Add(dgsId)
                End If
            End If
        Next
        Return appIds
    End Function


    ''' <summary>
    ''' Works like getAppDgsIdsByRdsDtAndSpuGrpIds, but ignores the disturbance type on both sides
    ''' of the intersection.
    ''' </summary>
    Public Function getAppDgsIdsByRdsAndSpuGrpId(ByVal rdsId As Integer, ByVal spuGrpId As Integer) As ArrayList
        Dim dgsId As Integer
        Dim appIds As New ArrayList
        Dim appList As New ArrayList
        Dim availIds As ArrayList
        Dim rows() As DataRow
        Dim str As String = "RunDisturbanceScenarioID = " & rdsId
        Dim tblName As String = DbXmlUtilities.DBName.TBL_RUN_DIST_SCENARIO_LOOKUP
        Try
            rows = _dbDs.Tables(tblName).Select(str)
            For Each row As DataRow In rows
                dgsId = CInt(row(3))
                If Not appList.Contains(dgsId) Then
                    appList.Add(dgsId)
                End If
            Next
        Catch ex As Exception
        End Try
        availIds = New ArrayList
        str = "SPUGroupID = " & spuGrpId
        tblName = DbXmlUtilities.DBName.TBL_DIST_GROUP_SCENARIO
        Try
            rows = _dbDs.Tables(tblName).Select(str)
            For Each row As DataRow In rows
                dgsId = CInt(row(0))
                ' Repeats are not filtered here. The containment check in the final loop keeps
                ' them out of the result.
                availIds.Add(dgsId)
            Next
        Catch ex As Exception
        End Try

        For Each dgsId In availIds
            If appList.Contains(dgsId) Then
                If Not appIds.Contains(dgsId) Then
                    appIds.Add(dgsId)
                End If
            End If
        Next
        Return appIds
    End Function

    ''' <summary>
    ''' Returns the distinct disturbance group scenario IDs (column 0) defined for one SPU group and
    ''' one disturbance type, whether or not any run scenario uses them.
    ''' </summary>
    Public Function getAvaDgsIdsBySpuGrpIds(ByVal dtId As Integer, ByVal spuGrpId As Integer) As ArrayList
        Dim dgsId As Integer
        Dim availIds As New ArrayList
        Dim rows() As DataRow
        Dim str As String = "SPUGroupID = " & spuGrpId & " AND " & _
                               "DistTypeID = " & dtId
        Dim tblName As String = DbXmlUtilities.DBName.TBL_DIST_GROUP_SCENARIO
        Try
            rows = _dbDs.Tables(tblName).Select(str)
            For Each row As DataRow In rows
                dgsId = CInt(row(0))
                If Not availIds.Contains(dgsId) Then
                    availIds.Add(dgsId)
                End If
            Next
        Catch ex As Exception
        End Try

        Return availIds
    End Function

    ''' <summary>
    ''' Returns column 1, the DistTypeID, of the first lookup row for the run scenario. It returns 0
    ''' when no row matches or the query fails, and the row order is whatever Select yields.
    ''' </summary>
    Public Function getFirstMatchDtIdByRdsId(ByVal rdsId As Integer) As Integer
        Dim rdsIndex As Integer = 0
        Dim rows As DataRow()
        Dim str As String = "RunDisturbanceScenarioID = " & rdsId
        Dim tblName As String = DbXmlUtilities.DBName.TBL_RUN_DIST_SCENARIO_LOOKUP
        Try
            rows = _dbDs.Tables(tblName).Select(str)
            If rows.Length > 0 Then
                rdsIndex = CInt(rows(0)(1))
            End If
        Catch ex As Exception
        End Try
        Return rdsIndex
    End Function

    ''' <summary>
    ''' Has the same filter and column as getAppDgsIdsByRdsAndCategory, but returns Nothing instead
    ''' of an empty list when the filter matches no rows.
    ''' </summary>
    Public Function getDgsIdsForOneRdsIdByDt(ByVal rdsId As Integer, ByVal dtKinds As String) As ArrayList
        Dim dgsIds As New ArrayList
        Dim str As String
        Dim availIds As ArrayList
        Dim i As Integer
        Dim dgsId As Integer

        str = "RunDisturbanceScenarioID = " & rdsId & " AND ("
        availIds = mapDistTypeFromDeafult(dtKinds)

        For i = 0 To availIds.Count - 1
            str = str & " DistTypeID = " & CInt(availIds(i)) & " OR"
        Next
        str = str.Substring(0, str.LastIndexOf(" ")) & ")"
        Try
            Dim rows() As DataRow = _dbDs.Tables(DbXmlUtilities.DBName.TBL_RUN_DIST_SCENARIO_LOOKUP).Select(str)

            ' This early return is reached only with a valid filter. An empty category makes
            ' Select throw first, and that path returns an empty list.
            If rows.Length = 0 Then Return Nothing
            For Each row As DataRow In rows
                dgsId = CInt(row(3))
                If Not dgsIds.Contains(dgsId) Then
                    dgsIds.Add(dgsId)
                End If
            Next
        Catch ex As Exception
            ' No-Op
        End Try
        Return dgsIds
    End Function

    ''' <summary>
    ''' Returns the distinct disturbance group scenario IDs from every lookup row of the run
    ''' scenario, across all disturbance types.
    ''' </summary>
    Public Function getAppModulesByRdsIdOnly(ByVal rdsId As Integer) As ArrayList
        Dim appIds As New ArrayList
        Dim dgsId As Integer
        Dim tblName As String = DbXmlUtilities.DBName.TBL_RUN_DIST_SCENARIO_LOOKUP
        Dim str As String = "RunDisturbanceScenarioID = " & rdsId
        Try
            Dim rows() As DataRow = _dbDs.Tables(tblName).Select(str)
            For Each row As DataRow In rows
                dgsId = CInt(row(3))
                If Not appIds.Contains(dgsId) Then
                    appIds.Add(dgsId)
                End If
            Next
        Catch ex As Exception
        End Try
        Return appIds
    End Function

    ''' <summary>
    ''' Returns the distinct disturbance group scenario IDs applied to the run scenario under any
    ''' DistTypeID of the category. It returns an empty list when nothing matches or the filter
    ''' cannot be built.
    ''' </summary>
    Public Function getAppDgsIdsByRdsAndCategory(ByVal rdsId As Integer, ByVal dtKinds As String) As ArrayList
        Dim appIds As New ArrayList
        Dim dgsId As Integer
        Dim dtIds As ArrayList
        Dim str As String
        Dim i As Integer

        str = "RunDisturbanceScenarioID = " & rdsId & " AND ("
        dtIds = mapDistTypeFromDeafult(dtKinds)

        For i = 0 To dtIds.Count - 1
            str = str & " DistTypeID = " & CInt(dtIds(i)) & " OR"
        Next
        str = str.Substring(0, str.LastIndexOf(" ")) & ")"


        Try
            Dim tblName As String = DbXmlUtilities.DBName.TBL_RUN_DIST_SCENARIO_LOOKUP
            Dim rows() As DataRow = _dbDs.Tables(tblName).Select(str)
            For Each row As DataRow In rows
                dgsId = CInt(row(3))
                If Not appIds.Contains(dgsId) Then
                    appIds.Add(dgsId)
                End If
            Next
        Catch ex As Exception
        End Try
        Return appIds
    End Function

    ''' <summary>
    ''' Returns the distinct disturbance group scenario IDs defined for the SPU group, across all
    ''' disturbance types.
    ''' </summary>
    Public Function getAvaDgsIdsBySpuGrpId(ByVal spuGrpId As Integer) As ArrayList
        Dim dgsId As Integer
        Dim availIds As New ArrayList
        Dim rows() As DataRow
        Dim str As String = "SPUGroupID = " & spuGrpId
        Dim tblName As String = DbXmlUtilities.DBName.TBL_DIST_GROUP_SCENARIO
        Try
            rows = _dbDs.Tables(tblName).Select(str)
            For Each row As DataRow In rows
                dgsId = CInt(row(0))
                If Not availIds.Contains(dgsId) Then
                    availIds.Add(dgsId)
                End If
            Next
        Catch ex As Exception
        End Try
        Return availIds
    End Function

    ''' <summary>
    ''' Returns the distinct disturbance group scenario IDs defined for a disturbance type, across
    ''' all SPU groups.
    ''' </summary>
    Public Function getAvaDgsIdsByDtId(ByVal dtFilter As Integer) As ArrayList
        Dim dgsId As Integer
        Dim availIds As New ArrayList
        Dim rows() As DataRow
        Dim str As String = "DistTypeId = " & dtFilter
        Dim tblName As String = DbXmlUtilities.DBName.TBL_DIST_GROUP_SCENARIO
        Try
            rows = _dbDs.Tables(tblName).Select(str)
            For Each row As DataRow In rows
                dgsId = CInt(row(0))
                If Not availIds.Contains(dgsId) Then
                    availIds.Add(dgsId)
                End If
            Next
        Catch ex As Exception
        End Try
        Return availIds
    End Function

    ''' <summary>
    ''' Works like getAppDgsIdsByRdsAndCategory, but reads the ID by column name rather than by
    ''' position 3.
    ''' </summary>
    Public Function getDgsIdsForOneRdsIdByDtKind(ByVal rdsId As Integer, ByVal dtKinds As String) As ArrayList
        Dim dgsIds As New ArrayList
        Dim dgsId As Integer
        Dim str As String
        Dim dtIds As ArrayList
        Dim i As Integer

        str = "RunDisturbanceScenarioID = " & rdsId & " AND ("
        dtIds = mapDistTypeFromDeafult(dtKinds)

        For i = 0 To dtIds.Count - 1
            str = str & " DistTypeID = " & CInt(dtIds(i)) & " OR"
        Next
        str = str.Substring(0, str.LastIndexOf(" ")) & ")"
        Try
            Dim rows() As DataRow = _dbDs.Tables(DbXmlUtilities.DBName.TBL_RUN_DIST_SCENARIO_LOOKUP).Select(str)
            For Each row As DataRow In rows
                dgsId = CInt(row("DisturbanceGroupScenarioID"))
                If Not dgsIds.Contains(dgsId) Then
                    dgsIds.Add(dgsId)
                End If
            Next
        Catch ex As Exception
            ' No-Op
        End Try
        Return dgsIds
    End Function

    ''' <summary>
    ''' Overwrites the name, description and multiplier of an existing run scenario row. It returns
    ''' True only when the commit succeeds.
    ''' </summary>
    Public Function updateRDSRecord(ByVal rdsId As Integer, ByVal rdsName As String, _
                                       ByVal rdsDesc As String, ByVal rdsMul As Integer) As Boolean
        Dim tblName As String = "tblRunDisturbanceScenario"
        Dim str As String
        Dim oldName As String
        Dim oldDesc As String
        Dim oldFMUL As Integer
        Dim isUpdated As Boolean = True

        str = "RunDisturbanceScenarioID = " & rdsId

        Try
            ' Indexing the empty array from a non-matching Select throws, so an unknown ID returns
            ' False and changes nothing.
            Dim row As DataRow = dataSet.Tables(tblName).Select(str)(0)

            ' The old values are read before any write. A null in one of these columns makes the
            ' conversion throw, which returns False with the row still untouched.
            oldName = CStr(row(1))
            oldDesc = CStr(row(2))
            oldFMUL = CInt(row(3))

            ' Column 0 is rewritten with the same ID the filter matched, which is why the restore
            ' below skips it.
            row(0) = rdsId
            row(1) = rdsName
            row(2) = rdsDesc
            row(3) = rdsMul

            ' Restoring assigns the saved values back one by one. It does not call RejectChanges.
            If Not commitTable(tblName) Then
                isUpdated = False
                row(1) = oldName
                row(2) = oldDesc
                row(3) = oldFMUL
            End If
        Catch ex As Exception
            isUpdated = False
        End Try
        Return isUpdated
    End Function

    ''' <summary>
    ''' Column layout of the disturbance group scenario table: 0 ID, 1 name, 2 description, 3 time
    ''' step, 4 SPU group ID, 5 DistTypeID, 6 SPU group TR scenario ID.
    ''' </summary>
    Public Function updateDgsRecord(ByVal dgsId As Integer, ByVal spuGrpId As Integer, _
                            ByVal dtId As Integer, ByVal name As String, _
                            ByVal desc As String, ByVal tss As Integer, _
                            ByVal spuTrId As Integer) As Boolean
        Dim tblName As String = "tblDisturbanceGroupScenario"
        Dim str As String

        Dim oldTS As Integer
        Dim oldSPUID As Integer
        Dim olddtId As Integer
        Dim oldSPUTrID As Integer
        Dim oldName As String
        Dim oldDesc As String
        Dim isUpdated As Boolean = True

        str = "DisturbanceGroupScenarioID = " & dgsId

        Try
            ' A missing row, or a null in any of columns 1 to 6, throws here or during the
            ' old-value reads. The method then returns False before anything is written.
            Dim row As DataRow = dataSet.Tables(tblName).Select(str)(0)

            oldName = CStr(row(1))
            oldDesc = CStr(row(2))
            oldTS = CInt(row(3))
            oldSPUID = CInt(row(4))
            olddtId = CInt(row(5))
            oldSPUTrID = CInt(row(6))

            row(0) = dgsId
            row(1) = name
            row(2) = desc
            row(3) = tss
            row(4) = spuGrpId
            row(5) = dtId
            row(6) = spuTrId

            ' On a failed commit, columns 1 to 6 get back the values saved above. Column 0 never
            ' changed.
            If Not commitTable(tblName) Then
                isUpdated = False
                row(1) = oldName
                row(2) = oldDesc
                row(3) = oldTS
                row(4) = oldSPUID
                row(5) = olddtId
                row(6) = oldSPUTrID
            End If
        Catch ex As Exception
            isUpdated = False
        End Try
        Return isUpdated
    End Function

    ''' <summary>
    ''' Column layout of the SPU group TR scenario table: 0 ID, 1 name, 2 description, 3 SPU group
    ''' ID, 4 DistTypeID. It follows the same read, write and restore pattern as updateDgsRecord.
    ''' </summary>
    Public Function updateTrRecord(ByVal spuGrpTrId As Integer, ByVal name As String, _
                                     ByVal desc As String, ByVal spuGrpId As Integer, ByVal dtId As Integer) As Boolean
        Dim tblName As String = "tblSPUGroupTRScenario"
        Dim str As String

        Dim oldName As String
        Dim oldDesc As String
        Dim oldSpuGrpId As Integer
        Dim oldDtId As Integer

        Dim isUpdated As Boolean = True

        str = "SPUGroupTRScenarioID = " & spuGrpTrId

        Try
            Dim row As DataRow = dataSet.Tables(tblName).Select(str)(0)

            oldName = CStr(row(1))
            oldDesc = CStr(row(2))
            oldSpuGrpId = CInt(row(3))
            oldDtId = CInt(row(4))

            row(0) = spuGrpTrId
            row(1) = name
            row(2) = desc
            row(3) = spuGrpId
            row(4) = dtId

            If Not commitTable(tblName) Then
                isUpdated = False
                row(1) = oldName
                row(2) = oldDesc
                row(3) = oldSpuGrpId
                row(4) = oldDtId
            End If
        Catch ex As Exception
            isUpdated = False
        End Try
        Return isUpdated
    End Function

    ''' <summary>
    ''' Adds a disturbance group scenario row using the caller's key and the same column layout as
    ''' updateDgsRecord.
    ''' </summary>
    Public Function insertNewDgsRecord(ByVal keyId As Integer, ByVal spuGrpId As Integer, _
                                    ByVal typeId As Integer, ByVal name As String, _
                                    ByVal description As String, ByVal timeStep As Integer, _
                                    ByVal spuTrId As Integer) As Boolean
        Dim isUpdated As Boolean
        Dim tblName As String = "tblDisturbanceGroupScenario"
        ' NewRow runs outside the Try, so a missing table throws to the caller instead of
        ' returning False.
        Dim row As DataRow = dataSet.Tables(tblName).NewRow()

        isUpdated = True
        Try
            row(0) = keyId
            row(1) = name
            row(2) = description
            row(3) = timeStep
            row(4) = spuGrpId
            row(5) = typeId
            row(6) = spuTrId

            dataSet.Tables(tblName).Rows.Add(row)

            ' Deleting a row that was added and never accepted removes it from the table, so a
            ' failed commit leaves no trace of the row.
            If Not commitTable(tblName) Then
                isUpdated = False
                row.Delete()
            End If
        Catch ex As Exception
            isUpdated = False
        End Try
        Return isUpdated
    End Function

    ''' <summary>
    ''' Adds an SPU group TR scenario row with the caller's key. It uses the same add, commit and
    ''' delete-on-failure steps as insertNewDgsRecord.
    ''' </summary>
    Public Function insertNewTrRecord(ByVal keyId As Integer, ByVal name As String, _
                                      ByVal desc As String, ByVal spuGrpId As Integer, ByVal dtId As Integer) As Boolean
        Dim isUpdated As Boolean = True

        Dim tblName As String = "tblSPUGroupTRScenario"
        Dim row As DataRow = dataSet.Tables(tblName).NewRow()

        Try
            row(0) = keyId
            row(1) = name
            row(2) = desc
            row(3) = spuGrpId
            row(4) = dtId

            dataSet.Tables(tblName).Rows.Add(row)

            If Not commitTable(tblName) Then
                isUpdated = False
                row.Delete()
            End If
        Catch ex As Exception
            isUpdated = False
        End Try
        Return isUpdated
    End Function

    ''' <summary>
    ''' Adds a run scenario row with the caller's key. It uses the same add, commit and
    ''' delete-on-failure steps as insertNewDgsRecord.
    ''' </summary>
    Public Function insertNewRdsRecord(ByVal keyId As Integer, ByVal name As String, _
                                        ByVal desc As String, ByVal dMul As Integer) As Boolean
        Dim isUpdated As Boolean = True

        Dim tblName As String = "tblRunDisturbanceScenario"
        Dim row As DataRow = dataSet.Tables(tblName).NewRow()

        Try
            row(0) = keyId
            row(1) = name
            row(2) = desc
            row(3) = dMul
            dataSet.Tables(tblName).Rows.Add(row)

            If Not commitTable(tblName) Then
                isUpdated = False
                row.Delete()
            End If
        Catch ex As Exception
            isUpdated = False
        End Try

        Return isUpdated
    End Function

    ''' <summary>
    ''' Adds one lookup row (rdsId, dtId, SPU ID, dgsId) for each SPU ID and commits each row
    ''' separately. An empty list adds nothing and returns True.
    ''' </summary>
    Public Function insertRdsLookupByAddingDgs(ByVal rdsId As Integer, ByVal dtId As Integer, _
                                                ByVal spuIds As ArrayList, ByVal dgsId As Integer) As Boolean
        Dim isUpdated As Boolean = True
        Dim spuId As Integer = 0
        Dim row As DataRow
        Dim tblName As String = DbXmlUtilities.DBName.TBL_RUN_DIST_SCENARIO_LOOKUP
        row = Nothing
        Try
            ' Each ArrayList element is converted to Integer. A non-numeric element, or a spuIds
            ' of Nothing, throws into the catch.
            For Each spuId In spuIds
                row = dataSet.Tables(tblName).NewRow
                row(0) = rdsId
                row(1) = dtId
                row(2) = spuId
                row(3) = dgsId
                dataSet.Tables(tblName).Rows.Add(row)
                ' A failed commit removes only this row, and the loop continues with the remaining
                ' SPU IDs.
                If Not commitTable(tblName) Then
                    row.Delete()
                    isUpdated = False
                End If
            Next

        Catch ex As Exception
            ' An exception stops the loop. Rows committed in earlier passes are kept even though
            ' the result is False.
            isUpdated = False
            Return isUpdated
        End Try
        Return isUpdated
    End Function

End Class
