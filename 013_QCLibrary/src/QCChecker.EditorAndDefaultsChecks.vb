' Runs quality-control checks on growth curve associations, transition rule proportions and
' disturbance matrix assumptions, and reports each problem through the QCCheckerMessage event with
' a severity string and the editor tool it belongs to. Database-backed checks pass a query name
' and SQL to getTable, read the result from the shared _ds DataSet under that name, and then
' remove the table so the same name can be loaded again. Other checks filter the typed tables of
' GeneratedDataset in memory with DataTable.Select. Messages are built in the shared sbTemp
' builder, which each check clears before use and after each raise, and the shared row fields are
' overwritten freely, so checks on one instance must not overlap. Failures are written to Log
' instead of being thrown to the caller.
#If Not TARGET_DB = "ACCESS" Then
Imports System.Data.SqlClient
#End If
Imports CBMDataLayer.DBInterface
Imports CBMDatasets
Imports CBMDatasets.CBMData
Imports CBMDatasets.GeneratedDataset
Imports Logger
Imports StringUtilities

Partial Public Class QCChecker
    ''' <summary>
    ''' Handler signature for QCCheckerMessage: the first argument is the severity, which in these
    ''' checks is "WARNING" or "ERROR"; the second is the finished message text; the third is the
    ''' editor tool whose data caused the issue.
    ''' </summary>
    Public Delegate Sub QCCheckerMessageEventHandler(ByVal type As String, ByVal msg As String, ByVal toolName As QCConstHelper.CBMTools)

#Region " Module Variables "
#End Region

    '*******************************************************************************
    '*******************************************************************************
    '* Code for check routines based on Growth Curve Editor
    '*******************************************************************************
    '*******************************************************************************


#Region " QC routines for Growth Curve Editor "


#Region " GC Assocs Tab - Incomplete Data Checks"

    ''' <summary>
    ''' Raises a WARNING for each species row whose species type occurs more than once on the same
    ''' growth curve of the given scenario. The loop visits every species row, so duplicates are
    ''' reported once per repeated row. For example, a curve with species types 5, 5 and 7 gets two
    ''' warnings, one for each type-5 row, and none for type 7.
    ''' </summary>
    Private Sub CheckForGCWithDuplicateSpeciesComponents(ByVal spuGroupGrowthAssumptionID As Integer)
        Dim gcText As String, spuText As String
        Dim gcid As Integer, specTypeID As Integer
        Dim rowGCAssoc As DataRow, rowGCSpecies As DataRow

        sbTemp.Length = 0

        Try
            ' The scenario ID is concatenated into the Select filter. The result is every
            ' association row of that scenario, one per linked curve.
            Dim rowsGCAssoc() As DataRow = GeneratedDataset.GCAssociationForm.Table.Select("SPUGroupGrowthScenarioID=" & spuGroupGrowthAssumptionID)
            For Each rowGCAssoc In rowsGCAssoc
                ' row and row2 are class-level fields shared with the other checks, so their
                ' values after this method are whatever was visited last.
                row = rowGCAssoc
                Dim rowsGCSpecies() As DataRow = GeneratedDataset.GCSpeciesForm.Table.Select("GCID=" & row("GCID") & "AND (GCID <> -1)")
                For Each rowGCSpecies In rowsGCSpecies
                    row2 = rowGCSpecies

                    gcid = CInt(row2("GCID"))
                    specTypeID = CInt(row2("SpeciesTypeID"))


                    ' The HAVING clause keeps the group only when the count exceeds 1. The result
                    ' table is therefore non-empty exactly when this curve has another row with
                    ' the same species type.
                    getTable("qryDuplicateSpeciesComponents", "SELECT tblGCSpecies.SpeciesTypeID, Count(tblGCSpecies.SpeciesTypeID) AS CountOfUniqueSpeciesForGivenGCID FROM tblGCSpecies WHERE tblGCSpecies.GCID=" & gcid & " AND tblGCSpecies.SpeciesTypeID=" & specTypeID & " GROUP BY tblGCSpecies.SpeciesTypeID HAVING (((Count(tblGCSpecies.SpeciesTypeID))>1));")
                    If _ds.Tables("qryDuplicateSpeciesComponents").Rows.Count > 0 Then
                        ' Names are resolved only when a duplicate is found, so the lookups run
                        ' once per reported row.
                        spuText = GeneratedDataset.SPUGroupGrowthScenarioForm.Table.FindBySPUGroupGrowthScenarioID(spuGroupGrowthAssumptionID).Name
                        gcText = GeneratedDataset.GCForm.Table.FindByGCID(gcid).Name

                        sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QC_DuplicateSpeciesComponentsForSPUGroupAssumption"), spuText, gcText))
                        RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString(), QCConstHelper.CBMTools.GROWTHCURVEEDITOR)
                        sbTemp.Length = 0
                    End If
                    ' The query table is dropped inside the loop, before the next getTable call
                    ' reuses the same name.
                    _ds.Tables.Remove("qryDuplicateSpeciesComponents")
                Next
            Next
            CollectGarbage()
            sbTemp.Length = 0
        Catch ex As Exception
            ' An exception is logged under the SPU group growth assumption heading, and processing
            ' stops. Rows not yet visited are not checked.
            Log.WriteLine(String.Format(GetStringResource("QCErrorOccurredInQualityControl"), GetStringResource("QC_SPUGroupGrowthAssumptionData")), Logger.EnumModule.LogIcons.Normal)
            Log.WriteLine(ex.ToString(), Logger.EnumModule.LogIcons.Normal)
        End Try
    End Sub

#Region " OLD STUFF - ALMOST IDENTICAL TO CHECK ABOVE "

    ''' <summary>
    ''' Raises an ERROR when the scenario has no real growth curve linked to it. The GCID -1
    ''' association alone does not count.
    ''' </summary>
    Private Sub CheckForEmptySPUGroupGrowthAssumption(ByVal spuGroupGrowthAssumptionID As Integer)

        sbTemp.Length = 0
        Try
            'make sure at least one gc is associated with given spu group assumption
            getTable("qryGCsForGivenSPUGroupID", "SELECT [tblSPUGroupGrowthScenario].[Name], [tblGCAssociation].[GCID] FROM tblGCAssociation, tblSPUGroupGrowthScenario WHERE [tblGCAssociation].[SPUGroupGrowthScenarioID]=[tblSPUGroupGrowthScenario].[SPUGroupGrowthScenarioID] AND [tblGCAssociation].[SPUGroupGrowthScenarioID]=" & spuGroupGrowthAssumptionID & ";")

            ' The flag starts True and is cleared in two cases. Zero rows clears it. Exactly one
            ' row with GCID -1 also clears it. For example, GCIDs {-1} raise the error, while
            ' GCIDs {-1, 12} give two rows and raise nothing.
            Dim foundAtLeastOneGCForGivenSPUGroupID As Boolean = True
            If _ds.Tables("qryGCsforGivenSPUGroupID").Rows.Count = 0 Then ' no rows
                foundAtLeastOneGCForGivenSPUGroupID = False
            ElseIf _ds.Tables("qryGCsforGivenSPUGroupID").Rows.Count = 1 Then ' only 1 row, could be only [--ALL--] selection (i.e. GCID=-1)
                ' Item(1) is the GCID because the query selects Name first and GCID second. The
                ' Object value is compared with -1 by late binding.
                If _ds.Tables("qryGCsforGivenSPUGroupID").Rows(0).Item(1) = -1 Then
                    foundAtLeastOneGCForGivenSPUGroupID = False
                End If
            End If

            If foundAtLeastOneGCForGivenSPUGroupID = False Then
                'this particular SPUgroupgrowthassumptionID has NO GCIDs associated with it, however, 
                'we should keep in mind, that no relationship may be applicable... 
                'hence, we need to relay that this ID is not associated with any GCIDs
                Dim spuText As String = GeneratedDataset.SPUGroupGrowthScenarioForm.Table.FindBySPUGroupGrowthScenarioID(spuGroupGrowthAssumptionID).Name
                sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QC_NoGrowthCurvesForSPUGroupAssumption"), spuText))
                RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString(), QCConstHelper.CBMTools.GROWTHCURVEEDITOR)
            End If
            sbTemp.Length = 0
            ' The table is removed only on the success path, before the garbage collection helper
            ' runs.
            _ds.Tables.Remove("qryGCsForGivenSPUGroupID")
            CollectGarbage()

        Catch ex As Exception
            Log.WriteLine(String.Format(GetStringResource("QCErrorOccurredInQualityControl"), GetStringResource("QC_SPUGroupGrowthAssumptionData")), Logger.EnumModule.LogIcons.Normal)
            Log.WriteLine(ex.ToString(), Logger.EnumModule.LogIcons.Normal)
        End Try
    End Sub

    ''' <summary>
    ''' Raises one combined ERROR listing every curve linked to the scenario that has no species
    ''' rows. The method returns early, with nothing raised, when the scenario has no associations
    ''' or has only the GCID -1 association.
    ''' </summary>
    Private Sub CheckForGCWithoutSpeciesByID(ByVal spuGroupAssumptionId As Integer)
        Try
            sbTemp.Length = 0
            Dim gcid As Object
            Try
                'make sure at least one gc is associated with given spu group assumption
                getTable("qryGCsForGivenSPUGroupID", "SELECT [tblSPUGroupGrowthScenario].[Name], [tblGCAssociation].[GCID] FROM tblGCAssociation, tblSPUGroupGrowthScenario WHERE [tblGCAssociation].[SPUGroupGrowthScenarioID]=[tblSPUGroupGrowthScenario].[SPUGroupGrowthScenarioID] AND [tblGCAssociation].[SPUGroupGrowthScenarioID]=" & spuGroupAssumptionId & ";")

                ' The early exits mirror the empty-scenario test above. Each removes the first
                ' query table before returning so that no stale table is left under that name.
                If _ds.Tables("qryGCsforGivenSPUGroupID").Rows.Count = 1 Then
                    If _ds.Tables("qryGCsforGivenSPUGroupID").Rows(0).Item(1) = -1 Then ' only 1 row, could be only [--ALL--] selection (i.e. GCID=-1)
                        _ds.Tables.Remove("qryGCsForGivenSPUGroupID")
                        Exit Sub
                    End If
                ElseIf _ds.Tables("qryGCsforGivenSPUGroupID").Rows.Count = 0 Then ' no rows
                    _ds.Tables.Remove("qryGCsForGivenSPUGroupID")
                    Exit Sub
                End If

                Dim RecordsReturned As Integer = 0

                ' The LEFT JOIN keeps curves that have no matching tblGCSpecies row, and the Is
                ' Null filter keeps only those curves. GROUP BY collapses them to one row per
                ' curve. The columns are the scenario name, the GCID and the curve name.
                getTable("qryGCsMissingGCSpecies", "SELECT tblSPUGroupGrowthScenario.Name, tblGC.GCID, tblGC.Name FROM tblSPUGroupGrowthScenario INNER JOIN ((tblGC INNER JOIN tblGCAssociation ON tblGC.GCID = tblGCAssociation.GCID) LEFT JOIN tblGCSpecies ON tblGC.GCID = tblGCSpecies.GCID) ON tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID = tblGCAssociation.SPUGroupGrowthScenarioID WHERE (((tblGCSpecies.GCSpeciesID) Is Null) AND ((tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID)=" & CInt(spuGroupAssumptionId) & ")) GROUP BY tblSPUGroupGrowthScenario.Name, tblGC.GCID, tblGC.Name")
                For Each row In _ds.Tables("qryGCsMissingGCSpecies").Rows
                    ' Rows for GCID -1 are skipped, so the association with that ID is never
                    ' reported as missing species.
                    If (CInt(row.Item(1))) <> -1 Then
                        ' Each qualifying row appends one formatted block built from column 0 and
                        ' the labelled GCID and curve name. Blocks for several curves are
                        ' concatenated into a single message.
                        gcid = row.Item(0)
                        sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QC_MissingGrowthCurvesForSPUGroupAssumption"), gcid))
                        sbTemp.AppendFormat("{0}:{1}, {2}:{3}", GetStringResource("QCMsgIncompleteGC1"), CStr(row.Item(1)), GetStringResource("QCMsgIncompleteGC2"), CStr(row.Item(2)))
                    End If
                Next

                ' A non-zero Length converts to True here, so the event fires only when at least
                ' one curve was appended.
                If sbTemp.Length Then
                    RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString(), QCConstHelper.CBMTools.GROWTHCURVEEDITOR)
                    sbTemp.Length = 0
                End If
                _ds.Tables.Remove("qryGCsForGivenSPUGroupID")
                _ds.Tables.Remove("qryGCsMissingGCSpecies")
                CollectGarbage()
            Catch ex As Exception
                Log.WriteLine(String.Format(GetStringResource("QCErrorOccurredInQualityControl"), GetStringResource("QC_SPUGroupGrowthAssumptionData")), Logger.EnumModule.LogIcons.Normal)
                Log.WriteLine(ex.ToString(), Logger.EnumModule.LogIcons.Normal)
            End Try

        Catch ex As Exception
            ' catch exceptions and do nothing
        End Try
    End Sub

#End Region

#End Region

#End Region

#Region " QC routines for Transition Rule editor "

    ''' <summary>
    ''' Sums option proportions per scenario, option, classifier set and age interval across all
    ''' scenarios in the database. Every group above 1.001 gets its own detailed ERROR. A second
    ''' pass raises a single generic WARNING if any group sums below 1. For example, proportions 0.6
    ''' and 0.5 sum to 1.1 and produce the detailed error, while 0.4 and 0.5 sum to 0.9 and produce
    ''' the warning.
    ''' </summary>
    Private Sub CheckForTransitionRuleIssues()
        Dim spuGroupTRText As String, disturbanceText As String, forestStandType As String
        Dim beginIntervalSWA As String, endIntervalSWA As String, beginIntervalHWA As String, endIntervalHWA As String
        sbTemp.Length = 0

        Try

            ' The columns are, by index: 0 scenario ID, 1 option ID, 2 summed proportion, 3
            ' classifier set ID, and 4 to 7 the begin and end softwood and hardwood ages. The code
            ' below reads them by these positions.
            getTable("qryTransitionRuleProportions", "SELECT [tblSPUGroupTRScenarioLookup].[SPUGroupTRScenarioID], [tblSPUGroupTRScenarioLookup].[OptionID], Sum([tblTransitionRuleOptionsLookup].[Proportion]) AS SumOfProportion, [tblSPUGroupTRScenarioLookup].[ClassifierSetID], [tblSPUGroupTRScenarioLookup].[BeginSWAge], [tblSPUGroupTRScenarioLookup].[EndSWAge], [tblSPUGroupTRScenarioLookup].[BeginHWAge], [tblSPUGroupTRScenarioLookup].[EndHWAge] FROM (tblTransitionRuleOptions INNER JOIN tblSPUGroupTRScenarioLookup ON [tblTransitionRuleOptions].[OptionID]=[tblSPUGroupTRScenarioLookup].[OptionID]) INNER JOIN tblTransitionRuleOptionsLookup ON [tblTransitionRuleOptions].[OptionID]=[tblTransitionRuleOptionsLookup].[OptionID] GROUP BY [tblSPUGroupTRScenarioLookup].[SPUGroupTRScenarioID], [tblSPUGroupTRScenarioLookup].[OptionID], [tblSPUGroupTRScenarioLookup].[ClassifierSetID], [tblSPUGroupTRScenarioLookup].[BeginSWAge], [tblSPUGroupTRScenarioLookup].[EndSWAge], [tblSPUGroupTRScenarioLookup].[BeginHWAge], [tblSPUGroupTRScenarioLookup].[EndHWAge];")
            For Each row In _ds.Tables("qryTransitionRuleProportions").Rows
                ' The sum is compared unrounded, so a sum such as 1.2 is reported. The 0.001
                ' band absorbs floating-point rounding, as in the matrix row-sum check.
                If CDbl(row.Item(2)) > 1.001 Then
                    spuGroupTRText = ""
                    disturbanceText = ""
                    forestStandType = "" : beginIntervalSWA = "" : endIntervalSWA = "" : beginIntervalHWA = "" : endIntervalHWA = ""
                    '1 - get SPUGroup name based on Assumptions
                    getTable("qrySingleGroupTRScenario_ForGivenID", "SELECT tblSPUGroupTRScenario.Name, tblSPUGroupTRScenario.DistTypeID FROM tblSPUGroupTRScenario WHERE tblSPUGroupTRScenario.SPUGroupTRScenarioID =" & row.Item(0) & ";")

                    ' Exactly one scenario row is required. Otherwise the exception thrown here is
                    ' caught at the end of the method, which skips the remaining rows and the
                    ' low-sum pass.
                    If _ds.Tables("qrySingleGroupTRScenario_ForGivenID").Rows.Count <> 1 Then
                        Throw New Exception(String.Format(GetStringResource("QCException_SPUGroupTRScenarioID"), row.Item(0)))
                    Else
                        spuGroupTRText = _ds.Tables("qrySingleGroupTRScenario_ForGivenID").Rows(0).Item(0)
                    End If

                    '2 - get DistTypeName based on DistTypeID
                    getTable("qryDisturbanceNameForGivenDistTypeID", "SELECT [tblDisturbanceType].[DistTypeName] FROM tblDisturbanceType WHERE [tblDisturbanceType].[DistTypeID]=" & _ds.Tables("qrySingleGroupTRScenario_ForGivenID").Rows(0).Item(1) & ";")
                    ' Rows(0) assumes the disturbance type exists. If it is missing, the lookup
                    ' throws and the check ends in the same way.
                    disturbanceText = _ds.Tables("qryDisturbanceNameForGivenDistTypeID").Rows(0).Item(0)

                    '3 - Get ForestStandType
                    getTable("qryForestStandType", "SELECT tblClassifierSets.Name FROM tblClassifierSets WHERE tblClassifierSets.ClassifierSetID =" & row.Item(3) & ";")
                    forestStandType = _ds.Tables("qryForestStandType").Rows(0).Item(0)

                    '4 - get rest of values
                    beginIntervalSWA = CStr(row.Item(4))
                    endIntervalSWA = CStr(row.Item(5))
                    beginIntervalHWA = CStr(row.Item(6))
                    endIntervalHWA = CStr(row.Item(7))


                    ' The resource string receives seven arguments: the scenario name, the
                    ' disturbance name, the classifier set name and the four age bounds.
                    sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCTransitionRuleTooMuchProportion"), _
                      spuGroupTRText, disturbanceText, forestStandType, beginIntervalSWA, _
                      endIntervalSWA, beginIntervalHWA, endIntervalHWA))

                    ' The message is written to the log as well as raised, so it survives even
                    ' when no handler is attached.
                    Log.WriteLine("Raising Event: " & sbTemp.ToString, Logger.EnumModule.LogIcons.Normal)


                    RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString(), QCConstHelper.CBMTools.TRANSITIONRULESEDITOR)

                    sbTemp.Length = 0
                    ' The three lookup tables are dropped for each offending row, because the next
                    ' offending row reloads them under the same names.
                    _ds.Tables.Remove("qrySingleGroupTRScenario_ForGivenID")
                    _ds.Tables.Remove("qryDisturbanceNameForGivenDistTypeID")
                    _ds.Tables.Remove("qryForestStandType")
                    CollectGarbage()
                End If

            Next
            For Each row In _ds.Tables("qryTransitionRuleProportions").Rows
                ' Any sum strictly below 1 qualifies. The warning text does not name the scenario,
                ' and Exit For limits it to one raise per call.
                If row.Item(2) < 1 Then
                    sbTemp.AppendFormat("{0}", GetStringResource("QCTransitionRuleTooLittleProportion"))
                    RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString(), QCConstHelper.CBMTools.TRANSITIONRULESEDITOR)
                    sbTemp.Length = 0
                    Exit For
                End If
            Next


            _ds.Tables.Remove("qryTransitionRuleProportions")
            CollectGarbage()

        Catch ex As Exception
            Log.WriteLine(String.Format(GetStringResource("QCErrorOccurredInQualityControl"), GetStringResource("QC_TransitionRules")), Logger.EnumModule.LogIcons.Normal)
            Log.WriteLine(ex.ToString(), Logger.EnumModule.LogIcons.Normal)
        End Try
    End Sub

#End Region

#Region " DM Assumption Checks (when running tables) "

    ''' <summary>
    ''' Runs two in-memory checks. The first is tied to the run and the second covers all
    ''' disturbance types. First, each SPU and disturbance type pair in the run's disturbance
    ''' scenario needs a matching row in the run's DM scenario lookup. For example, pair SPU 3 with
    ''' type 7 and no DM row for both raises an ERROR naming the simulation, the type and SPU 3.
    ''' Second, every disturbance type with no DM association raises a WARNING.
    ''' </summary>
    Private Sub CheckInterDependantAssumptionsBySimulationID(ByRef standInitRow As GeneratedDataset.StandInitializationData.tblStandInitializationRow, ByRef cbmRunRow As GeneratedDataset.RunTableData.tblRunTableRow, ByVal simID As Integer)
        Dim distTypeText As String, simText As String
        Dim distTypeRow As GeneratedDataset.DisturbanceTypeData.tblDisturbanceTypeRow
        Dim distTypeAssocText As String
        Dim rowRunDisturbanceLookup As GeneratedDataset.RunDisturbanceScenarioLookupData.tblRunDisturbanceScenarioLookupRow

        Try
            ' make sure that, for each disttype referenced by the runDisturbanceScenarioLookup for this sim,
            ' there are a corresponding set of DM assumptions
            For Each rowRunDisturbanceLookup In GeneratedDataset.RunDisturbanceScenarioLookupForm.Table.Select("RunDisturbanceScenarioID=" & cbmRunRow.RunDisturbanceScenarioID)
                ' All three keys must match in the same lookup row. A row for the right SPU but a
                ' different disturbance type does not satisfy the check.
                If GeneratedDataset.RunDMScenarioLookupForm.Table.Select("RunDMScenarioID=" & cbmRunRow.RunDMScenarioID & " AND SPUID=" & rowRunDisturbanceLookup.SPUID & " AND DistTypeID=" & rowRunDisturbanceLookup.DistTypeID).Length = 0 Then
                    ' then we are missing DM assumptions for the given disttype/SPU
                    ' log an error
                    distTypeText = GeneratedDataset.DisturbanceTypeForm.GetNameFromID(rowRunDisturbanceLookup.DistTypeID)
                    ' FindBySimulationID is dereferenced directly, so an unknown simID throws and
                    ' goes to the catch.
                    simText = GeneratedDataset.SimulationAssumptionForm.Table.FindBySimulationID(simID).Name
                    sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCDMAssumptionInsufficient"), simText, distTypeText, rowRunDisturbanceLookup.SPUID))
                    RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString(), QCConstHelper.CBMTools.DISTURBANCEMATRIXCOMPOSER)
                    sbTemp.Length = 0
                End If
            Next

            ' This pass ignores the run and the simulation and scans every disturbance type in the
            ' dataset. It reports to the matrix editor rather than the composer.
            For Each distTypeRow In GeneratedDataset.DisturbanceTypeForm.Table.Rows
                If GeneratedDataset.DMAssociationForm.Table.Select("DistTypeID=" & distTypeRow.DistTypeID).Length = 0 Then
                    ' no assoc. assumption for the given disttype
                    distTypeAssocText = GeneratedDataset.DisturbanceTypeForm.GetNameFromID(distTypeRow.DistTypeID)
                    sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCNoDistTypeDMAssociation"), distTypeAssocText))
                    RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString(), QCConstHelper.CBMTools.DISTURBANCEMATRIXEDITOR)
                    sbTemp.Length = 0
                End If
            Next
        Catch ex As Exception
            ' Only the exception text is logged here, without the heading line the other checks
            ' write first.
            Log.WriteLine(ex.ToString(), Logger.EnumModule.LogIcons.Normal)
        End Try
    End Sub

#End Region

#Region " Empty JUnk - No defaults "

    ''' <summary>
    ''' Every method in this region has an empty Try block. A call raises no QCCheckerMessage,
    ''' writes nothing to the log and leaves sbTemp and _ds untouched.
    ''' </summary>
    Private Sub CheckDefaultSPUS()
        Try
        Catch ex As Exception
            ' catch exceptions and do nothing
        End Try
    End Sub


    Private Sub CheckDefaultAfforestationPreTypes()
        Try
        Catch ex As Exception
            ' catch exceptions and do nothing
        End Try
    End Sub


    Private Sub CheckDefaultPERDParams()
        Try
        Catch ex As Exception
            ' catch exceptions and do nothing
        End Try
    End Sub


    Private Sub CheckDefaultBiomassToCarbonParams()
        Try
        Catch ex As Exception
            ' catch exceptions and do nothing
        End Try
    End Sub

    Private Sub CheckDefaultClimateParams()
        Try
        Catch ex As Exception
            ' catch exceptions and do nothing
        End Try
    End Sub

    Private Sub CheckDefaultDisturbanceTypes()
        Try
        Catch ex As Exception
            ' catch exceptions and do nothing
        End Try
    End Sub

    Private Sub CheckDefaultDMs()
        Try
        Catch ex As Exception
            ' catch exceptions and do nothing
        End Try
    End Sub

    Private Sub CheckDefaultGrowthMultipliers()
        Try
        Catch ex As Exception
            ' catch exceptions and do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Like the other members of this region, this method performs no check and has no effect when
    ''' called.
    ''' </summary>
    Private Sub CheckDefaultSpeciesTypes()
        Try
        Catch ex As Exception
            ' catch exceptions and do nothing
        End Try
    End Sub

#End Region

End Class
