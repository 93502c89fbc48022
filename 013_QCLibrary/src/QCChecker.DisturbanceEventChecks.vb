' Runs quality-control checks on disturbance events and reports each problem by raising
' QCCheckerMessage with a severity of "ERROR" or "WARNING" and the disturbance events editor as
' the target tool. The criteria check reads the event's scenario name and start time step, then
' tests each criteria row against fixed per-type limits. The event-wide check runs two grouped
' queries over tblDisturbanceEvents for forbidden pairs of sort type and target format. All the
' methods share the class's sbTemp buffer and clear it before and after each message. Every method
' catches its own exceptions and writes them to the log instead of passing them to the caller.
Option Strict On
Option Explicit On

Imports System.Text

Partial Public Class QCChecker

#Region "DataMembers"
#End Region

    '*****************************************************************************
    '
    'This Function checks the parameter bounds of the disturbance event criteria parameter boundaries
    '
    '*****************************************************************************
    Private Sub CheckDisturbanceEventCriteriaIDParameterBounds(ByVal criteriaID As Integer, ByVal eventID As Integer)
        ' Any exception in this block ends the whole check, so rows after a failing one are never
        ' tested. One example is a missing event or scenario, where the typed Find returns Nothing
        ' and the property access then throws.
        Try
            ' The scenario name comes from a two-step lookup: the event row gives
            ' DisturbanceGroupScenarioID, and that ID finds the scenario row. The name then labels
            ' every message raised for this criteria set.
            Dim dsgs As String = GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(GeneratedDataset.DisturbanceEventForm.Table.FindByDisturbanceEventID(eventID).DisturbanceGroupScenarioID).Name

            ' The event's TimeStepStart is reported as the year in each message. It is not used in
            ' any comparison.
            Dim year As Integer = GeneratedDataset.DisturbanceEventForm.Table.FindByDisturbanceEventID(eventID).TimeStepStart

            ' sbTemp is shared with the other checks, so it is emptied here in case an earlier
            ' caller left text in it.
            sbTemp.Length = 0

            ' The filter is built by joining text and the integer ID, for example "CriteriaID=42".
            ' It returns every lookup row for that criteria set, and an empty array raises no
            ' messages.
            Dim lookupRows() As DataRow = CType(GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table, DataTable).Select("CriteriaID=" & criteriaID)
            ' Each untyped DataRow returned by Select is converted to the typed lookup row, so
            ' CriteriaTypeID and CRValue can be read directly.
            For Each lookupRow As GeneratedDataset.DisturbanceEventCriteriaLookupData.tblDisturbanceEventCriteriaLookupRow In lookupRows


                ' The criteria type picks a single bound to test. Odd types mostly hold lower
                ' bounds and even types mostly hold upper bounds. Types 14, 16, 20, 26 and 28 have
                ' empty cases, and VB does not fall through to the next case, so they and any type
                ' outside 1–30 raise nothing.
                Select Case lookupRow.CriteriaTypeID
                    'Hardcode the limits for now
                    Case 1
                        ' The comparisons are strict, so a value of exactly 0 passes and -0.01
                        ' raises an error. The ! suffix makes the limit a Single literal.
                        If lookupRow.CRValue < 0.0! Then
                            ' The format arguments are, in order: a label resource for the
                            ' quantity, the scenario name, the start time step and the limit. The
                            ' result is appended through a "{0}" format so the text goes into
                            ' sbTemp unchanged.
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold"), [Global].StringUtilities.GetStringResource("QCValueMinimumTotalBiomassCarbon"), dsgs, year, 0.0!))
                            ' Going below a lower bound is reported as an ERROR.
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            ' The buffer is cleared right after each message so the next row's
                            ' text does not build on this one.
                            sbTemp.Length = 0
                        End If
                    Case 2
                        ' A value over the upper bound raises only a WARNING, so for example
                        ' 1000.5 is flagged and 1000 is not.
                        If lookupRow.CRValue > 1000.0! Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueAboveMaxWarningThreshold"), [Global].StringUtilities.GetStringResource("QCValueMaximumTotalBiomassCarbon"), dsgs, year, 1000.0!))
                            RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 3
                        If lookupRow.CRValue < 0.0! Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold"), [Global].StringUtilities.GetStringResource("QCValueMinimumMerchantableSoftwoodCarbon"), dsgs, year, 0.0!))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 4
                        ' Merchantable softwood carbon has a lower warning ceiling than total
                        ' biomass carbon: 500 compared with 1000.
                        If lookupRow.CRValue > 500.0! Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueAboveMaxWarningThreshold"), [Global].StringUtilities.GetStringResource("QCValueMaximumMerchantableSoftwoodCarbon"), dsgs, year, 500.0!))
                            RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 5
                        If lookupRow.CRValue < 0.0! Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold"), [Global].StringUtilities.GetStringResource("QCValueMinimumMerchantableHardwoodCarbon"), dsgs, year, 0.0!))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 6
                        ' Type 6 uses the same 500 warning ceiling as type 4, but for hardwood.
                        If lookupRow.CRValue > 500.0! Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueAboveMaxWarningThreshold"), [Global].StringUtilities.GetStringResource("QCValueMaximumMerchantableHardwoodCarbon"), dsgs, year, 500.0!))
                            RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 7
                        ' From here on, several limits are integer literals and the messages use
                        ' the "_No_units" resources, because these quantities are codes or counts
                        ' rather than carbon amounts.
                        If lookupRow.CRValue < 0 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMinimumSoftwoodMaturity"), dsgs, year, 0))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 8
                        ' The maturity upper bound of 9 is reported as an ERROR, not a warning. A
                        ' value of 9 passes and 9.5 fails.
                        If lookupRow.CRValue > 9 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueAboveMaxErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMaximumSoftwoodMaturity"), dsgs, year, 9))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 9
                        If lookupRow.CRValue < 0 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMinimumHardwoodMaturity"), dsgs, year, 0))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 10
                        ' Hardwood maturity uses the same 0–9 range as softwood (types 7 and 8).
                        If lookupRow.CRValue > 9 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueAboveMaxErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMaximumHardwoodMaturity"), dsgs, year, 9))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 11
                        If lookupRow.CRValue < 0 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMinimumSoftwoodManagementType"), dsgs, year, 0))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 12
                        ' The management type must not exceed 2. Together with type 11 this allows
                        ' the range 0 to 2, and going outside it is an error.
                        If lookupRow.CRValue > 2 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueAboveMaxErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMaximumSoftwoodManagementType"), dsgs, year, 2))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 13
                        ' The growth curve lower bound is -1, not 0, so a value of -1 passes and
                        ' only values below it are flagged.
                        If lookupRow.CRValue < -1 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMinimumSoftwoodGrowthCurve"), dsgs, year, -1))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 14
                    ' The empty Case 14 ends here without testing anything. Control does not
                    ' continue into Case 15.
                    Case 15
                        If lookupRow.CRValue < -1 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMinimumHardwoodGrowthCurve"), dsgs, year, -1))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 16
                    ' The empty Case 16 raises nothing. Case 17 begins the softwood age bounds.
                    Case 17
                        If lookupRow.CRValue < 0 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMinimumSoftwoodAge"), dsgs, year, 0))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 18
                        ' An age above 5000 raises a WARNING rather than an error, so a large age
                        ' is allowed to stand.
                        If lookupRow.CRValue > 5000 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueAboveMaxWarningThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMaximumSoftwoodAge"), dsgs, year, 5000))
                            RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 19
                        If lookupRow.CRValue < 0 Then
                            ' Type 19 checks only a lower bound of 0. Case 20 is empty, so
                            ' merchantability class has no upper limit here.
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCVAlueMinimumMerchantabilityClass"), dsgs, year, 0))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 20
                    Case 21
                        ' Merchantable biomass carbon uses the Single-typed resources with units,
                        ' as the other carbon types (1–6) do.
                        If lookupRow.CRValue < 0.0! Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold"), [Global].StringUtilities.GetStringResource("QCValueMinimumMerchantableBiomassCarbon"), dsgs, year, 0.0!))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 22
                        ' The 500 ceiling matches the merchantable softwood and hardwood ceilings,
                        ' and it only warns.
                        If lookupRow.CRValue > 500.0! Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueAboveMaxWarningThreshold"), [Global].StringUtilities.GetStringResource("QCValueMaximumMerchantableBiomassCarbon"), dsgs, year, 500.0!))
                            RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 23
                        If lookupRow.CRValue < 0 Then
                            ' Hardwood management type repeats the 0–2 range of types 11 and 12.
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMinimumHardwoodManagementType"), dsgs, year, 0))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 24
                        If lookupRow.CRValue > 2 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueAboveMaxErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMaximumHardwoodManagementType"), dsgs, year, 2))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 25
                        ' Last disturbance type has only a lower bound. Case 26 is empty, so no
                        ' maximum is tested.
                        If lookupRow.CRValue < 0 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMinimumLastDisturbanceType"), dsgs, year, 0))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 26
                    Case 27
                        ' Time since last disturbance must not be negative. Case 28 after it is
                        ' empty, so no maximum is tested.
                        If lookupRow.CRValue < 0 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCVAlueMinimumTimeSinceLastDisturbance"), dsgs, year, 0))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 28
                    Case 29
                        ' Hardwood age keeps the softwood age rules: an error below 0 (here) and a
                        ' warning above 5000 (type 30).
                        If lookupRow.CRValue < 0 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueBelowMinErrorThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMinimumHardwoodAge"), dsgs, year, 0))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                    Case 30
                        ' Type 30 is the last handled type and mirrors type 18.
                        If lookupRow.CRValue > 5000 Then
                            sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCValueAboveMaxWarningThreshold_No_units"), [Global].StringUtilities.GetStringResource("QCValueMaximumHardwoodAge"), dsgs, year, 5000))
                            RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                            sbTemp.Length = 0
                        End If
                End Select
            Next

        Catch ex As Exception
            ' The exception is logged in full, and no QC message is raised for it, so the caller
            ' sees no sign that the check stopped early.
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ERRORICON)
        End Try

    End Sub

    ''' <summary>
    ''' The option ID is not read. The method resolves the event's scenario name and start time
    ''' step, clears sbTemp, and raises no message. If the event or scenario cannot be found, the
    ''' logging handler is reached.
    ''' </summary>
    Private Sub CheckDisturbanceEventOptionIDParameterBounds(ByVal optionID As Integer, ByVal eventID As Integer)
        Try
            ' This uses the same two-step lookup as the criteria check. A missing event or
            ' scenario throws here and is logged.
            Dim dsgs As String = GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(GeneratedDataset.DisturbanceEventForm.Table.FindByDisturbanceEventID(eventID).DisturbanceGroupScenarioID).Name

            Dim year As Integer = GeneratedDataset.DisturbanceEventForm.Table.FindByDisturbanceEventID(eventID).TimeStepStart

            ' This leaves the shared buffer empty for whichever check runs next.
            sbTemp.Length = 0

        Catch ex As Exception
            ' Failures in the lookups above are logged and not passed on to the caller.
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ERRORICON)
        End Try

    End Sub

    ''' <summary>
    ''' The two queries run one after the other inside a single Try block, so an exception in the
    ''' first one also skips the second.
    ''' </summary>
    Private Sub CheckForDistEventIssues()
        Try
            ' The result is read back from _ds under the name passed here. HAVING fixes both the
            ' sort condition (6) and the format (2), so GROUP BY returns at most one row however
            ' many events match.
            getTable("qryDistEventSortingTypeErrors1", "SELECT tblDisturbanceEvents.SortingCondition, tblDisturbanceEvents.DistFormat" & _
              " FROM tblDisturbanceEvents" & _
              " GROUP BY tblDisturbanceEvents.SortingCondition, tblDisturbanceEvents.DistFormat" & _
              " HAVING (((tblDisturbanceEvents.SortingCondition)=6) AND ((tblDisturbanceEvents.DistFormat)=2))")

            ' A row count above zero means at least one event uses this forbidden pair.
            If _ds.Tables("qryDistEventSortingTypeErrors1").Rows.Count > 0 Then

                ' Because the grouped query returns at most one row, this message is raised at
                ' most once for the first query.
                For Each dr As DataRow In _ds.Tables("qryDistEventSortingTypeErrors1").Rows

                    ' The text is fixed. It names neither event nor scenario, so the user must
                    ' find the matching events in the editor.
                    sbTemp.Append("There are disturbance events in this simulation trying to use a random sort type with a merchantable carbon target type.  This is currently not available in Operational Scale Carbon budget model.")
                    ' The sort and target combination is reported as an ERROR, not a warning.
                    RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                    sbTemp.Length = 0

                Next
            End If
            ' The named result table is removed from _ds once it has been read, so _ds holds
            ' neither query's table after the check. If the query threw, this line is skipped.
            _ds.Tables.Remove("qryDistEventSortingTypeErrors1")

            ' This query keeps every sort condition except 1 for format 3. It returns one row per
            ' distinct non-1 sort condition among format-3 events.
            getTable("qryDistEventSortingTypeErrors2", "SELECT tblDisturbanceEvents.SortingCondition, tblDisturbanceEvents.DistFormat" & _
            " FROM tblDisturbanceEvents" & _
            " GROUP BY tblDisturbanceEvents.SortingCondition, tblDisturbanceEvents.DistFormat" & _
            " HAVING (((tblDisturbanceEvents.SortingCondition)<>1) AND ((tblDisturbanceEvents.DistFormat)=3))")

            ' A result here means some format-3 event uses a sort condition other than 1.
            If _ds.Tables("qryDistEventSortingTypeErrors2").Rows.Count > 0 Then

                ' One identical message is raised for each distinct sort condition returned. For
                ' example, format-3 events with sort conditions 2 and 4 produce two messages.
                For Each dr As DataRow In _ds.Tables("qryDistEventSortingTypeErrors2").Rows

                    ' The rule in this message matches the HAVING clause: format 3 is allowed only
                    ' with sort condition 1.
                    sbTemp.Append("There are disturbance events in this simulation that use a sort type other than 'Not Sorted' with a proportion of record target type.  Proportional targets must use the 'Not Sorted' sort type.")
                    RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR)
                    sbTemp.Length = 0

                Next
            End If
            ' As with the first query, the table is removed after reading so that _ds does not
            ' keep it.
            _ds.Tables.Remove("qryDistEventSortingTypeErrors2")

        Catch ex As Exception
            ' An exception from either query or either Remove is logged here, and the rest of the
            ' method is skipped.
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ERRORICON)
        End Try

    End Sub

End Class
