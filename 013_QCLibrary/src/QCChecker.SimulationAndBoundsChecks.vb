' Runs quality-control checks over simulation, stand initialization, biomass conversion, climate
' and disturbance assumptions, and reports each problem by raising QCCheckerMessage with an ERROR
' or WARNING severity, the message text and the composer tool it concerns. Messages are built in
' the shared sbTemp builder, which each check clears before starting or after raising, so text
' from one finding does not run into the next. Duplicate checks query the database through
' getTable, read the result back from _ds under the given name and then remove that table; other
' checks filter the in-memory form tables with Select and Find lookups. Every check catches its
' own exceptions, so one failure does not stop the caller's loop.
Imports System.Text

Imports Logger
Imports GeneratedDataset
Imports [Global].StringUtilities

Partial Public Class QCChecker

    '=======================
    '   GLOBAL VARIABLES
    '=======================

    Private Sub CheckForStandInitNonForestPoolMappingWithAllNonForestRecords(ByVal standInitAssumptionID As Integer)
        ' Compares the number of inventory records flagged non-forest with the number of
        ' tblStandInitNonForest rows for the given stand initialization, and raises an ERROR
        ' naming that stand initialization when they differ. Only the totals are compared, not
        ' which InventoryIDs are mapped: with 120 non-forest records and 118 mapped rows the error
        ' fires.
        Dim maxCount As Integer
        Dim nonForestCount As Integer
        Dim ex As Exception
        Try
            ' This total covers every non-forest inventory record in the table, whatever the stand
            ' initialization.
            maxCount = getScalar("SELECT Count(tblInventory.InventoryID) AS CountOfInventoryID FROM tblInventory WHERE (((tblInventory.IsNonForest)=TRUE))")
            ' The ID is concatenated into the SQL as a plain number.
            nonForestCount = getScalar("SELECT Count(tblStandInitNonForest.InventoryID) AS CountOfInventoryID FROM tblStandInitNonForest WHERE tblStandInitNonForest.StandInitID=" & standInitAssumptionID)

            If nonForestCount <> maxCount Then
                ' The resource text is followed directly by the name of the stand initialization,
                ' looked up by its ID.
                sbTemp.AppendFormat("{0}", GetStringResource("QCMsgIncompleteStanInit_NonFor") & StandInitializationForm.Table.FindByStandInitID(standInitAssumptionID).Name)
                RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.STANDINITCOMPOSER)
            End If

            ' Cleared whether or not a message was raised, so the next check starts with an empty
            ' builder.
            sbTemp.Length = 0
        Catch ex
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exception)
        End Try
    End Sub


    ''' <summary>
    ''' Runs the two table-wide duplicate checks once, then the per-simulation checks for every row
    ''' of the simulation table.
    ''' </summary>
    Private Sub CheckSimulationAssumptions()
        Try
            CheckForDuplicateSimulationAssumptionNames()
            CheckForDuplicateSimulations()
            For Each row As SimulationAssumptionData.tblSimulationRow In SimulationAssumptionForm.Table.Rows
                CheckSimulationAssumptionsByID(row.SimulationID)
            Next
        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exception)
        End Try
    End Sub


    Private Sub CheckForDuplicateSimulationAssumptionNames()
        Dim rowCount As Integer
        Try
            ' Groups simulations by name. Because a group never has a count of zero, HAVING count
            ' <> 1 keeps only names used more than once.
            getTable("qryDuplicateSimulationAssumptionNames", "SELECT tblSimulation.Name, Count(tblSimulation.Name) AS CountOfSimulationAssumptionName FROM tblSimulation GROUP BY tblSimulation.Name HAVING (((Count(tblSimulation.Name))<>1));")
            If _ds.Tables("qryDuplicateSimulationAssumptionNames").Rows.Count > 0 Then
                sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCDuplicateNames"), GetStringResource("QC_SimulationAssumptions"), GetStringResource("QC_SimulationAssumption")))
                rowCount = 0
                ' Lists every duplicated name in one WARNING. For names A and B the text ends
                ' "'A', 'B'", because the separator is written before each name after the first.
                For Each row In _ds.Tables("qryDuplicateSimulationAssumptionNames").Rows
                    rowCount += 1
                    If rowCount > 1 Then sbTemp.AppendFormat(", ")
                    sbTemp.AppendFormat("'{0}'", CStr(row(0)))
                Next
                RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.SIMULATIONCOMPOSER)
            End If
            sbTemp.Length = 0
            ' The query table is dropped from _ds after use, so the next call works against a
            ' dataset without it.
            _ds.Tables.Remove("qryDuplicateSimulationAssumptionNames")
            CollectGarbage()
        Catch ex As Exception
            Log.WriteLine(String.Format(GetStringResource("QCErrorOccurredInQualityControl"), GetStringResource("QC_SimulationAssumptions")), EnumModule.LogIcons.Exception)
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Exception)
        End Try
    End Sub


    Private Sub CheckForDuplicateSimulations()
        Dim testStandInit As Integer
        Dim testRunID As Integer
        Dim rowCount As Integer
        ' Cleared up front because this check appends to the shared builder as soon as duplicates
        ' are found.
        sbTemp.Length = 0
        Try
            ' Groups simulations by their StandInitID and RunID pair. Both counts in a group are
            ' equal, so the HAVING clause keeps the pairs shared by more than one simulation.
            getTable("qryDuplicateSimulations", "SELECT [tblSimulation].[StandInitID], Count([tblSimulation].[StandInitID]) AS CountOfStandInit, [tblSimulation].[RunID], Count([tblSimulation].[RunID]) AS CountOfRunInit FROM tblSimulation GROUP BY [tblSimulation].[StandInitID], [tblSimulation].[RunID] HAVING (((Count(tblSimulation.StandInitID))<>1 AND Count(tblSimulation.RunID)<>1 ));")
            If _ds.Tables("qryDuplicateSimulations").Rows.Count > 0 Then
                ' Raises one WARNING per duplicated pair, each listing the names of the
                ' simulations that share it.
                For Each row In _ds.Tables("qryDuplicateSimulations").Rows
                    sbTemp.Length = 0
                    rowCount = 0
                    sbTemp.AppendFormat("{0}", GetStringResource("QC_DuplicateSimulations"))
                    testStandInit = row(0)
                    testRunID = row(2)
                    ' A second query fetches those names. Its table is removed at the end of each
                    ' iteration, so the next pair can load its results under the same name.
                    getTable("qrySimulationsForGivenStandInitAndRunInit", "SELECT tblSimulation.Name FROM tblSimulation WHERE tblSimulation.StandInitID =" & testStandInit & " AND tblSimulation.RunID=" & testRunID & ";")
                    For Each row2 In _ds.Tables("qrySimulationsForGivenStandInitAndRunInit").Rows
                        rowCount += 1
                        If rowCount > 1 Then sbTemp.Append(", ")
                        sbTemp.AppendFormat("'{0}'", row2(0))
                    Next
                    RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.SIMULATIONCOMPOSER)
                    _ds.Tables.Remove("qrySimulationsForGivenStandInitAndRunInit")
                Next
            End If
            sbTemp.Length = 0
            _ds.Tables.Remove("qryDuplicateSimulations")
            CollectGarbage()
        Catch ex As Exception
            Log.WriteLine(String.Format(GetStringResource("QCErrorOccurredInQualityControl"), GetStringResource("QC_SimulationAssumptions")), EnumModule.LogIcons.Exception)
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Exception)
        End Try
    End Sub

    ''' <summary>
    ''' Calls the general checks first, then the completeness check; only the completeness check
    ''' receives the simulation ID.
    ''' </summary>
    Private Sub CheckSimulationAssumptionsByID(ByVal assumptionID As Integer)
        sbTemp.Length = 0
        Try
            CheckForGCIssues()
            CheckForDMIssues()
            CheckForTransitionRuleIssues()
            CheckForClassifierIssues()
            CheckForDistEventIssues()
            CheckForAssumptionCompleteness(assumptionID)

        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exception)
        End Try
    End Sub

    Private Sub CheckForAssumptionCompleteness(ByVal assumptionID As Integer)
        Dim foundRunTableDetailsRow As RunTableDetailsData.tblRunTableDetailsRow
        Dim foundRunTableRow As RunTableData.tblRunTableRow
        Dim foundSimulationRow As SimulationAssumptionData.tblSimulationRow
        Dim foundStandRow As StandInitializationData.tblStandInitializationRow
        Dim ex As Exception
        Try
            ' Typed Find lookups return Nothing when the key is absent. A missing simulation row
            ' makes the following lookups throw, and the Catch logs the exception.
            foundSimulationRow = SimulationAssumptionForm.Table.FindBySimulationID(assumptionID)
            foundStandRow = StandInitializationForm.Table.FindByStandInitID(foundSimulationRow.StandInitID)
            foundRunTableRow = RunTableForm.Table.FindByRunID(foundSimulationRow.RunID)
            foundRunTableDetailsRow = RunTableDetailsForm.Table.FindByRunID(foundSimulationRow.RunID)
            'Are there any Run Details?
            If foundRunTableDetailsRow Is Nothing OrElse foundRunTableDetailsRow.ItemArray.Length = 0 Then
                ' Reached when the run has no details row. The message names the run from the run
                ' table and goes to the Run composer.
                sbTemp.AppendFormat("The Run assumption '{0}' is incomplete - tblRunDetails is empty.  This needs to be fixed before running the simulation.", foundRunTableRow.Name)
                RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.RUNCOMPOSER)
                sbTemp.Length = 0
            End If
        Catch ex
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exception)
        End Try
    End Sub

    Private Sub CheckBioConversionAssumptionParameterBounds(ByVal assumptionId As Integer)
        Dim foundRow As BiomassToCarbonData.tblBiomassToCarbonRow
        Dim vFloat As Single

        Try
            sbTemp.Length = 0

            ' Checks every biomass-to-carbon row belonging to the given conversion scenario.
            For Each foundRow In BiomassToCarbonForm.Table.Select("RunBiomassConversionScenarioID=" & assumptionId)
                vFloat = foundRow.Multiplier
                ' Select Case True takes the first case that is true, so the order sets the bands:
                ' below 0 is an error, 0 up to (but not including) 0.4 is a warning, above 1 is an
                ' error, above 0.6 up to 1 is a warning, and 0.4 through 0.6 passes. For 1.2 the
                ' error case wins because it comes before the 0.6 test; 0.7 gives only a warning.
                Select Case True
                    Case vFloat < 0.0F
                        ' The softwood flag only chooses the label in the message. The component
                        ' name comes from the BiomassID lookup, and the threshold is passed as the
                        ' last format argument.
                        If foundRow.Softwood Then
                            sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCValueBelowBioToCErrorMinThreshold"), GetStringResource("QCValueSoftwood"), BiomassComponentForm.Table.FindByBiomassID(foundRow.BiomassID).BiomassComponentName, 0.0F))
                        Else
                            sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCValueBelowBioToCErrorMinThreshold"), GetStringResource("QCValueHardwood"), BiomassComponentForm.Table.FindByBiomassID(foundRow.BiomassID).BiomassComponentName, 0.0F))
                        End If
                        RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.VOLUMETOBIOMASSCOMPOSER)
                        sbTemp.Length = 0
                    ' Values below 0 were caught by the previous case, so this case only sees 0 up
                    ' to 0.4.
                    Case vFloat < 0.4F
                        If foundRow.Softwood Then
                            sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCValueBelowBioToCWarningMinThreshold"), GetStringResource("QCValueSoftwood"), BiomassComponentForm.Table.FindByBiomassID(foundRow.BiomassID).BiomassComponentName, 0.4F))
                        Else
                            sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCValueBelowBioToCWarningMinThreshold"), GetStringResource("QCValueHardwood"), BiomassComponentForm.Table.FindByBiomassID(foundRow.BiomassID).BiomassComponentName, 0.4F))
                        End If
                        RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.VOLUMETOBIOMASSCOMPOSER)
                        sbTemp.Length = 0
                    Case vFloat > 1.0F
                        If foundRow.Softwood Then
                            sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCValueAboveBioToCErrorMaxThreshold"), GetStringResource("QCValueSoftwood"), BiomassComponentForm.Table.FindByBiomassID(foundRow.BiomassID).BiomassComponentName, 1.0F))
                        Else
                            sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCValueAboveBioToCErrorMaxThreshold"), GetStringResource("QCValueHardwood"), BiomassComponentForm.Table.FindByBiomassID(foundRow.BiomassID).BiomassComponentName, 1.0F))
                        End If
                        RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.VOLUMETOBIOMASSCOMPOSER)
                        sbTemp.Length = 0
                    ' Only values from just above 0.6 through 1.0 reach this case.
                    Case vFloat > 0.6F
                        If foundRow.Softwood Then
                            sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCValueAboveBioToCWarningMaxThreshold"), GetStringResource("QCValueSoftwood"), BiomassComponentForm.Table.FindByBiomassID(foundRow.BiomassID).BiomassComponentName, 0.6F))
                        Else
                            sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCValueAboveBioToCWarningMaxThreshold"), GetStringResource("QCValueHardwood"), BiomassComponentForm.Table.FindByBiomassID(foundRow.BiomassID).BiomassComponentName, 0.6F))
                        End If
                        RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.VOLUMETOBIOMASSCOMPOSER)
                        sbTemp.Length = 0
                End Select
            Next

        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exception)
        End Try
    End Sub

    Private Sub CheckBioTurnoverAssumptionParameterBounds(ByVal bioTurnoverAssumptionId As Integer)
        Try
        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exception)
        End Try
    End Sub

    Private Sub CheckClimateAssumptionParameterBounds(ByVal runAssumptionId As Integer)
        Dim foundRow As RunClimateScenarioLookupData.tblRunClimateScenarioLookupRow
        Try
            ' Each run climate scenario expands into its SPU group climate scenarios, and each of
            ' those is checked separately.
            For Each foundRow In RunClimateScenarioLookupForm.Table.Select("RunClimateScenarioID=" & runAssumptionId)
                CheckSPUGroupClimateAssumptionParameterBounds(foundRow.SPUGroupClimateScenarioID)
            Next
        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exception)
        End Try
    End Sub
    Private Sub CheckSPUGroupClimateAssumptionParameterBounds(ByVal spuGroupAssumptionId As Integer)
        Dim foundRow As ClimateData.tblClimateRow
        Dim vFloat As Single

        Try
            sbTemp.Length = 0

            ' Each climate row holds one time step of the group. Temperature and precipitation are
            ' checked independently, so a single row can produce two messages.
            For Each foundRow In ClimateForm.Table.Select("SPUGroupClimateScenarioID=" & spuGroupAssumptionId)

                'check mean annual temperature
                vFloat = foundRow.MeanAnnualTemp
                ' Mean annual temperature below -20 or above 40 raises only a WARNING; the bounds
                ' themselves pass.
                Select Case True
                    Case vFloat < -20.0F
                        ' The message carries the group scenario's name, the row's time step and
                        ' the bound that was crossed.
                        sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCValueBelowMATWarningMinThreshold"), SPUGroupClimateScenarioForm.Table.FindBySPUGroupClimateScenarioID(foundRow.SPUGroupClimateScenarioID).Name, foundRow.TimeStep, -20.0F))
                        RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.CLIMATEEDITOR)
                        sbTemp.Length = 0
                    Case vFloat > 40.0F
                        sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCValueAboveMATWarningMaxThreshold"), SPUGroupClimateScenarioForm.Table.FindBySPUGroupClimateScenarioID(foundRow.SPUGroupClimateScenarioID).Name, foundRow.TimeStep, 40.0F))
                        RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.CLIMATEEDITOR)
                        sbTemp.Length = 0
                End Select

                'check mean annual precipitation
                vFloat = foundRow.MeanAnnualPrecip
                ' Precipitation below 0 or above 10000 is an error. Exactly 0 and 10000
                ' pass.
                Select Case True
                    ' A precipitation error is raised at ERROR severity, unlike the temperature
                    ' findings above.
                    Case vFloat < 0.0F
                        sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCValueBelowMAPErrorMinThreshold"), SPUGroupClimateScenarioForm.Table.FindBySPUGroupClimateScenarioID(foundRow.SPUGroupClimateScenarioID).Name, foundRow.TimeStep, 0.0F))
                        RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.CLIMATEEDITOR)
                        sbTemp.Length = 0
                    Case vFloat > 10000.0F
                        sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCValueAboveMAPErrorMaxThreshold"), SPUGroupClimateScenarioForm.Table.FindBySPUGroupClimateScenarioID(foundRow.SPUGroupClimateScenarioID).Name, foundRow.TimeStep, 10000.0F))
                        RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.CLIMATEEDITOR)
                        sbTemp.Length = 0
                End Select

            Next

        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exception)
        End Try
    End Sub

    Private Sub CheckDisturbanceAssumptionParameterBounds(ByVal runDisturbanceAssumptionID As Integer)
        Dim foundRow As RunDisturbanceScenarioLookupData.tblRunDisturbanceScenarioLookupRow
        Try
            ' Walks from the run disturbance scenario to its disturbance group scenarios, and from
            ' each group to its events.
            For Each foundRow In RunDisturbanceScenarioLookupForm.Table.Select("RunDisturbanceScenarioID=" & runDisturbanceAssumptionID)
                CheckDisturbanceGroupParameterBounds(foundRow.DisturbanceGroupScenarioID)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CheckDisturbanceGroupParameterBounds(ByVal disturbanceGroupAssumptionID As Integer)
        Dim foundRow As DisturbanceEventData.tblDisturbanceEventsRow
        Try

            ' Each event in the group is checked through its ID.
            For Each foundRow In DisturbanceEventForm.Table.Select("DisturbanceGroupScenarioID=" & disturbanceGroupAssumptionID)
                CheckDisturbanceEventParameterBounds(foundRow.DisturbanceEventID)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CheckDisturbanceEventParameterBounds(ByVal eventID As Integer)
        Dim criteria As Integer
        Dim options As Integer
        Dim _overrideStaticTR As Boolean
        Try
            ' The event row is looked up three times by the same ID. An unknown ID throws, and the
            ' Catch logs the exception.
            criteria = DisturbanceEventForm.Table.FindByDisturbanceEventID(eventID).CriteriaID
            options = DisturbanceEventForm.Table.FindByDisturbanceEventID(eventID).OptionID
            _overrideStaticTR = DisturbanceEventForm.Table.FindByDisturbanceEventID(eventID).OverrideStaticTR
            ' A CriteriaID of -1 skips the criteria check.
            If criteria <> -1 Then
                CheckDisturbanceEventCriteriaIDParameterBounds(criteria, eventID)
            End If
            ' Option bounds are checked only when OverrideStaticTR is set and the OptionID is not
            ' -1; otherwise the option is ignored.
            If _overrideStaticTR = True Then
                If options <> -1 Then
                    CheckDisturbanceEventOptionIDParameterBounds(options, eventID)
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exception)
        End Try
    End Sub
End Class
