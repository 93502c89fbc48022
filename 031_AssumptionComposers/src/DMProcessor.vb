' Reads disturbance-matrix assignments from the generated dataset's in-memory tables and adds new
' run lookup rows. Each query method builds a DataTable.Select filter from its Short arguments,
' walks the matching rows and copies one ID column into the caller's ArrayList, which it empties
' first, so the list holds only the latest result. Most of them skip duplicate IDs. Exceptions
' raised inside their Try blocks are logged, not rethrown, so a caller gets a partial or empty
' list rather than an error. addRunDmLookup expands one SPU-group scenario into one lookup row per
' SPU of its group.
Imports ArchiveIndexDataset

Public Class DMProcessor
    ''' <summary>
    ''' Get all Run Disturbance Matrix Scenario Ids register in table 'tblRunDMScenarioLookup' by distTypeId
    ''' </summary>
    ''' <param name="aryList">ArrayList of integer that hold run dm ids</param>
    ''' <param name="distType">distTypeId</param>
    ''' <remarks></remarks>
    Public Sub getRunDmIdsForTrvDm(ByRef aryList As ArrayList, _
                                   ByVal distType As Short)

        Try

            ' Unlike the other list methods, a Nothing list is replaced by a new one, and because
            ' the parameter is ByRef the caller's variable then points at it.
            If IsNothing(aryList) Then
                aryList = New ArrayList()
            Else
                aryList.Clear()
            End If

            Dim rows() As Data.DataRow
            Dim ar As GeneratedDataset.RunDMScenarioLookupData.tblRunDMScenarioLookupRow = Nothing
            ' The filter is built by concatenating the Short, so a distType of 3 gives "DistTypeID
            ' = 3"; when nothing matches, Select returns an empty array.
            rows = GeneratedDataset.RunDMScenarioLookupForm.Table.Select("DistTypeID = " & distType)
            If rows.Length > 0 Then
                ' The For Each casts each row to the typed lookup row. Several rows can carry the
                ' same run ID, and Contains keeps only its first occurrence, in table order.
                For Each ar In rows
                    If Not aryList.Contains(ar.RunDMScenarioID) Then
                        aryList.Add(ar.RunDMScenarioID)
                    End If
                Next
            End If

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Get all SPUGroupDms Id register in table 'tblRunDMScenarioLookup' by runDmid and distTypeId
    ''' </summary>
    ''' <param name="aryList">ArrayList of integer that hold spuGrdDm Ids</param>
    ''' <param name="runDmId">runDmid</param>
    ''' <param name="distType">distTypeId, if disType = 0, all spuGrpDmIds register in tblRunDMScenarioLookup will be return</param>
    ''' <remarks></remarks>
    Public Sub getSpuGrpDmsForOneRunDm(ByRef aryList As ArrayList, _
                                       ByVal runDmId As Short, _
                                       ByVal distType As Short)
        Try
            Dim rows() As Data.DataRow
            Dim ar As GeneratedDataset.RunDMScenarioLookupData.tblRunDMScenarioLookupRow = Nothing

            Dim cnt As Integer

            ' The list must already exist: a Nothing argument makes Clear throw, and the exception
            ' is only logged, leaving the caller's variable Nothing.
            aryList.Clear()

            rows = Nothing
            ar = Nothing
            cnt = 0

            ' Only 0 drops the disturbance filter; any other value, including -1, is matched
            ' literally against DistTypeID.
            If distType <> 0 Then

                ' For example, runDmId 2 and distType 5 give "RunDMScenarioID = 2 AND DistTypeID =
                ' 5".
                rows = GeneratedDataset.RunDMScenarioLookupForm.Table.Select("RunDMScenarioID = " & runDmId & " AND DistTypeID = " & distType)

                If rows.Length > 0 Then
                    For Each ar In rows
                        cnt = ar.SPUGroupDMScenarioID
                        ' cnt is an Integer, so the list holds boxed Integers and Contains
                        ' compares them by value.
                        If Not aryList.Contains(cnt) Then aryList.Add(cnt)
                    Next
                Else
                    ' Returning here leaves the list empty, the same result the other branch gives
                    ' when nothing matches.
                    Return

                End If
            Else

                rows = GeneratedDataset.RunDMScenarioLookupForm.Table.Select("RunDMScenarioID = " & runDmId)

                If rows.Length > 0 Then
                    For Each ar In rows
                        cnt = ar.SPUGroupDMScenarioID
                        If Not aryList.Contains(cnt) Then aryList.Add(cnt)
                    Next
                End If
            End If

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Get Disturbance Matrix Id by SPUGroupDM Id and distTypeId
    ''' </summary>
    ''' <param name="spuGrpDmId">SPUGroupDM Id</param>
    ''' <returns>dmId</returns>
    ''' <remarks></remarks>
    Public Function getDmIdBySpuGrpDmAndDistTypeId(ByVal spuGrpDmId As Short, ByVal distType As Short) As Short

        Try
            Dim rows() As Data.DataRow = Nothing
            ' 0 is the result when no association matches.
            Dim dmId As Short = 0

            rows = GeneratedDataset.DMAssociationForm.Table.Select("SPUGroupDMScenarioID = " & spuGrpDmId & " AND DistTypeID = " & distType)

            If rows.Length > 0 Then
                ' Only the first matching row is read; if several associations match, the rest are
                ' ignored.
                dmId = DirectCast(rows(0), GeneratedDataset.DMAssociationData.tblDMAssociationRow).DMID
            End If

            Return dmId
        Catch ex As Exception
            ' After a logged exception the function ends without Return, so it also yields 0, and
            ' the caller cannot tell an error from a missing match.
            Logger.Log.WriteLine(ex.ToString())
        End Try

    End Function

    ''' <summary>
    ''' Get all SPUGroupDM Id register in table 'tblRunDMScenarioLookup' by runDmId, SPUGroup, distTypeId
    ''' </summary>
    ''' <param name="spuGrpDMIDs">ArrayList of integer that hold SPUGroupDm Ids</param>
    ''' <param name="selRunDmId">runDM Id</param>
    ''' <param name="spuGrpId">if spuGrpId = -1, filter by SPUgroup will not be applied</param>
    ''' <param name="distType">if distTypeId = -1, filter by disturbance type will not be applied</param>
    ''' <remarks></remarks>
    Public Sub getAppiedSpuGrpDmIdsForOneDmBySpuGrpIdAndDist(ByRef spuGrpDMIDs As ArrayList, _
                                                             ByVal selRunDmId As Short, _
                                                             ByVal spuGrpId As Short, _
                                                             ByVal distType As Short)
        Try

            Dim spuRows As Data.DataTable = Nothing
            Dim selFilter As String = Nothing
            Dim rows() As Data.DataRow = Nothing
            Dim ar As Data.DataRow = Nothing
            Dim cnt As Integer = 0
            spuGrpDMIDs.Clear()
            Dim spuIds As ArrayList
            ' -1 skips the SPU-group filter. A value of 0 leaves spuIds empty, so the loop below
            ' runs no queries and the result is empty.
            If spuGrpId <> -1 Then
                spuIds = New ArrayList()
                If spuGrpId <> 0 Then
                    ' The group is expanded into its member SPUs through tblSPUGroupLookup, and
                    ' the run lookup is then queried once per SPU.
                    rows = GeneratedDataset.SPUGroupLookupForm.Table.Select("SPUGroupID = " & spuGrpId)
                    If rows.Length > 0 Then
                        For Each ar In rows
                            spuIds.Add(DirectCast(ar, GeneratedDataset.SPUGroupLookupData.tblSPUGroupLookupRow).SPUID)
                        Next
                    End If
                End If


                selFilter = "RunDMScenarioID = " & selRunDmId
                If distType <> -1 Then
                    selFilter &= " AND DistTypeID = " & distType
                End If

                Dim spuId As Short = 0
                For Each spuId In spuIds
                    ' For run 4, disturbance type 2 and SPU 17 the filter reads "RunDMScenarioID =
                    ' 4 AND DistTypeID = 2 AND SPUID = 17". IDs found for different SPUs are
                    ' merged without duplicates.
                    rows = GeneratedDataset.RunDMScenarioLookupForm.Table.Select(selFilter & " AND SPUID = " & spuId)
                    If rows.Length > 0 Then
                        For Each ar In rows
                            cnt = DirectCast(ar, GeneratedDataset.RunDMScenarioLookupData.tblRunDMScenarioLookupRow).SPUGroupDMScenarioID
                            If Not spuGrpDMIDs.Contains(cnt) Then spuGrpDMIDs.Add(cnt)
                        Next
                    End If
                Next

            Else

                ' Without a group filter, one query over the run, optionally narrowed by
                ' disturbance type, returns every scenario ID applied to that run.
                selFilter = "RunDMScenarioID = " & selRunDmId
                If distType <> -1 Then
                    selFilter &= " AND DistTypeID = " & distType
                End If

                ' This inner handler logs its own errors, so the outer Catch only sees failures
                ' raised before it.
                Try
                    spuGrpDMIDs.Clear()
                    rows = GeneratedDataset.RunDMScenarioLookupForm.Table.Select(selFilter)
                    If rows.Length > 0 Then

                        For Each ar In rows
                            cnt = DirectCast(ar, GeneratedDataset.RunDMScenarioLookupData.tblRunDMScenarioLookupRow).SPUGroupDMScenarioID
                            If Not spuGrpDMIDs.Contains(cnt) Then spuGrpDMIDs.Add(cnt)
                        Next
                    End If
                Catch ex As Exception
                    Logger.Log.WriteLine(ex.ToString())
                End Try

            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Get all available SPUGroupDm Ids based on SPUGroup Id and distType
    ''' </summary>
    ''' <param name="availableSpuGrpDms">spuGrpDM Ids</param>
    ''' <param name="spuGrpId">if spuGrp = -1, SPUGroup filter will be ignored</param>
    ''' <param name="distType">if distType = -1, distType filter will be ignored</param>
    ''' <remarks>get available SPUGroupDmId based on selected SPUGroup and distType</remarks>
    Public Sub getAvialableSpuGrpDms(ByRef availableSpuGrpDms As ArrayList, _
                                     ByVal spuGrpId As Short, ByVal distType As Short)
        Try
            Dim rows() As Data.DataRow = Nothing
            Dim ar As Data.DataRow = Nothing
            Dim cnt As Integer = 0
            Dim rowCollect As Data.DataRowCollection = Nothing
            availableSpuGrpDms.Clear()
            ' With both arguments at -1 the scenario table is read unfiltered, so every scenario
            ' ID comes back in table row order.
            If spuGrpId = -1 And distType = -1 Then
                'retrieve all spuGrpDMsIds in SPUGroupDMScenario table
                rowCollect = CType(GeneratedDataset.SPUGroupDMScenarioForm.Table, Data.DataTable).Rows

                If rowCollect.Count > 0 Then
                    For Each ar In rowCollect
                        cnt = DirectCast(ar, GeneratedDataset.SPUGroupDMScenarioData.tblSPUGroupDMScenarioRow).SPUGroupDMScenarioID
                        availableSpuGrpDms.Add(cnt)
                    Next
                End If
            Else
                Dim filter As String = Nothing

                ' The filter tests columns of the scenario table itself, not the run lookup. The
                ' result therefore lists scenarios that exist, whether or not any run uses them.
                If spuGrpId = -1 Then

                    'retrieve spuGrpDMIds in SPUGroupDMScenario table based on distType
                    filter = "DistTypeID = " & distType
                ElseIf distType = -1 Then

                    'retrieve spuGrpDmIds in SPUGroupDMScenario table based on spuGrp
                    filter = "SPUGroupID = " & spuGrpId
                Else
                    filter = "DistTypeID = " & distType & " AND SPUGroupID = " & spuGrpId
                End If
                Try
                    rows = GeneratedDataset.SPUGroupDMScenarioForm.Table.Select(filter)
                    If Not rows Is Nothing Then
                        For Each ar In rows
                            cnt = DirectCast(ar, GeneratedDataset.SPUGroupDMScenarioData.tblSPUGroupDMScenarioRow).SPUGroupDMScenarioID
                            ' No duplicate check is made here; each matching scenario row
                            ' contributes its own ID.
                            availableSpuGrpDms.Add(cnt)
                        Next
                    End If
                Catch ex As Exception
                    Logger.Log.WriteLine(ex.ToString())
                End Try
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' add runDMLookup
    ''' </summary>
    ''' <param name="selRunDmId">runDmID</param>
    ''' <param name="spuGrpDmId">spuGrpDmId</param>
    ''' <returns>add successfull or not</returns>
    ''' <remarks></remarks>
    Public Function addRunDmLookup(ByVal selRunDmId As Short, ByVal spuGrpDmId As Short) As Boolean
        ' ret starts True and is ANDed with each AddRow result, so a single failed insert makes
        ' the whole call report False.
        Dim ret As Boolean = True
        Dim sgrRow As GeneratedDataset.SPUGroupDMScenarioData.tblSPUGroupDMScenarioRow
        ' The scenario row supplies both the SPU group to expand and the DistTypeID stored on
        ' every new lookup row. It is fetched before the Try, so errors in these lookups reach the
        ' caller.
        sgrRow = GeneratedDataset.SPUGroupDMScenarioForm.Table.FindBySPUGroupDMScenarioID(spuGrpDmId)
        Dim spuId As Short
        Dim spuIds As ArrayList = GeneratedDataset.SPUGroupLookupForm.GetSpuIdsBySpuGrpId(sgrRow.SPUGroupID)
        Try
            For Each spuId In spuIds
                ' And, unlike AndAlso, always evaluates AddRow, so the remaining SPUs are still
                ' inserted after a failure. A group holding SPUs 3, 5 and 7 yields three rows.
                ret = ret And GeneratedDataset.RunDMScenarioLookupForm.AddRow(selRunDmId, spuGrpDmId, spuId, sgrRow.DistTypeID, True, True)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString())
            ' The error is also shown to the user. ret keeps the value it had, so rows inserted
            ' before the exception stay and the result may still be True.
            Logger.Log.getInstance.showMessage(ex.Message, [Global].StringUtilities.GetStringResource("ACunableToUpdateDB"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End Try

        Return ret

    End Function
End Class
