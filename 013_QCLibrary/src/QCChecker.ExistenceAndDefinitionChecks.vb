Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports Logger
Imports Logger.EnumModule
Imports [Global].StringUtilities

Partial Public Class QCChecker

#Region "Assumption Checks"
    Private Function DoDOMTurnoverAssumptionsExist() As Boolean
        Try
            ' Starts True and is cleared by any failing count, so the result is the logical AND of
            ' every check below.
            Dim bDomTurnoverAssumtpionsExists As Boolean = True
            Log.WriteLine(GetStringResource("QCMsgCheckForDOMAssumption"), LogIcons.Detail)
            ' A count of zero means no run-level scenario is defined; the negative branch of the
            ' test only guards against an odd scalar value.
            Dim iCount As Integer = getScalar("SELECT Count(tblRunDOMTurnoverScenario.RunDOMTurnoverScenarioID) AS CountOfRunDOMTurnoverScenarioID FROM tblRunDOMTurnoverScenario")
            If iCount <= 0 Then
                ' taskRequired is shared class state that this method sets but never resets, so
                ' one missing assumption stays recorded for the rest of the run.
                taskRequired = True
                sbTemp.AppendFormat("{0}", GetStringResource("QCTaskAddRunDOMTurnoverAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.DOMTURNOVERCOMPOSER)
                ' Clearing the shared buffer right after raising keeps this message's text out of
                ' the next one appended to sbTemp.
                sbTemp.Length = 0
                bDomTurnoverAssumtpionsExists = False
            End If

            ' Checks the lookup table separately, so a scenario that exists without its parameter
            ' rows is still reported.
            iCount = getScalar("SELECT Count(tblRunDOMTurnoverScenarioLookup.RunDOMTurnoverScenarioID) AS CountOfRunDOMTurnoverScenarioID FROM tblRunDOMTurnoverScenarioLookup")
            If iCount <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", GetStringResource("QCTaskAddRunDOMTurnoverAssumptionParams"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.DOMTURNOVERCOMPOSER)
                sbTemp.Length = 0
                bDomTurnoverAssumtpionsExists = False
            End If

            Return bDomTurnoverAssumtpionsExists

        Catch ex As Exception
            ' After logging, control falls off the end of the function, so the caller receives
            ' False, the default Boolean value, as if assumptions were missing.
            Log.WriteLine(GetStringResource("QCTaskErrorInCheckForDOMTurnoverAssumptions"), LogIcons.Error_Renamed)
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try
    End Function

    Private Function DoDisturbanceMatrixAssumptionsExist() As Boolean
        Try
            Dim bDisturbanceMatrixAssumptionsExist As Boolean = True
            Log.WriteLine(GetStringResource("QCMsgCheckForDSMAssumption"), LogIcons.Detail)

            Dim iCount As Integer = getScalar("SELECT Count(tblRunDMScenario.RunDMScenarioID) AS CountOfRunDMScenarioID FROM tblRunDMScenario")
            If iCount <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", GetStringResource("QCTaskAddRunDSMAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.DISTURBANCEMATRIXCOMPOSER)
                sbTemp.Length = 0
                bDisturbanceMatrixAssumptionsExist = False
            End If

            ' Runs even when the first count failed, so both missing pieces can be reported
            ' together.
            iCount = getScalar("SELECT Count(tblSPUGroupDMScenario.SPUGroupDMScenarioID) AS CountOfSPUGroupDMScenarioID FROM tblSPUGroupDMScenario")
            If iCount <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", GetStringResource("QCTaskAddSPUGroupDSMAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.DISTURBANCEMATRIXCOMPOSER)
                sbTemp.Length = 0
                bDisturbanceMatrixAssumptionsExist = False
            End If

            Return bDisturbanceMatrixAssumptionsExist

        Catch ex As Exception
            Log.WriteLine(GetStringResource("QCTaskErrorInCheckForDSMAssumptions"), LogIcons.Error_Renamed)
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same pattern for disturbance assumptions: it checks run scenarios and then
    ''' disturbance group scenarios, and returns False if either table is empty.
    ''' </summary>
    Private Function DoDisturbanceAssumptionsExist() As Boolean
        Try
            Dim bDisturbanceAssumptionsExist As Boolean = True
            Log.WriteLine(GetStringResource("QCMsgCheckForDistAssumption"), LogIcons.Detail)

            Dim iCount As Integer = getScalar("SELECT Count(tblRunDisturbanceScenario.RunDisturbanceScenarioID) AS CountOfRunDisturbanceScenarioID FROM tblRunDisturbanceScenario")
            If iCount <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", GetStringResource("QCTaskAddRunDisturbanceAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.DISTURBANCECOMPOSER)
                sbTemp.Length = 0
                bDisturbanceAssumptionsExist = False
            End If

            iCount = getScalar("SELECT Count(tblDisturbanceGroupScenario.DisturbanceGroupScenarioID) AS CountOfDisturbanceGroupScenarioID FROM tblDisturbanceGroupScenario")
            If iCount <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", GetStringResource("QCTaskAddDisturbanceGroupAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.DISTURBANCECOMPOSER)
                sbTemp.Length = 0
                bDisturbanceAssumptionsExist = False
            End If

            Return bDisturbanceAssumptionsExist

        Catch ex As Exception
            Log.WriteLine(GetStringResource("QCTaskErrorInCheckForDisturbanceAssumptions"), LogIcons.Error_Renamed)
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same pattern for growth assumptions, checking the run-level table and then the
    ''' SPU-group table.
    ''' </summary>
    Private Function DoGrowthAssumptionsExist() As Boolean
        Try
            Dim bGrowthAssumptionsExist As Boolean = True
            Log.WriteLine(GetStringResource("QCMsgCheckForGrowthAssumption"), LogIcons.Detail)

            Dim iCount As Integer = getScalar("SELECT Count(tblRunGrowthScenario.RunGrowthScenarioID) AS CountOfRunGrowthScenarioID FROM tblRunGrowthScenario")
            If iCount <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", GetStringResource("QCTaskAddRunGrowthAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.GROWTHCOMPOSER)
                sbTemp.Length = 0
                bGrowthAssumptionsExist = False
            End If

            ' Reports missing SPU-group growth scenarios even when run-level ones exist.
            iCount = getScalar("SELECT Count(tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID) AS CountOfSPUGroupGrowthScenarioID FROM tblSPUGroupGrowthScenario")
            If iCount <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", GetStringResource("QCTaskAddSPUGroupGrowthAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.GROWTHCOMPOSER)
                sbTemp.Length = 0
                bGrowthAssumptionsExist = False
            End If

            Return bGrowthAssumptionsExist

        Catch ex As Exception
            Log.WriteLine(GetStringResource("QCTaskErrorInCheckForGrowthAssumptions"), LogIcons.Error_Renamed)
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same pattern for volume-to-biomass assumptions: it checks that a run conversion
    ''' scenario exists and that stemwood parameters exist.
    ''' </summary>
    Private Function DoVolumeToBiomassAssumptionsExist() As Boolean
        Try
            Dim bVolToBioAssumptionsExists As Boolean = True
            Log.WriteLine(GetStringResource("QCMsgCheckForVolToBioAssumption"), LogIcons.Detail)

            Dim iCount As Integer = getScalar("SELECT Count(tblRunBiomassConversionScenario.RunBiomassConversionScenarioID) AS CountOfRunBiomassConversionScenarioID FROM tblRunBiomassConversionScenario")
            If iCount <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", GetStringResource("QCTaskAddRunBiomassConversionAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.VOLUMETOBIOMASSCOMPOSER)
                sbTemp.Length = 0
                bVolToBioAssumptionsExists = False
            End If

            ' Counts the scenario ID column of tblBioTotalStemwood, which under standard SQL
            ' counts only non-null values, so rows with a null scenario ID do not satisfy this
            ' check.
            iCount = getScalar("SELECT Count(tblBioTotalStemwood.RunBiomassConversionScenarioID) AS CountOfRunBiomassConversionScenarioID FROM tblBioTotalStemwood")
            If iCount <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", GetStringResource("QCTaskAddRunBiomassConversionAssumptionParameters"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.VOLUMETOBIOMASSCOMPOSER)
                sbTemp.Length = 0
                bVolToBioAssumptionsExists = False
            End If

            Return bVolToBioAssumptionsExists

        Catch ex As Exception
            Log.WriteLine(GetStringResource("QCTaskErrorInCheckForBiomassConversionAssumptions"), LogIcons.Error_Renamed)
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try
    End Function

    Private Function DoTransitionRuleAssumptionsExist() As Boolean
        Try
            Dim bTransitionRuleAssumptionsExist As Boolean = True
            Log.WriteLine(GetStringResource("QCMsgCheckForTransitionAssumption"), LogIcons.Detail)

            Dim iCount As Integer = getScalar("SELECT Count(tblSPUGroupTRScenario.SPUGroupTRScenarioID) AS CountOfSPUGroupTRScenarioID FROM tblSPUGroupTRScenario")
            If iCount <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", GetStringResource("QCTaskAddSPUGroupTRAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.DISTURBANCECOMPOSER)
                sbTemp.Length = 0
                bTransitionRuleAssumptionsExist = False
            End If

            Return bTransitionRuleAssumptionsExist

        Catch ex As Exception
            ' As in the other checks, an exception leads to a False return after logging.
            Log.WriteLine(GetStringResource("QCTaskErrorInCheckForTRAssumptions"), LogIcons.Error_Renamed)
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try

    End Function

#End Region

#Region "Administrative Boundaries"

    ''' <summary>
    ''' Runs the duplicate-name check before the orphan check; each has its own Try block, so an
    ''' error inside the first is logged there and the second still runs.
    ''' </summary>
    Private Sub CheckAdminBoundaries()
        Try
            Log.WriteLine(GetStringResource("QCMsgCheckAdminBoundaryValidity"), LogIcons.Detail)

            CheckForDuplicateAdminBoundaryNames()
            CheckForOrphanedAdminBoundaryNames()

        Catch ex As Exception
            Log.WriteLine(GetStringResource("QCErrorInAdminBoundaryCheck"), LogIcons.Error_Renamed)
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try
    End Sub


    ''' <summary>
    ''' Identifies duplicate administrative boundary names (there should be no duplicates).
    ''' </summary>
    ''' <remarks>
    ''' Checks the table tblAdminBoundary for duplicate NAMES and raises a QCChecker message when duplicates exist.
    ''' </remarks>
    Private Sub CheckForDuplicateAdminBoundaryNames()
        ' sbTemp is shared with every other check, so it is emptied before this routine starts
        ' building its message.
        sbTemp.Length = 0
        Try
            ' getTable stores the result in _ds under the given name, which is how the following
            ' lines reach it; groups whose count is not exactly one are returned.
            getTable("qryDuplicateAdminBoundaryNames", _
                        "SELECT tblAdminBoundary.AdminBoundaryName, Count(tblAdminBoundary.AdminBoundaryName) AS CountOfAdminBoundaryName " & _
                        "FROM tblAdminBoundary " & _
                        "GROUP BY tblAdminBoundary.AdminBoundaryName " & _
                        "HAVING (((Count(tblAdminBoundary.AdminBoundaryName))<>1));")

            ' Raises nothing when every name is unique, so a clean table produces no event at all.
            If _ds.Tables("qryDuplicateAdminBoundaryNames").Rows.Count > 0 Then
                sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCDuplicateNames"), GetStringResource("QC_AdministrativeBoundaries"), GetStringResource("QC_AdministrativeBoundary")))
                Dim iCount As Integer = 0
                ' Worked example: names A, A, B, C, C give groups A and C, so the message ends
                ' with 'A', 'C', and the comma is added only from the second name on.
                For Each row In _ds.Tables("qryDuplicateAdminBoundaryNames").Rows
                    iCount += 1
                    If iCount > 1 Then sbTemp.AppendFormat(", ")
                    sbTemp.AppendFormat("'{0}'", CStr(row(0)))
                Next
                RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.ADMINBOUNDARY)
            End If
            sbTemp.Length = 0
            ' Dropping the temporary table keeps _ds from holding query results between checks and
            ' frees the name for later calls.
            _ds.Tables.Remove("qryDuplicateAdminBoundaryNames")
            CollectGarbage()

        Catch ex As Exception
            Log.WriteLine(GetStringResource("QCErrorInAdminBoundaryCheck"), LogIcons.Error_Renamed)
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try
    End Sub

    ''' <summary>
    ''' Identifies orphaned Administrative boundaries (entries with out corresponding SPUs).
    ''' </summary>
    ''' <remarks>
    ''' Checks the table tblAdminBoundary for records that do not have adminboundaryID values on the table tblSPU.
    ''' When identified, a QCchecker message is raised.
    ''' </remarks>
    Private Sub CheckForOrphanedAdminBoundaryNames()
        sbTemp.Length = 0
        Try
            ' Grouping on both columns returns each ID and name pair once, in ID order.
            getTable("qryAdminBoundaries", _
                      "SELECT tblAdminBoundary.AdminBoundaryID, tblAdminBoundary.AdminBoundaryName " & _
                      "FROM tblAdminBoundary " & _
                      "GROUP BY tblAdminBoundary.AdminBoundaryID, tblAdminBoundary.AdminBoundaryName " & _
                      "ORDER BY tblAdminBoundary.AdminBoundaryID")

            ' Returns each AdminBoundaryID that tblSPU references, once per ID.
            getTable("qrySPUAdminBoundaries", _
                     "SELECT tblSPU.AdminBoundaryID " & _
                     "FROM tblSPU " & _
                     "GROUP BY tblSPU.AdminBoundaryID " & _
                     "ORDER BY tblSPU.AdminBoundaryID")

            ' The per-row scan runs whenever boundaries exist. The warning is raised only when at
            ' least one boundary is not referenced by any SPU.
            If _ds.Tables("qryAdminBoundaries").Rows.Count > 0 Then
                ' The header goes in before it is known whether any orphan exists; if none is
                ' found, it is discarded when sbTemp is cleared below.
                sbTemp.AppendFormat("{0}", GetStringResource("QCUnusedAdminBoundary"))
                Dim iCount As Integer = 0
                For Each row In _ds.Tables("qryAdminBoundaries").Rows
                    Dim bFound As Boolean = False
                    ' Compares every SPU ID against the current boundary without an early exit, so
                    ' the work grows with boundaries times referenced IDs; the comparison is
                    ' late-bound on Object values.
                    For Each row2 In _ds.Tables("qrySPUAdminBoundaries").Rows
                        If row(0) = row2(0) Then
                            bFound = True
                        End If
                    Next
                    If Not bFound Then
                        iCount += 1
                        ' The first orphan name gets a leading space after the header, and each
                        ' later one is preceded by a comma.
                        If (iCount = 1) Then
                            sbTemp.AppendFormat(" {0}", CStr(row(1)))
                        Else
                            sbTemp.AppendFormat(", {0}", CStr(row(1)))
                        End If
                    End If
                Next
                ' Worked example: boundaries 1, 2 and 3 with SPUs referencing only 1 and 3 give
                ' iCount = 1, so the warning lists just the name of boundary 2.
                If iCount > 0 Then RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.ADMINBOUNDARY)
                sbTemp.Length = 0
            End If

            ' Both temporary tables are removed whether or not any boundaries existed.
            _ds.Tables.Remove("qryAdminBoundaries")
            _ds.Tables.Remove("qrySPUAdminBoundaries")
            CollectGarbage()

        Catch ex As Exception
            Log.WriteLine(GetStringResource("QCErrorInAdminBoundaryCheck"), LogIcons.Error_Renamed)
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try
    End Sub

#End Region

#Region "Classifiers"

    ''' <summary>
    ''' Finds classifier set entries whose ClassifierValueID is zero or negative, which means no
    ''' real value is assigned, and reports each one as an ERROR for the growth curve editor.
    ''' </summary>
    Private Sub CheckForClassifierIssues()
        Try
            'Makes sure that one ClassifierValueID has a corresponding entry in the table classifier values table (checks for ID = -1)

            getTable("qryClassifierSetLookupErrors", "SELECT tblClassifierSets.ClassifierSetID, tblClassifierSets.Name, tblClassifierSetValues.ClassifierID, tblClassifiers.Name, tblClassifierSetValues.ClassifierValueID " & _
                                    "FROM tblClassifiers INNER JOIN (tblClassifierSets INNER JOIN tblClassifierSetValues ON tblClassifierSets.ClassifierSetID = tblClassifierSetValues.ClassifierSetID) ON tblClassifiers.ClassifierID = tblClassifierSetValues.ClassifierID " & _
                                    "WHERE (((tblClassifierSetValues.ClassifierValueID)<=0))")


            If _ds.Tables("qryClassifierSetLookupErrors").Rows.Count > 0 Then
                ' Raises one event per offending row instead of one combined message, clearing
                ' sbTemp after each.
                For Each row As DataRow In _ds.Tables("qryClassifierSetLookupErrors").Rows
                    ' The format slots reorder the query columns: set name is column 1, set ID
                    ' column 0, classifier name column 3 and classifier ID column 2.
                    sbTemp.AppendFormat("The classifier set '{0}' (ID = {1}) has an undefined value for classifier '{2}' (ID = {3}) in the table tblClassifierSetLookup.", row.Item(1), row.Item(0), row.Item(3), row.Item(2))
                    RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.GROWTHCURVEEDITOR)
                    sbTemp.Length = 0
                Next
            End If
            ' Unlike the other checks, this one removes the table without calling CollectGarbage.
            _ds.Tables.Remove("qryClassifierSetLookupErrors")
        Catch ex As Exception
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try
    End Sub

    ''' <summary>
    '''  Identifies duplicate classifier value names for each classifier
    ''' </summary>
    ''' <remarks>
    ''' Checks the classifier values of every classifier in tblClassifiers for duplicate Names and raises a QCChecker message when duplicates exist.
    ''' </remarks>
    Private Sub CheckClassifiers()
        sbTemp.Length = 0
        Try
            Log.WriteLine(GetStringResource("QCMsgCheckClassifierValidity"), LogIcons.Detail)
            Dim row As GeneratedDataset.ClassifiersData.tblClassifiersRow
            ' Each classifier row from the generated classifiers table triggers its own query, so
            ' N classifiers mean N database round trips.
            For Each row In GeneratedDataset.ClassifiersForm.Table.Rows
                CheckForDuplicateClassifierValueNamesByClassiferID(row.ClassifierID)
            Next
        Catch ex As Exception
            Log.WriteLine(GetStringResource("QCErrorInClassifiersCheck"), LogIcons.Error_Renamed)
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try
    End Sub

    ''' <summary>
    ''' Reports, for one classifier, every value name that appears more than once among that
    ''' classifier's values.
    ''' </summary>
    Private Sub CheckForDuplicateClassifierValueNamesByClassiferID(ByVal classifierID As Integer)
        sbTemp.Length = 0

        Try
            ' The integer ID is concatenated into the SQL text; since it is an Integer, the
            ' inserted text can only be an optional minus sign and digits.
            getTable("qryDuplicateClassifierValuesForGivenClassifierID", "SELECT tblClassifierValues.Name, " & _
                     "Count(tblClassifierValues.Name) AS CountOfUniqueName " & _
                   "FROM tblClassifierValues " & _
                   "WHERE tblClassifierValues.ClassifierID=" & classifierID & " " & _
                   "GROUP BY tblClassifierValues.Name " & _
                   "HAVING (((Count(tblClassifierValues.Name))>1));")
            If _ds.Tables("qryDuplicateClassifierValuesForGivenClassifierID").Rows.Count > 0 Then
                ' The name is looked up in the in-memory classifiers table; the CShort conversion
                ' throws OverflowException for IDs outside the Short range, which the Catch below
                ' logs.
                Dim classifierName As String = GeneratedDataset.ClassifiersForm.Table.FindByClassifierID(CShort(classifierID)).Name
                ' The classifier name prefix comes first, so the reader knows which classifier the
                ' following duplicate list belongs to.
                sbTemp.Append(String.Format(GetStringResource("QC_ForGivenClassifierName"), classifierName))
                sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QCDuplicateNames"), GetStringResource("QC_ClassifierValues"), GetStringResource("QC_ClassifierValue")))
                Dim iCount As Integer = 0
                ' Worked example: values Pine, Pine, Fir, Fir, Oak under one classifier produce
                ' the list 'Pine', 'Fir' in the order the query returns the groups.
                For Each row In _ds.Tables("qryDuplicateClassifierValuesForGivenClassifierID").Rows
                    iCount += 1
                    If iCount > 1 Then sbTemp.AppendFormat(", ")
                    sbTemp.AppendFormat("'{0}'", CStr(row(0)))
                Next
                RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.CLASSIFIERS)
            End If
            sbTemp.Length = 0
            _ds.Tables.Remove("qryDuplicateClassifierValuesForGivenClassifierID")
            CollectGarbage()
        Catch ex As Exception
            Log.WriteLine(String.Format(GetStringResource("QCErrorOccurredInQualityControl"), GetStringResource("QC_ClassifierValues")), LogIcons.Error_Renamed)
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try
    End Sub
#End Region

#Region "Forest Types"
    ''' <summary>
    ''' Runs only the unknown-classifier-value check; its Catch handles anything that escapes that
    ''' call.
    ''' </summary>
    Private Sub CheckForestTypes()
        sbTemp.Length = 0
        Try
            CheckForUnknownClassifierValuesByCSetID()
        Catch ex As Exception
            Log.WriteLine(GetStringResource(""), LogIcons.Error_Renamed)
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try
    End Sub

    ''' <summary>
    ''' Checks for undefined classifierValueID and classifierSetID entries
    ''' </summary>
    Private Sub CheckForUnknownClassifierValuesByCSetID()
        sbTemp.Length = 0

        Try
            ' The total number of classifiers is the count that a complete classifier set has to
            ' reach.
            Dim iClassiferCount As Integer = getScalar("SELECT Count(tblClassifiers.ClassifierID) AS CountOfClassifierID FROM tblClassifiers")
            ' The subquery pairs each set value with its classifier value, keeps pairs whose
            ' classifier IDs agree, counts them per set and keeps sets below the total. For
            ' example, with 3 classifiers, a set with only 2 matching values is returned. A set
            ' with no matching pairs forms no group, so it is not listed.
            getTable("qryUnknownClassifierValues", "SELECT tblClassifierSets.ClassifierSetID, tblClassifierSets.Name " & _
                      "FROM tblClassifierSets INNER JOIN (SELECT tblClassifierSetValues.ClassifierSetID, " & _
                      "Count(tblClassifierSetValues.ClassifierID) AS validClassiferValues " & _
                      "FROM tblClassifierSetValues RIGHT JOIN tblClassifierValues " & _
                      "ON tblClassifierSetValues.ClassifierValueID = tblClassifierValues.ClassifierValueID " & _
                      "WHERE (((tblClassifierSetValues.ClassifierID)=[tblClassifierValues].[ClassifierID])) " & _
                      "GROUP BY tblClassifierSetValues.ClassifierSetID " & _
                      "HAVING (((Count(tblClassifierSetValues.ClassifierID))<" & iClassiferCount & "))) as temp " & _
                      "ON tblClassifierSets.ClassifierSetID = temp.ClassifierSetID")

            If _ds.Tables("qryUnknownClassifierValues").Rows.Count > 0 Then
                ' A line break after the header puts each set below it on its own line.
                sbTemp.AppendFormat("{0}", GetStringResource("QCUnknownClassifierValues") & vbCrLf)
                For Each row In _ds.Tables("qryUnknownClassifierValues").Rows
                    ' Each set is written as labelled ID and name, and the trailing vbCrLf
                    ' separates it from the next set.
                    sbTemp.AppendFormat("{0}: {1}, {2}: {3}", GetStringResource("QCMsgUnknownClassifierValues1"), CStr(row(0)), GetStringResource("QCMsgUnknownClassifierValues2"), CStr(row(1)) & vbCrLf)
                Next
                ' All incomplete sets are reported together in a single ERROR event for the
                ' classifiers tool.
                RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCLibrary.QCConstHelper.CBMTools.CLASSIFIERS)
            End If
            sbTemp.Length = 0
            _ds.Tables.Remove("qryUnknownClassifierValues")
            CollectGarbage()

        Catch ex As Exception
            Log.WriteLine(GetStringResource("QCErrorInClassifiersCheck"), LogIcons.Error_Renamed)
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try
    End Sub

#End Region

#Region "Disturbance types"

    ''' <summary>
    ''' Checks duplicate disturbance type names first and then the disturbance aggregates; an
    ''' exception from either is logged, and it skips whatever remains.
    ''' </summary>
    Private Sub CheckDisturbanceTypes()
        Try
            CheckForDuplicateDisturbanceTypeNames()
            CheckDisturbanceAggregates()
        Catch ex As Exception
            Log.WriteLine(ex.ToString, LogIcons.Error_Renamed)
        End Try
    End Sub


#End Region

End Class
