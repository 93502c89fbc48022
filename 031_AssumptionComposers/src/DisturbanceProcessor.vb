''' <summary>
''' Looks up and edits disturbance links held in the shared GeneratedDataset tables. The run
''' disturbance scenario lookup table ties a run scenario to disturbance types, disturbance group
''' scenarios and SPUs. The group scenario table ties group scenarios to an SPU group and a
''' disturbance type. Several queries first turn a category string into a list of DistTypeID values
''' with mapDistTypeFromDeafult, then build an OR filter from that list. Results are ArrayLists of
''' distinct IDs in the order the tables return them. The insert and remove methods take ListBox
''' selections of DataRowView and write through RunDisturbanceScenarioLookupForm, so the dataset
''' tables must be loaded before any call.
''' </summary>
Public Class DisturbanceProcessor

    Sub New()

    End Sub

#Region " GetAll methods "
    ''' <summary>
    ''' Return all RDS ids regarding the disturbance type.
    ''' </summary>
    ''' <param name="dtId">disturbance type.</param>
    ''' <returns>all rdsids.</returns>
    ''' <remarks>used by composer</remarks>
    Public Function getAllRdsIdsByDtId(ByVal dtId As Integer) As ArrayList
        ' Walks every lookup row in table order and keeps each distinct RunDisturbanceScenarioID
        ' whose DistTypeID equals dtId, in first-seen order. Any exception is swallowed, and the
        ' function then ends without a Return and yields Nothing, so callers get either a list
        ' (possibly empty) or Nothing.
        Try
            Dim rdsids As New ArrayList

            Dim loRdsEn As IEnumerator = GeneratedDataset.RunDisturbanceScenarioLookupForm.Table.GetEnumerator()
            Dim loRdsRow As GeneratedDataset.RunDisturbanceScenarioLookupData.tblRunDisturbanceScenarioLookupRow = Nothing

            While loRdsEn.MoveNext
                loRdsRow = loRdsEn.Current
                ' The list stores boxed Int16 values, and ArrayList.Contains compares with Equals.
                ' A caller searching this list must therefore pass Int16 values, because a boxed
                ' Integer 5 is not equal to a boxed Int16 5.
                Dim rdsid As Int16 = loRdsRow.RunDisturbanceScenarioID

                If loRdsRow.DistTypeID = dtId And Not rdsids.Contains(rdsid) Then
                    rdsids.Add(rdsid)
                End If
            End While

            Return rdsids
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Return spuids by rdsid and disturbance kinds
    ''' </summary>
    ''' <param name="rdsId">rdsid.</param>
    ''' <param name="dtKinds">disturbance kinds.</param>
    ''' <returns>all spuIds.</returns>
    ''' <remarks>used by Report composer</remarks>

    Public Function getRdsSpuIdsByRdsAndDt(ByVal rdsId As Integer, ByVal dtKinds As String) As ArrayList
        Try
            Dim spuids As New ArrayList
            ' The filter starts as 'RunDisturbanceScenarioID = r AND (' and each type adds '
            ' DistTypeID = n OR'. For rdsId 3 and types 7 and 8 the loop gives '... AND (
            ' DistTypeID = 7 OR DistTypeID = 8 OR' before trimming.
            Dim filter As String = "RunDisturbanceScenarioID = " & rdsId & " AND ("
            Dim dtList As ArrayList = mapDistTypeFromDeafult(dtKinds)

            For i As Integer = 0 To dtList.Count - 1
                filter += " DistTypeID = " & CInt(dtList(i)) & " OR"
            Next
            ' LastIndexOf finds the space before the trailing OR, so cutting there and appending
            ' ')' gives 'RunDisturbanceScenarioID = 3 AND ( DistTypeID = 7 OR DistTypeID = 8)'.
            filter = filter.Substring(0, filter.LastIndexOf(" ")) & ")"

            Dim spuid As Integer = 0
            ' The inner Try covers only the Select and the loop. A failure there keeps whatever
            ' SPU IDs were already collected and still returns them. Failures in mapping or filter
            ' building reach the outer catch instead and yield Nothing.
            Try
                For Each loRow As DataRow In GeneratedDataset.RunDisturbanceScenarioLookupForm.Table.Select(filter)
                    ' SPUID is read into an Integer, so this list holds boxed Integer values,
                    ' unlike the Int16 lists built by the other methods.
                    spuid = loRow.Item("SPUID")
                    If Not spuids.Contains(spuid) Then
                        spuids.Add(spuid)
                    End If
                Next
            Catch ex As Exception
            End Try

            Return spuids
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Map disturbancetype from disturbance kinds.
    ''' </summary>
    ''' <param name="distKinds">disturbance kinds.</param>
    ''' <returns>Arraylist of disturbance type.</returns>
    Public Function mapDistTypeFromDeafult(ByVal distKinds As String) As ArrayList
        ' Works in two steps. The category string picks a fixed IN list of DefaultDistTypeID
        ' values. The disturbance type table is then queried, and each matching row's own
        ' DistTypeID is collected, so the result is the type rows whose default falls in the list,
        ' not the default IDs themselves.
        Try
            Dim dtList As New ArrayList
            Dim filter As String = Nothing

            ' Each case matches the exact string of a DBName constant. A value that matches no
            ' case leaves filter as Nothing, and that is passed straight to Select.
            Select Case distKinds
                Case DbXmlUtilities.DBName.LAND_USE_CHANGE
                    filter = "DefaultDistTypeID in (7,8,205,206,207,208,209,210,211,212,213,214,215,216,217,218,219,220,221,222,223,224,225,226,227,228,229,230,231,232,233,234,235)"
                Case DbXmlUtilities.DBName.MANAGEMENT
                    filter = "DefaultDistTypeID in (3,4,5,6,10,130,131,184,185,186,187,188,189,190,191,192,193,194,196,197,198,199,201,202,203,204)"
                Case DbXmlUtilities.DBName.NATURAL_DISTURBANCE
                    filter = "DefaultDistTypeID in (1,2,9,11,12,13,14,15,132,133,134,135,136,137,138,139,140,141,142,200)"
                Case DbXmlUtilities.DBName.OTHER
                    filter = "DefaultDistTypeID in (0,165,166,167,168,169,170,171,172,173,174,175,176,177,178,179,180,181,182,183)"
            End Select

            ' Collected values are boxed Int16, and callers convert each with CInt when they build
            ' their filters.
            Dim loRows1() As DataRow = GeneratedDataset.DisturbanceTypeForm.Table.Select(filter)
            Dim DistTypeID As Int16

            If loRows1.Length > 0 Then
                For Each lorow As DataRow In loRows1
                    DistTypeID = lorow("DistTypeID")
                    If Not dtList.Contains(DistTypeID) Then
                        dtList.Add(DistTypeID)
                    End If
                Next
            End If
            Return dtList
        Catch ex As Exception
        End Try

    End Function

    Public Function mapDistTypeFromDeafultOld(ByVal distKinds As String) As ArrayList
        ' Uses the same two-step mapping as mapDistTypeFromDeafult, but joins each category's
        ' default IDs as an OR chain of DBName constants and literal numbers instead of an IN
        ' list. The two methods can therefore return different type sets for the same category.
        Try
            Dim dtList As New ArrayList
            Dim filter As String = Nothing

            Select Case distKinds
                Case DbXmlUtilities.DBName.LAND_USE_CHANGE
                    filter = "DefaultDistTypeID = " & DbXmlUtilities.DBName.CBMDIST_DEFORESATION & " OR DefaultDistTypeID = " & DbXmlUtilities.DBName.CBMDIST_AFFORESTATION
                Case DbXmlUtilities.DBName.MANAGEMENT
                    filter = "DefaultDistTypeID = " & DbXmlUtilities.DBName.CBMDIST_CLEARCUT_SLASH_BURN & " OR DefaultDistTypeID = " & _
                    DbXmlUtilities.DBName.CBMDIST_CLEARCUT_HARVEST & " OR DefaultDistTypeID = " & _
                    DbXmlUtilities.DBName.CBMDIST_SALVAGE_LOOGING_AFTER_FIRE & " OR DefaultDistTypeID = " & _
                    DbXmlUtilities.DBName.CBMDIST_SALVAGE_LOOGING_AFTER_INSECT & " OR DefaultDistTypeID = " & _
                    DbXmlUtilities.DBName.CBMDIST_PARTIAL_CUTTING
                Case DbXmlUtilities.DBName.NATURAL_DISTURBANCE
                    filter = "DefaultDistTypeID = " & DbXmlUtilities.DBName.CBMDIST_WILD_FIRE & " OR DefaultDistTypeID = 2 OR DefaultDistTypeID = " & _
                    DbXmlUtilities.DBName.CBMDIST_NATURAL_SUCCESSION & " OR DefaultDistTypeID = " & 13
                Case DbXmlUtilities.DBName.OTHER
                    filter = "DefaultDistTypeID = " & DbXmlUtilities.DBName.CBMDIST_UNKNOWN & " OR DefaultDistTypeID = " & _
                    DbXmlUtilities.DBName.CBMDIST_REHABILITATION & " OR DefaultDistTypeID = " & _
                    14 & " OR DefaultDistTypeID = " & _
                    15 & " OR DefaultDistTypeID = " & _
                    16 & " OR DefaultDistTypeID = " & _
                    17 & " OR DefaultDistTypeID = " & _
                    18 & " OR DefaultDistTypeID = " & _
                    19 & " OR DefaultDistTypeID = " & _
                    20 & " OR DefaultDistTypeID = " & _
                    21 & " OR DefaultDistTypeID = " & _
                    22 & " OR DefaultDistTypeID = " & _
                    23 & " OR DefaultDistTypeID = " & _
                    24 & " OR DefaultDistTypeID = " & _
                    25 & " OR DefaultDistTypeID = " & _
                    26 & " OR DefaultDistTypeID = " & _
                    27 & " OR DefaultDistTypeID = " & _
                    28 & " OR DefaultDistTypeID = " & _
                    29 & " OR DefaultDistTypeID = " & _
                    30 & " OR DefaultDistTypeID = " & _
                    31 & " OR DefaultDistTypeID = " & _
                    32 & " OR DefaultDistTypeID = " & _
                    33 & " OR DefaultDistTypeID = " & _
                    34 & " OR DefaultDistTypeID = " & _
                    35 & " OR DefaultDistTypeID = " & _
                    36 & " OR DefaultDistTypeID = " & _
                    37 & " OR DefaultDistTypeID = " & _
                    38 & " OR DefaultDistTypeID = " & _
                    39 & " OR DefaultDistTypeID = " & _
                    40 & " OR DefaultDistTypeID = " & _
                    41 & " OR DefaultDistTypeID = " & _
                    42 & " OR DefaultDistTypeID = " & _
                    43 & " OR DefaultDistTypeID = " & _
                    44
            End Select

            Dim loRows1() As DataRow = GeneratedDataset.DisturbanceTypeForm.Table.Select(filter)
            Dim DistTypeID As Int16

            If loRows1.Length > 0 Then
                For Each lorow As DataRow In loRows1
                    DistTypeID = lorow("DistTypeID")
                    If Not dtList.Contains(DistTypeID) Then
                        dtList.Add(DistTypeID)
                    End If
                Next
            End If
            Return dtList
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Return all applicable disturbance group IDs in group scenario related to RDSID and DisturbanceType ID.
    ''' </summary>
    ''' <returns>all applicable disturbance group IDs</returns>
    ''' <remarks>used by report composer</remarks>
    Public Function getAppDgsIdsByRdsIdAndDtId(ByVal rdsId As Integer, ByVal dtId As Integer) As ArrayList

        ' Because the list is declared before the Try, a failed Select still returns the list
        ' (empty or partial) rather than Nothing.
        Dim dgsids As New ArrayList
        ' One group scenario can appear in many lookup rows, since the insert method adds one row
        ' per SPU, so the loop below removes duplicates.
        Dim filter As String = "RunDisturbanceScenarioID = " & rdsId & " AND DistTypeID = " & dtId

        Try
            Dim distgrpsid As Int16
            Dim drs() As DataRow = GeneratedDataset.RunDisturbanceScenarioLookupForm.Table.Select(filter)

            For Each lorow As DataRow In drs
                distgrpsid = lorow.Item("DisturbanceGroupScenarioID")
                If Not dgsids.Contains(distgrpsid) Then
                    dgsids.Add(distgrpsid)
                End If
            Next
        Catch ex As Exception
        End Try

        Return dgsids
    End Function

    ''' <summary>
    ''' Return all applicable disturbance group IDs in group scenario related to RDSID , DisturbanceType ID and SPU GroupID.
    ''' </summary>
    Public Function getAppDgsIdsByRdsDtAndSpuGrpIds(ByVal rdsId As Integer, ByVal dtId As Integer, ByVal spuGrpId As Integer) As ArrayList
        ' Takes the intersection of two sets. The first is the group scenarios linked to rdsId and
        ' dtId in the lookup table. The second is the group scenarios defined for spuGrpId and
        ' dtId in the group scenario table. Each half has its own Try, so if one Select fails that
        ' half stays empty and the result is empty.
        Try
            Dim distgrpsid As Int16

            Dim dgsids As New ArrayList
            Dim dgsidsByRds As New ArrayList
            Dim dgsidsBySpuGrp As New ArrayList

            Dim filter As String = "RunDisturbanceScenarioID = " & rdsId & " AND DistTypeID = " & dtId

            Try
                Dim drss() As DataRow = GeneratedDataset.RunDisturbanceScenarioLookupForm.Table.Select(filter)
                For Each lorow As DataRow In drss
                    distgrpsid = lorow.Item("DisturbanceGroupScenarioID")
                    If Not dgsidsByRds.Contains(distgrpsid) Then
                        dgsidsByRds.Add(distgrpsid)
                    End If
                Next
            Catch ex As Exception
            End Try

            ' The filter is reused for the second table, where SPUGroupID and DistTypeID are
            ' columns of the group scenario rows themselves.
            filter = "SPUGroupID = " & spuGrpId & " AND DistTypeID = " & dtId
            Try
                Dim drss() As DataRow = GeneratedDataset.DisturbanceGroupScenarioForm.Table.Select(filter)
                For Each lorow As DataRow In drss
                    distgrpsid = lorow.Item("DisturbanceGroupScenarioID")
                    If Not dgsidsBySpuGrp.Contains(distgrpsid) Then
                        dgsidsBySpuGrp.Add(distgrpsid)
                    End If
                Next
            Catch ex As Exception
            End Try
            ' Iterating the SPU-group list keeps its order. For example, group scenarios {4, 9} by
            ' run scenario and {9, 2, 4} by SPU group give {9, 4}.
            For Each distGrpId As Int16 In dgsidsBySpuGrp
                If dgsidsByRds.Contains(distGrpId) Then
                    If Not dgsids.Contains(distGrpId) Then
                        dgsids.Add(distGrpId)
                    End If
                End If
            Next
            Return dgsids
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Return all applicable disturbance group IDs in group scenario related to RDSID and SPU GroupID.
    ''' </summary>
    Public Function getAppDgsIdsByRdsAndSpuGrpId(ByVal rdsId As Integer, ByVal spuGrpId As Integer) As ArrayList
        ' Performs the same intersection as getAppDgsIdsByRdsDtAndSpuGrpIds but without the
        ' disturbance type condition on either side, so every type is included.
        Try
            Dim distgrpsid As Int16

            Dim dgsids As New ArrayList
            Dim dgsidsByRds As New ArrayList
            Dim dgsidsBySpuGrp As New ArrayList

            Dim filter As String = "RunDisturbanceScenarioID = " & rdsId

            Try
                Dim drss() As DataRow = GeneratedDataset.RunDisturbanceScenarioLookupForm.Table.Select(filter)
                For Each lorow As DataRow In drss
                    distgrpsid = lorow.Item("DisturbanceGroupScenarioID")
                    If Not dgsidsByRds.Contains(distgrpsid) Then
                        dgsidsByRds.Add(distgrpsid)
                    End If
                Next
            Catch ex As Exception
                ' This is the only catch in the class that records the exception. The method then
                ' continues with an empty run-scenario set, which makes the intersection empty.
                Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
            End Try

            filter = "SPUGroupID = " & spuGrpId
            Try
                Dim drss() As DataRow = GeneratedDataset.DisturbanceGroupScenarioForm.Table.Select(filter)
                For Each lorow As DataRow In drss
                    distgrpsid = lorow.Item("DisturbanceGroupScenarioID")
                    ' No duplicate check is made here. Duplicates are dropped later by the
                    ' Contains check when dgsids is filled.
                    dgsidsBySpuGrp.Add(distgrpsid)
                Next
            Catch ex As Exception
            End Try
            For Each distGrpId As Int16 In dgsidsBySpuGrp
                If dgsidsByRds.Contains(distGrpId) Then
                    If Not dgsids.Contains(distGrpId) Then
                        dgsids.Add(distGrpId)
                    End If
                End If
            Next
            Return dgsids
        Catch ex As Exception
        End Try
    End Function

#End Region


#Region " GetAva methods "
    ''' <summary>
    ''' Return all available disturbance group IDs in group scenario related to available SPU GrpIDs.
    ''' </summary>
    Public Function getAvaDgsIdsBySpuGrpIds(ByVal dtId As Integer, ByVal spuGrpId As Integer) As ArrayList
        ' Reads only the group scenario table, so it lists every group scenario defined for the
        ' SPU group and type, whether or not a run scenario uses it. Errors yield an empty or
        ' partial list, never Nothing.
        Dim dgsids As New ArrayList

        Dim filter As String = "SPUGroupID = " & spuGrpId & " AND DistTypeID = " & dtId
        Try
            Dim distgrpsid As Int16
            Dim drss() As DataRow = GeneratedDataset.DisturbanceGroupScenarioForm.Table.Select(filter)
            For Each lorow As DataRow In drss
                distgrpsid = lorow.Item("DisturbanceGroupScenarioID")
                If Not dgsids.Contains(distgrpsid) Then
                    dgsids.Add(distgrpsid)
                End If
            Next
        Catch ex As Exception
        End Try

        Return dgsids
    End Function

    ''' <summary>
    ''' Performs the same query as getAvaDgsIdsBySpuGrpIds without the SPU group condition,
    ''' returning every group scenario of one disturbance type.
    ''' </summary>
    Public Function getAvaDgsIdsByDtId(ByVal dtFilter As Integer) As ArrayList
        Dim dgsids As New ArrayList

        Dim filter As String = "DistTypeId = " & dtFilter
        Try
            Dim distgrpsid As Int16
            Dim drss() As DataRow = GeneratedDataset.DisturbanceGroupScenarioForm.Table.Select(filter)
            For Each lorow As DataRow In drss
                distgrpsid = lorow.Item("DisturbanceGroupScenarioID")
                If Not dgsids.Contains(distgrpsid) Then
                    dgsids.Add(distgrpsid)
                End If
            Next
        Catch ex As Exception
        End Try

        Return dgsids
    End Function

#End Region

#Region "Add and Remove methods"

    ''' <summary>
    ''' Get the disturbance group ids related to RDS.
    ''' </summary>
    ''' <remarks>Used by DisturbanceType Composer</remarks>
    Public Function getDgsIdsForOneRdsIdByDt(ByVal rdsId As Integer, ByVal dtKinds As String) As ArrayList
        ' Collects the distinct group scenarios that the run scenario uses for any type in the
        ' category. The OR filter is built and trimmed the same way as in getRdsSpuIdsByRdsAndDt.
        Dim dgsids As New ArrayList

        Dim filter As String = "RunDisturbanceScenarioID = " & rdsId & " AND ("
        Dim dtList As ArrayList = mapDistTypeFromDeafult(dtKinds)

        For i As Integer = 0 To dtList.Count - 1
            filter += " DistTypeID = " & CInt(dtList(i)) & " OR"
        Next
        filter = filter.Substring(0, filter.LastIndexOf(" ")) & ")"

        Dim distgrpsid As Int16
        Try
            Dim drs() As DataRow = GeneratedDataset.RunDisturbanceScenarioLookupForm.Table.Select(filter)
            ' With no matching rows, Exit Function returns the function's default value Nothing,
            ' not the empty dgsids. Callers must therefore handle Nothing as well as a non-empty
            ' list.
            If drs.Length = 0 Then
                Exit Function
            End If
            For Each loRow As DataRow In drs
                distgrpsid = loRow.Item("DisturbanceGroupScenarioID")
                If Not dgsids.Contains(distgrpsid) Then
                    dgsids.Add(distgrpsid)
                End If
            Next
        Catch ex As Exception
        End Try

        Return dgsids
    End Function
    ''' <summary>
    ''' Runs the same query as getDgsIdsForOneRdsIdByDt, except that no match returns an empty list
    ''' instead of Nothing.
    ''' </summary>
    Public Function getAppDgsIdsByRdsAndCategory(ByVal rdsId As Integer, ByVal dtKinds As String) As ArrayList
        Dim dgsids As New ArrayList

        Dim filter As String = "RunDisturbanceScenarioID = " & rdsId & " AND ("
        Dim dtList As ArrayList = mapDistTypeFromDeafult(dtKinds)

        For i As Integer = 0 To dtList.Count - 1
            filter += " DistTypeID = " & CInt(dtList(i)) & " OR"
        Next
        filter = filter.Substring(0, filter.LastIndexOf(" ")) & ")"

        Dim distgrpsid As Int16
        Try
            For Each loRow As DataRow In GeneratedDataset.RunDisturbanceScenarioLookupForm.Table.Select(filter)
                distgrpsid = loRow.Item("DisturbanceGroupScenarioID")
                If Not dgsids.Contains(distgrpsid) Then
                    dgsids.Add(distgrpsid)
                End If
            Next
        Catch ex As Exception
        End Try

        Return dgsids
    End Function

    ''' <summary>
    ''' Returns every group scenario defined for the SPU group, across all disturbance types. Errors
    ''' leave the list empty or partial.
    ''' </summary>
    Public Function getAvaDgsIdsBySpuGrpId(ByVal spuGrpId As Integer) As ArrayList
        Dim dgsids As New ArrayList

        Dim filter As String = "SPUGroupID = " & spuGrpId
        Try
            Dim distgrpsid As Int16
            Dim drss() As DataRow = GeneratedDataset.DisturbanceGroupScenarioForm.Table.Select(filter)
            For Each lorow As DataRow In drss
                distgrpsid = lorow.Item("DisturbanceGroupScenarioID")
                If Not dgsids.Contains(distgrpsid) Then
                    dgsids.Add(distgrpsid)
                End If
            Next
        Catch ex As Exception
        End Try

        Return dgsids
    End Function

    ''' <summary>
    ''' Returns the DistTypeID of the first row that Select yields for the run scenario. With no
    ''' rows, or if the read fails, DistTypeID keeps its default value, so the result is 0.
    ''' </summary>
    Public Function getFirstMatchDtIdByRdsId(ByVal rdsId As Integer) As Integer
        Dim filter As String = "RunDisturbanceScenarioID = " & rdsId
        Dim DistTypeID As Int16
        Dim loRows() As DataRow

        Try
            loRows = GeneratedDataset.RunDisturbanceScenarioLookupForm.Table.Select(filter)
            If loRows.Length > 0 Then
                DistTypeID = loRows(0)("DistTypeID")
            End If
        Catch ex As Exception
        End Try
        Return DistTypeID

    End Function

    ''' <summary>
    ''' Builds the category filter with a StringBuilder. It returns an empty list without querying
    ''' when rdsId is not positive or when the category maps to no types.
    ''' </summary>
    Public Function getDgsIdsForOneRdsIdByDtKind(ByVal rdsId As Integer, ByVal dtKinds As String) As ArrayList
        Dim DgsIds As New ArrayList

        Dim dtList As ArrayList = mapDistTypeFromDeafult(dtKinds)

        If rdsId > 0 Then
            Dim filter As New System.Text.StringBuilder
            Dim loRows() As DataRow
            filter.AppendFormat("RunDisturbanceScenarioID = {0}", rdsId)

            If dtList.Count > 0 Then
                filter.Append(" AND (")
                For i As Integer = 0 To dtList.Count - 1
                    filter.Append(" DistTypeID = " & CInt(dtList(i)) & " OR")
                Next

                Dim filterStr As String = filter.ToString()
                If filterStr.EndsWith("OR") Then
                    ' Here filter.Length equals filterStr.Length, so this drops only the last two
                    ' characters 'OR' and keeps the space before them, giving '... AND (
                    ' DistTypeID = 7 OR DistTypeID = 8 )'.
                    filterStr = filterStr.Substring(0, filter.Length - 2) & ")"
                End If

                Dim DistTypeID As Int16

                Try
                    loRows = GeneratedDataset.RunDisturbanceScenarioLookupForm.Table.Select(filterStr)
                    For Each lorow As DataRow In loRows
                        ' Although the variable is named DistTypeID, the values collected are
                        ' DisturbanceGroupScenarioID values, stored as Int16.
                        DistTypeID = lorow("DisturbanceGroupScenarioID")
                        If Not DgsIds.Contains(DistTypeID) Then
                            DgsIds.Add(DistTypeID)
                        End If
                    Next
                Catch ex As Exception
                End Try
            End If

        End If

        Return DgsIds
    End Function

    ''' <summary>
    ''' Expands each selected group scenario into one lookup row per SPU in its SPU group. Every
    ''' added row is tied to rdsId and carries the group's own disturbance type.
    ''' </summary>
    Public Function insertRdsLookupByAddingDgs(ByVal rdsId As Int16, ByRef dgsids As ListBox.SelectedObjectCollection) As Boolean
        Dim dgs_id As Int16
        Dim dt_id As Int16
        Dim ret As Boolean = True

        Try
            For Each value As DataRowView In dgsids
                ' Each selected item must be a DataRowView whose row has a
                ' DisturbanceGroupScenarioID column. Any other item type throws at the For Each
                ' cast, which ends the loop and makes the function return False.
                dgs_id = value.Row.Item("DisturbanceGroupScenarioID")
                ' If the ID has no row, reading DistTypeID throws. That ends the whole loop, rows
                ' already added stay, and the function returns False.
                Dim lorow As GeneratedDataset.DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow = GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(dgs_id)
                dt_id = lorow.DistTypeID
                Dim spuids As ArrayList = GeneratedDataset.SPUGroupLookupForm.GetSpuIdsBySpuGrpId(lorow.SPUGroupID)
                For Each spuid As Integer In spuids
                    ' VB's And does not short-circuit, so AddRow runs for every SPU even after an
                    ' earlier call returned False. ret becomes False once any AddRow returns
                    ' False.
                    ret = ret And GeneratedDataset.RunDisturbanceScenarioLookupForm.AddRow(dt_id, dgs_id, rdsId, spuid, True, True)
                Next
            Next
        Catch ex As Exception
            ret = False
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' delete the disturbance lookup information by given rds id and dgs id list.
    ''' </summary>
    Public Function RemoveLookupByRdsAndDgsList(ByVal rdsId As Int16, ByRef dgsids As ListBox.SelectedObjectCollection) As Boolean
        ' Removes lookup rows for rdsId and each selected group scenario, making one
        ' RemoveLookupByRdsAndDgs call per selection.
        Dim dgs_id As Int16
        Dim ret As Boolean = True

        Try
            For Each value As DataRowView In dgsids
                dgs_id = value.Row.Item("DisturbanceGroupScenarioID")
                ' As in the insert, And evaluates both sides, so every selection is attempted. An
                ' exception is swallowed and ret is returned unchanged, so the result reflects
                ' only the calls that finished before it.
                ret = ret And GeneratedDataset.RunDisturbanceScenarioLookupForm.RemoveLookupByRdsAndDgs(rdsId, dgs_id, True, True)
            Next
        Catch ex As Exception
        End Try
        Return ret
    End Function

#End Region

End Class
