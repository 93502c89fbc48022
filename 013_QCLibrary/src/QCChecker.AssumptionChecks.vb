Option Explicit On

Imports System.Text
Imports [Global]
Imports GeneratedDataset

Partial Public Class QCChecker

    ''' <summary>
    ''' CheckBiomassTurnoverAssumption
    ''' </summary>
    Private Sub CheckBiomassTurnoverAssumption()
        Try
            For Each biomassTurnoverAssumption As RunBiomassTurnoverScenarioData.tblRunBiomassTurnoverScenarioRow In RunBiomassTurnoverScenarioForm.Table.Rows
                ' An exception inside the per-ID check is logged there, so the loop still goes on
                ' to the next biomass turnover row.
                CheckBiomassTurnoverAssumptionByID(biomassTurnoverAssumption.RunBiomassTurnoverScenarioID)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the coverage check first and then the parameter-bound check; each catches its own
    ''' errors, so the bounds check runs even if coverage fails.
    ''' </summary>
    Private Sub CheckBiomassTurnoverAssumptionByID(ByVal assumptionId As Integer)
        Try
            CheckSPUCoverageByBioTurnoverAssumptionID(assumptionId)
            CheckBioTurnoverAssumptionParameterBounds(assumptionId)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub CheckSPUCoverageByBioTurnoverAssumptionID(ByVal bioTurnoverAssumptionID As Integer)
        sbTemp.Length = 0
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub CheckClimateAssumption()
        Try
            ' Each climate scenario row is checked independently by its RunClimateScenarioID.
            For Each climateAssumption As RunClimateScenarioData.tblRunClimateScenarioRow In RunClimateScenarioForm.Table.Rows
                CheckClimateAssumptionByID(climateAssumption.RunClimateScenarioID)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clears sbTemp first because the builder is shared by every check and may hold text left
    ''' behind by an earlier failure.
    ''' </summary>
    Private Sub CheckClimateAssumptionByID(ByVal assumptionID As Integer)
        sbTemp.Length = 0
        Try
            CheckSPUCoverageByClimateAssumptionID(assumptionID)
            CheckClimateAssumptionParameterBounds(assumptionID)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub CheckSPUCoverageByClimateAssumptionID(ByVal climateAssumptionID As Integer)
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub CheckDisturbanceAssumptions()
        Try
            ' Each disturbance scenario row is checked independently by its
            ' RunDisturbanceScenarioID.
            For Each disturbanceAssumption As RunDisturbanceScenarioData.tblRunDisturbanceScenarioRow In RunDisturbanceScenarioForm.Table.Rows
                CheckDisturbanceAssumptionsByID(disturbanceAssumption.RunDisturbanceScenarioID)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Runs four checks in a fixed order: SPU coverage, parameter bounds, disturbance coverage,
    ''' then the transition rules reached through the scenario's disturbance groups.
    ''' </summary>
    Private Sub CheckDisturbanceAssumptionsByID(ByVal assumptionID As Integer)
        sbTemp.Length = 0
        Try
            CheckForSPUCoverageByDisturbanceAssumptionID(assumptionID)
            CheckDisturbanceAssumptionParameterBounds(assumptionID)
            CheckForDisturbanceCoverageByDisturbanceAssumptionID(assumptionID)
            CheckTransitionAssumptionsByDisturbanceAssumptionID(assumptionID)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub CheckForSPUCoverageByDisturbanceAssumptionID(ByVal disturbanceAssumptionID As Integer)
        sbTemp.Length = 0
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub CheckForDisturbanceCoverageByDisturbanceAssumptionID(ByVal disturbanceAssumptionID As Integer)
        sbTemp.Length = 0
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Follows disturbance scenario → lookup rows → disturbance group scenario → SPU group
    ''' transition-rule scenario, and checks each transition-rule scenario reached this way.
    ''' </summary>
    Private Sub CheckTransitionAssumptionsByDisturbanceAssumptionID(ByVal runDisturbanceAssumptionID As Integer)
        Try
            ' The filter is built by concatenating the integer ID, e.g. ID 7 gives
            ' "RunDisturbanceScenarioID=7"; zero matching rows means the loop body never runs.
            Dim rowTRLookups() As DataRow = RunDisturbanceScenarioLookupForm.Table.Select("RunDisturbanceScenarioID=" & runDisturbanceAssumptionID)
            Dim row As RunDisturbanceScenarioLookupData.tblRunDisturbanceScenarioLookupRow
            For i As Integer = 0 To rowTRLookups.Length - 1
                row = rowTRLookups(i)
                ' If any lookup row fails, for example because its disturbance group is not found,
                ' the single Try around the loop ends this ID's remaining rows and logs the
                ' exception.
                CheckTransitionRuleAssumptionsByID(DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(row.DisturbanceGroupScenarioID).SPUGroupTRScenarioID)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks every SPU group transition-rule scenario row directly, independent of any disturbance
    ''' scenario that references it.
    ''' </summary>
    Private Sub CheckTransitionRuleAssumptions()
        Try
            For Each transitionRuleAssumption As SPUGroupTRScenarioData.tblSPUGroupTRScenarioRow In SPUGroupTRScenarioForm.Table.Rows
                CheckTransitionRuleAssumptionsByID(transitionRuleAssumption.SPUGroupTRScenarioID)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub CheckTransitionRuleAssumptionsByID(ByVal assumptionID As Integer)
        sbTemp.Length = 0
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Finds disturbance matrix rows whose transfer proportions do not add up to 1 and raises one
    ''' ERROR per offending row.
    ''' </summary>
    Private Sub CheckForDMIssues()
        Try
            ' Joins each matrix value row to its source-name row of the same structure and sums
            ' proportions per matrix row; sums from 0.999 to 1.001 pass, so proportions 0.6 and
            ' 0.3 (sum 0.9) are reported, while a sum of 0.9995 passes.
            getTable("qryDMsWithBadRowSum", "SELECT tblDM.DMID, tblDM.Name, tblDMValuesLookup.DMRow, Sum(tblDMValuesLookup.Proportion) AS SumOfProportion, tblSourceName.Description " & _
                                                    "FROM (tblSourceName INNER JOIN tblDMValuesLookup ON tblSourceName.Row = tblDMValuesLookup.DMRow) INNER JOIN tblDM ON (tblDM.DMID = tblDMValuesLookup.DMID) AND (tblSourceName.DMStructureID = tblDM.DMStructureID) " & _
                                                    "GROUP BY tblDM.DMID, tblDM.Name, tblDMValuesLookup.DMRow, tblSourceName.Description " & _
                                                    "HAVING (((Sum(tblDMValuesLookup.Proportion))>1.001 Or (Sum(tblDMValuesLookup.Proportion))<0.999))")
            If _ds.Tables("qryDMsWithBadRowSum").Rows.Count > 0 Then
                For Each row As DataRow In _ds.Tables("qryDMsWithBadRowSum").Rows
                    ' Column 4 is the source pool description, column 1 the matrix name and column
                    ' 0 the DMID, matching the SELECT order.
                    sbTemp.AppendFormat("Invalid disturbance matrix! The {0} pool in disturbance matrix '{1}' (DM ID={2}) transfer value does not equal 100%.", row.Item(4), row.Item(1), row.Item(0))
                    RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.GROWTHCURVEEDITOR)
                    ' Cleared after each message so every reported row gets its own text instead
                    ' of accumulating onto the previous one.
                    sbTemp.Length = 0
                Next
            End If
            ' Drops the query table from _ds once read, so the dataset does not keep this result
            ' after the check.
            _ds.Tables.Remove("qryDMsWithBadRowSum")
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub CheckDMAssumptions()
        Try
            ' Each disturbance-matrix scenario row is checked independently by its
            ' RunDMScenarioID.
            For Each dmAssumption As RunDMScenarioData.tblRunDMScenarioRow In RunDMScenarioForm.Table.Rows
                CheckDMAssumptionsByID(dmAssumption.RunDMScenarioID)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Checks SPU coverage for the scenario, then checks every SPU group DM scenario linked to it
    ''' through the lookup table.
    ''' </summary>
    Private Sub CheckDMAssumptionsByID(ByVal assumptionId As Integer)
        Try
            CheckSPUCoverageByDMAssumptionID(assumptionId)
            ' Selects all lookup rows for this scenario; with no matches the loop is skipped and
            ' only the coverage check has run.
            Dim rowLookups() As DataRow = RunDMScenarioLookupForm.Table.Select("RunDMScenarioID=" & assumptionId)
            Dim row As RunDMScenarioLookupData.tblRunDMScenarioLookupRow
            For i As Integer = 0 To rowLookups.Length - 1
                row = rowLookups(i)
                CheckForEmptySPUGroupDMAssumptions(row.SPUGroupDMScenarioID)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub CheckSPUCoverageByDMAssumptionID(ByVal dMAssumptionAssumptionID As Integer)
        sbTemp.Length = 0
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub CheckForEmptySPUGroupDMAssumptions(ByVal spuGroupDMAssumptionID As Integer)
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub CheckDOMAssumptions()
        Try
            ' Each DOM turnover scenario row is checked independently by its
            ' RunDOMTurnoverScenarioID.
            For Each domAssumption As RunDOMTurnoverScenarioData.tblRunDOMTurnoverScenarioRow In RunDOMTurnoverScenarioForm.Table.Rows
                CheckDOMAssumptionsByID(domAssumption.RunDOMTurnoverScenarioID)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the shared sbTemp before the eco-boundary coverage check so no earlier text carries
    ''' into it.
    ''' </summary>
    Private Sub CheckDOMAssumptionsByID(ByVal assumptionID As Integer)
        sbTemp.Length = 0
        Try
            CheckEcoBoundaryCoverageByDOMTurnoverAssumptionID(assumptionID)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub CheckEcoBoundaryCoverageByDOMTurnoverAssumptionID(ByVal domAssumptionID As Integer)
        Try
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub CheckGrowthAssumptions()
        Try
            ' Each growth scenario row is checked independently by its RunGrowthScenarioID.
            For Each growthAssumption As RunGrowthScenarioData.tblRunGrowthScenarioRow In RunGrowthScenarioForm.Table.Rows
                CheckGrowthAssumptionsByID(growthAssumption.RunGrowthScenarioID)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the SPU coverage check and then the data-integrity check for the growth scenario.
    ''' </summary>
    Private Sub CheckGrowthAssumptionsByID(ByVal assumptionID As Integer)
        sbTemp.Length = 0
        Try
            CheckSPUCoverageByGrowthAssumptionID(assumptionID)
            CheckGrowthAssumptionDataIntegrityByID(assumptionID)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub CheckSPUCoverageByGrowthAssumptionID(ByVal runGrowthAssumptionID As Integer)
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks for duplicate run names once, then checks every run row; a scenario referenced by
    ''' several runs is checked again for each of them.
    ''' </summary>
    Private Sub CheckRunAssumptions()
        Try
            CheckForDuplicateRunAssumptionNames()
            For Each runAssumption As RunTableData.tblRunTableRow In RunTableForm.Table.Rows
                CheckRunAssumptionsByID(runAssumption.RunID)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Resolves the run row by its RunID and checks each of the seven scenario kinds the run refers
    ''' to, in a fixed order.
    ''' </summary>
    Private Sub CheckRunAssumptionsByID(ByVal assumptionId As Integer)
        Try
            ' If no row matches, the first property access throws and none of the seven checks
            ' runs for this ID; the exception is logged.
            Dim runAssumptionRow As RunTableData.tblRunTableRow = RunTableForm.Table.FindByRunID(assumptionId)
            ' Each called check catches its own exceptions, so a failure in one scenario kind
            ' still lets the later kinds be checked.
            CheckBiomassConversionAssumptionByID(runAssumptionRow.RunBiomassConversionScenarioID)
            CheckBiomassTurnoverAssumptionByID(runAssumptionRow.RunBiomassTurnoverScenarioID)
            CheckClimateAssumptionByID(runAssumptionRow.RunClimateScenarioID)
            CheckDisturbanceAssumptionsByID(runAssumptionRow.RunDisturbanceScenarioID)
            CheckDMAssumptionsByID(runAssumptionRow.RunDMScenarioID)
            CheckDOMAssumptionsByID(runAssumptionRow.RunDOMTurnoverScenarioID)
            CheckGrowthAssumptionsByID(runAssumptionRow.RunGrowthScenarioID)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reports every run name that appears on a count other than one, gathered into a single
    ''' WARNING aimed at the run composer.
    ''' </summary>
    Private Sub CheckForDuplicateRunAssumptionNames()
        sbTemp.Length = 0
        Try
            ' Groups runs by name; names "A", "A", "B" produce one row, "A" with count 2.
            getTable("qryDuplicateRunTableNames", _
                     "SELECT tblRunTable.Name, Count(tblRunTable.Name) AS CountOfRunTableName " & _
                     "FROM tblRunTable " & _
                     "GROUP BY tblRunTable.Name " & _
                     "HAVING (((Count(tblRunTable.Name))<>1));")
            If _ds.Tables("qryDuplicateRunTableNames").Rows.Count > 0 Then
                ' The QCDuplicateNames resource is a format string filled with the plural and
                ' singular labels for run assumptions, and the names are appended after it.
                sbTemp.AppendFormat("{0}", String.Format(StringUtilities.GetStringResource("QCDuplicateNames"), StringUtilities.GetStringResource("QC_RunAssumptions"), StringUtilities.GetStringResource("QC_RunAssumption")))
                Dim count As Integer = 0
                For Each row In _ds.Tables("qryDuplicateRunTableNames").Rows
                    count += 1
                    ' The counter puts a separator before every name but the first, e.g.
                    ' duplicates "A" and "C" give "'A', 'C'".
                    If count > 1 Then
                        sbTemp.Append(", ")
                    End If
                    sbTemp.AppendFormat("'{0}'", CType(row(0), String))
                Next
                RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.RUNCOMPOSER)
            End If
            ' Clears the builder whether or not a warning was raised, then removes the query table
            ' and calls CollectGarbage.
            sbTemp.Length = 0
            _ds.Tables.Remove("qryDuplicateRunTableNames")
            CollectGarbage()
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("QCErrorInRunAssumptionsCheck"))
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub CheckStandInitAssumptions()
        CheckForDuplicateStandInitAssumptionNames()
        Try
            For Each standInitAssumption As StandInitializationData.tblStandInitializationRow In StandInitializationForm.Table.Rows
                CheckStandInitAssumptionsByID(standInitAssumption.StandInitID)
                CheckForStandInitNonForestPoolMappingWithAllNonForestRecords(standInitAssumption.StandInitID)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub CheckForDuplicateStandInitAssumptionNames()
        sbTemp.Length = 0
        Try
            getTable("qryDuplicateStandInitAssumptionNames", _
                     "SELECT tblStandInitialization.Name, Count(tblStandInitialization.Name) AS CountOfStandInitializationName " & _
                     "FROM tblStandInitialization GROUP BY tblStandInitialization.Name HAVING (((Count(tblStandInitialization.Name))<>1 ));")
            If _ds.Tables("qryDuplicateStandInitAssumptionNames").Rows.Count > 0 Then
                sbTemp.AppendFormat("{0}", String.Format(StringUtilities.GetStringResource("QCDuplicateNames"), StringUtilities.GetStringResource("QC_StandInitAssumptions"), StringUtilities.GetStringResource("QC_StandInitAssumption")))
                Dim count As Integer = 0
                For Each row In _ds.Tables("qryDuplicateStandInitAssumptionNames").Rows
                    count += 1
                    If count > 1 Then
                        sbTemp.AppendFormat(", ")
                    End If
                    sbTemp.AppendFormat("'{0}'", CType(row(0), String))
                Next
                RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.STANDINITCOMPOSER)
            End If
            sbTemp.Length = 0
            _ds.Tables.Remove("qryDuplicateStandInitAssumptionNames")
            CollectGarbage()
        Catch ex As Exception
            Logger.Log.WriteLine(String.Format(StringUtilities.GetStringResource("QCErrorOccurredInQualityControl"), StringUtilities.GetStringResource("QC_StandInitAssumptions")))
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the same scenario kinds as a run except disturbance, then checks that the stand
    ''' initialization's disturbance lookups cover every forest inventory record.
    ''' </summary>
    Private Sub CheckStandInitAssumptionsByID(ByVal assumptionID As Integer)
        sbTemp.Length = 0
        Try
            ' A missing StandInitID throws here, before any scenario is checked, and the exception
            ' is logged.
            Dim runAssumptionRow As StandInitializationData.tblStandInitializationRow = StandInitializationForm.Table.FindByStandInitID(assumptionID)
            CheckBiomassConversionAssumptionByID(runAssumptionRow.RunBiomassConversionScenarioID)
            CheckBiomassTurnoverAssumptionByID(runAssumptionRow.RunBiomassTurnoverScenarioID)
            CheckClimateAssumptionByID(runAssumptionRow.RunClimateScenarioID)
            CheckDMAssumptionsByID(runAssumptionRow.RunDMScenarioID)
            CheckDOMAssumptionsByID(runAssumptionRow.RunDOMTurnoverScenarioID)
            CheckGrowthAssumptionsByID(runAssumptionRow.RunGrowthScenarioID)
            CheckForStandInitDistTypeAssociationWithAllForestRecords(assumptionID)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Compares only counts, not which records match: with 10 forest inventory records, 9 or 11
    ''' lookup rows for this stand initialization raise an ERROR, while exactly 10 raise nothing.
    ''' </summary>
    Private Sub CheckForStandInitDistTypeAssociationWithAllForestRecords(ByVal standInitAssumptionID As Integer)
        Try
            ' Counts only inventory records whose IsNonForest is False.
            Dim inventoryCounter As Integer = getScalar("SELECT Count(tblInventory.InventoryID) AS CountOfInventoryID FROM tblInventory WHERE (((tblInventory.IsNonForest)=False))")
            ' The ID is concatenated into the WHERE clause; the count covers every lookup row for
            ' the ID, whatever its inventory record.
            Dim standInitLookupCounter As Integer = getScalar("SELECT Count(tblStandInitDisturbanceLookup.InventoryID) AS CountOfInventoryID1 FROM tblStandInitDisturbanceLookup WHERE tblStandInitDisturbanceLookup.StandInitID =" & standInitAssumptionID)
            If standInitLookupCounter <> inventoryCounter Then
                ' The message is the QCMsgIncompleteStanInit resource text followed directly by
                ' the stand initialization's name.
                sbTemp.AppendFormat("{0}", StringUtilities.GetStringResource("QCMsgIncompleteStanInit") & StandInitializationForm.Table.FindByStandInitID(standInitAssumptionID).Name)
                RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.STANDINITCOMPOSER)
            End If
            ' Clears the builder on both paths so the next check starts with empty text.
            sbTemp.Length = 0
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
End Class
