' Runs quality checks on growth curve data and on non-forest stand initialization data, reports
' problems through the QCCheckerMessage event, and logs exceptions instead of letting them escape.
' Each check uses getTable to load query results into the shared DataSet _ds under a fixed table
' name, reads the row counts, builds message text in the shared StringBuilder sbTemp, and then
' removes the table. A run-level growth assumption ID is resolved to its SPU group assumptions,
' and each of those runs a fixed sequence of per-group checks. Most per-group checks work in two
' stages: one aggregate prescan query decides whether a slower loop over each species component is
' needed to name the affected curves. Names and associations come from the in-memory tables on
' GeneratedDataset, while the counts come from database queries.
Imports QCLibrary.QCConstHelper
Imports System.Data.OleDb
Imports System.Text
Imports System.Collections.Generic
Imports Logger
Imports [Global].StringUtilities


Partial Public Class QCChecker


#Region " Element Variables "

#End Region 'Element Variables

#Region " Events "


#End Region

#Region " Methods "


    ''' <summary>
    ''' Reports non-forest inventory records whose stand initialization pools are negative for the
    ''' given stand init ID. Three queries cover biomass pools, dead organic matter pools and
    ''' snag/other pools. A record appears in a result when any one pool in that group is below
    ''' zero, so the same record can be listed up to three times. All hits are collected into a
    ''' single ERROR message for the inventory editor.
    ''' </summary>
    Private Sub CheckForNegativeNonForestPreTypeValuesByID(ByVal standInitID As Integer)

        ' sbTemp is shared by every check in the class, so it is cleared before this method starts
        ' building its own message.
        sbTemp.Length = 0
        Try
            'Non Forest Biomass
            getTable("qryNegativeNonForestBiomassPoolValues", "SELECT tblInventoryNonForest.NonForestInventoryID, tblClassifierSets.Name, tblInventoryNonForest.Area, tblStandInitNonForest.FoliageBiomassCarbon, tblStandInitNonForest.MerchantableBiomassCarbon, tblStandInitNonForest.SubMerchantableBiomassCarbon, tblStandInitNonForest.OtherBiomassCarbon, tblStandInitNonForest.CoarseRootBiomassCarbon, tblStandInitNonForest.FineRootBiomassCarbon FROM tblClassifierSets INNER JOIN (tblInventoryNonForest INNER JOIN tblStandInitNonForest ON tblInventoryNonForest.NonForestInventoryID = tblStandInitNonForest.NonForestInventoryID) ON tblClassifierSets.ClassifierSetID = tblInventoryNonForest.NonForestClassifierSetID WHERE (((tblStandInitNonForest.StandInitID)=" & standInitID & ")) AND ((((tblStandInitNonForest.MerchantableBiomassCarbon)<0)) OR (((tblStandInitNonForest.SubMerchantableBiomassCarbon)<0)) OR (((tblStandInitNonForest.OtherBiomassCarbon)<0)) OR (((tblStandInitNonForest.CoarseRootBiomassCarbon)<0)) OR (((tblStandInitNonForest.FineRootBiomassCarbon)<0)) OR (((tblStandInitNonForest.FoliageBiomassCarbon)<0)))")


            'Non Forest DOM
            getTable("qryNegativeNonForestDOMPoolValues", "SELECT tblInventoryNonForest.NonForestInventoryID, tblClassifierSets.Name, tblInventoryNonForest.Area, tblStandInitNonForest.VFSoilPoolC_AG, tblStandInitNonForest.VFSoilPoolC_BG, tblStandInitNonForest.FSoilPoolC_AG, tblStandInitNonForest.FSoilPoolC_BG, tblStandInitNonForest.MSoilPoolC, tblStandInitNonForest.SSoilPoolC_AG, tblStandInitNonForest.SSoilPoolC_BG FROM tblClassifierSets INNER JOIN (tblInventoryNonForest INNER JOIN tblStandInitNonForest ON tblInventoryNonForest.NonForestInventoryID = tblStandInitNonForest.NonForestInventoryID) ON tblClassifierSets.ClassifierSetID = tblInventoryNonForest.NonForestClassifierSetID WHERE (((tblStandInitNonForest.StandInitID)=" & standInitID & ")) AND ((((tblStandInitNonForest.VFSoilPoolC_AG)<0)) OR (((tblStandInitNonForest.VFSoilPoolC_BG)<0)) OR (((tblStandInitNonForest.FSoilPoolC_AG)<0)) OR (((tblStandInitNonForest.FSoilPoolC_BG)<0)) OR (((tblStandInitNonForest.MSoilPoolC)<0)) OR (((tblStandInitNonForest.SSoilPoolC_AG)<0)) OR (((tblStandInitNonForest.SSoilPoolC_BG)<0)))")

            'Non Forest Snags
            getTable("qryNegativeNonForestSnagPoolValues", "SELECT tblInventoryNonForest.NonForestInventoryID, tblClassifierSets.Name, tblInventoryNonForest.Area, tblStandInitNonForest.StemSnagPoolC_SW, tblStandInitNonForest.BranchSnagPoolC_SW, tblStandInitNonForest.StemSnagPoolC_HW, tblStandInitNonForest.BranchSnagPoolC_HW, tblStandInitNonForest.BlackCPool, tblStandInitNonForest.PSoilPoolC FROM tblClassifierSets INNER JOIN (tblInventoryNonForest INNER JOIN tblStandInitNonForest ON tblInventoryNonForest.NonForestInventoryID = tblStandInitNonForest.NonForestInventoryID) ON tblClassifierSets.ClassifierSetID = tblInventoryNonForest.NonForestClassifierSetID WHERE (((tblStandInitNonForest.StandInitID)=" & standInitID & ")) AND ((((tblStandInitNonForest.StemSnagPoolC_SW)<0)) OR (((tblStandInitNonForest.BranchSnagPoolC_SW)<0)) OR (((tblStandInitNonForest.StemSnagPoolC_HW)<0)) OR (((tblStandInitNonForest.BranchSnagPoolC_HW)<0)) OR (((tblStandInitNonForest.BlackCPool)<0)) OR (((tblStandInitNonForest.PSoilPoolC)<0)))")

            ' A message is raised only when at least one of the three queries returned rows. When
            ' none did, nothing is reported, but the tables are still removed below.
            If _ds.Tables("qryNegativeNonForestBiomassPoolValues").Rows.Count > 0 Or _ds.Tables("qryNegativeNonForestDOMPoolValues").Rows.Count > 0 Or _ds.Tables("qryNegativeNonForestSnagPoolValues").Rows.Count > 0 Then
                ' The resource text serves as a heading line, and one line per offending record
                ' follows it.
                sbTemp.AppendFormat("{0}", GetStringResource("QCNegativeNonForestPoolValues") & vbCrLf)
                For Each row In _ds.Tables("qryNegativeNonForestBiomassPoolValues").Rows
                    ' Column 1 is the classifier set name and column 2 is the inventory area, so a
                    ' record named A with area 12.5 is listed as "A : 12.5".
                    sbTemp.AppendFormat("{0} : {1}" & vbCrLf, CStr(row(1)), CStr(row(2)))
                Next

                For Each row In _ds.Tables("qryNegativeNonForestDOMPoolValues").Rows
                    sbTemp.AppendFormat("{0} : {1}" & vbCrLf, CStr(row(1)), CStr(row(2)))
                Next

                For Each row In _ds.Tables("qryNegativeNonForestSnagPoolValues").Rows
                    sbTemp.AppendFormat("{0} : {1}" & vbCrLf, CStr(row(1)), CStr(row(2)))
                Next

                ' One combined message covers all three pool groups rather than one message per
                ' query.
                RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, CBMTools.INVENTORYEDITOR)

                sbTemp.Length = 0
            End If

            ' Removing the tables means later runs of this check do not find leftover tables under
            ' the same names in _ds.
            _ds.Tables.Remove("qryNegativeNonForestBiomassPoolValues")
            _ds.Tables.Remove("qryNegativeNonForestDOMPoolValues")
            _ds.Tables.Remove("qryNegativeNonForestSnagPoolValues")

            CollectGarbage()

        Catch ex As Exception
            ' If any query or message step fails, the remaining steps are skipped and the failure
            ' is logged as a warning instead of reaching the caller.
            Log.WriteLine(GetStringResource("QCErrorInNonForestPreTypeValuesCheck"), LogIcons.WARNING)
            Log.WriteLine(ex.ToString(), LogIcons.WARNING)
        End Try
    End Sub

    ''' <summary>
    ''' Takes a run growth scenario ID and finds every lookup row in the in-memory table with that
    ''' RunGrowthScenarioID. It then runs the SPU group checks on each linked
    ''' SPUGroupGrowthScenarioID. If no rows match, nothing is checked, and any exception ends the
    ''' loop with no log entry or message.
    ''' </summary>
    Private Sub CheckGrowthAssumptionDataIntegrityByID(ByVal assumptionId As Integer)
        sbTemp.Length = 0
        Try

            Dim runGrowthScenarioRow As GeneratedDataset.RunGrowthScenarioLookupData.tblRunGrowthScenarioLookupRow
            For Each runGrowthScenarioRow In GeneratedDataset.RunGrowthScenarioLookupForm.Table.Select("RunGrowthScenarioID=" & assumptionId)
                CheckSPUGroupGrowthAssumptionDataIntegrityByID(runGrowthScenarioRow.SPUGroupGrowthScenarioID)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' CheckForGCWithNegativeVolumes, CheckForGCWithNoAgeVolumeRecords and
    ''' CheckForGCWithNegativeAges each catch and log their own exceptions, so a failure in one of
    ''' them does not stop the checks after it. Anything that reaches this handler is discarded
    ''' without logging.
    ''' </summary>
    Private Sub CheckSPUGroupGrowthAssumptionDataIntegrityByID(ByVal spuGroupGrowthAssumptionId As Integer)
        sbTemp.Length = 0

        Try

            'These methods should be run in the following order:

            'First, check for assumptions without any growth curve association
            CheckForEmptySPUGroupGrowthAssumption(spuGroupGrowthAssumptionId)

            'Next, check for growth curves without any associated species
            CheckForGCWithoutSpeciesByID(spuGroupGrowthAssumptionId)

            'Next, check for growth curves with negative volumes...
            CheckForGCWithNegativeVolumes(spuGroupGrowthAssumptionId)

            'Next, check for growth curves without any age/volume pairs...
            CheckForGCWithNoAgeVolumeRecords(spuGroupGrowthAssumptionId)

            'Next, check for growth curves with negative ages...
            CheckForGCWithNegativeAges(spuGroupGrowthAssumptionId)

            'Next, check for duplicate species components in the growth curve
            CheckForGCWithDuplicateSpeciesComponents(spuGroupGrowthAssumptionId)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scans every growth curve in the database, not only those of one assumption, and raises one
    ''' WARNING per problem row for the growth curve editor. Three queries run in turn: curves whose
    ''' yield volumes sum to zero, curves with no age/volume rows, and curves with no species
    ''' components.
    ''' </summary>
    Private Sub CheckForGCIssues()

        Try
            '************ get problem volume info, create message, and raise event ************
            getTable("qryZeroVolumesPreScan", "SELECT tblGCSpecies.GCID, tblClassifierSets.Name FROM (tblClassifierSets INNER JOIN tblGCAssociation ON tblClassifierSets.ClassifierSetID = tblGCAssociation.ClassifierSetID) INNER JOIN (tblGCSpecies INNER JOIN tblYieldLookup ON tblGCSpecies.GCSpeciesID = tblYieldLookup.GCSpeciesID) ON tblGCAssociation.GCID = tblGCSpecies.GCID GROUP BY tblGCSpecies.GCID, tblClassifierSets.Name HAVING (((Sum(tblYieldLookup.Volume))=0))")

            If _ds.Tables("qryZeroVolumesPreScan").Rows.Count > 0 Then

                For Each row As DataRow In _ds.Tables("qryZeroVolumesPreScan").Rows

                    ' This message uses only the curve ID from column 0; the classifier set name
                    ' is not shown.
                    sbTemp.AppendFormat("The growth curve ID={0} has no merchantable volume.  This could lead to errors and/or unexpected results.", row(0))

                    RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, CBMTools.GROWTHCURVEEDITOR)

                    ' Clearing the builder after each raise keeps the next curve's warning from
                    ' carrying this curve's text.
                    sbTemp.Length = 0

                Next
            End If

            _ds.Tables.Remove("qryZeroVolumesPreScan")

            ' The LEFT JOIN keeps species components that have no yield rows, with a null Age. Sum
            ' over only nulls is null, so HAVING Is Null keeps curves where no component has any
            ' yield row. A curve with one component that has rows and another that has none is not
            ' flagged here.
            getTable("qryNoAgeVolumePairsPreScan", "SELECT tblGC.GCID, tblGC.Name FROM tblGC INNER JOIN (tblGCSpecies LEFT JOIN tblYieldLookup ON tblGCSpecies.GCSpeciesID = tblYieldLookup.GCSpeciesID) ON tblGC.GCID = tblGCSpecies.GCID GROUP BY tblGC.GCID, tblGC.Name HAVING (((Sum(tblYieldLookup.Age)) Is Null))")

            If _ds.Tables("qryNoAgeVolumePairsPreScan").Rows.Count > 0 Then

                For Each row As DataRow In _ds.Tables("qryNoAgeVolumePairsPreScan").Rows

                    sbTemp.AppendFormat("The growth curve '{0}' (ID={1}) has no merchantable volume.  This could lead to errors and/or unexpected results.", row(1), row(0))

                    RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, CBMTools.GROWTHCURVEEDITOR)

                    sbTemp.Length = 0

                Next

            End If

            _ds.Tables.Remove("qryNoAgeVolumePairsPreScan")


            ' The LEFT JOIN combined with GCSpeciesID Is Null keeps curves that have no species
            ' component row at all. The curve with ID -1 is excluded, as it also is in the Select
            ' filters of the per-assumption checks.
            getTable("qryMissingGCSpeciesPreScan", "SELECT tblGC.GCID, tblGC.Name FROM tblGC LEFT JOIN tblGCSpecies ON tblGC.GCID = tblGCSpecies.GCID WHERE (((tblGCSpecies.GCSpeciesID) Is Null)) GROUP BY tblGC.GCID, tblGC.Name HAVING ((Not (tblGC.GCID)=-1))")

            If _ds.Tables("qryMissingGCSpeciesPreScan").Rows.Count > 0 Then

                For Each row As DataRow In _ds.Tables("qryMissingGCSpeciesPreScan").Rows

                    sbTemp.AppendFormat("The growth curve '{0}' (ID={1}) has no species components.  This could lead to errors and/or unexpected results.", row(1), row(0))

                    RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, CBMTools.GROWTHCURVEEDITOR)

                    sbTemp.Length = 0

                Next

            End If

            _ds.Tables.Remove("qryMissingGCSpeciesPreScan")


        Catch ex As Exception
            ' Exceptions from any of the three queries are logged as warnings, and the queries
            ' after the failing one are skipped.
            Log.WriteLine(ex.ToString(), LogIcons.WARNING)
        End Try
    End Sub

    ''' <summary>
    ''' The prescan finds curves associated with this assumption that have no yield row for any
    ''' component, and the slower loop runs only when it returns rows. The loop then tests each
    ''' species component of each associated curve on its own. A curve is therefore reported once
    ''' per component that lacks rows, which can include curves the prescan did not flag.
    ''' </summary>
    Private Sub CheckForGCWithNoAgeVolumeRecords(ByVal spuGroupGrowthAssumptionID As Integer)
        'This subroutine performs quality control on Growth Curves, by first checking for any GC associated with this assumption which have NO age/volume records, problem will be stored and message created.
        sbTemp.Length = 0
        Try

            'Find the IDs of all growth curves with no age/volume pairs
            getTable("qryNoAgeVolumePairsPreScan", "SELECT Sum(tblYieldLookup.Age) AS SumOfAge, tblGC.GCID FROM ((tblGC INNER JOIN tblGCAssociation ON tblGC.GCID = tblGCAssociation.GCID) INNER JOIN tblGCSpecies ON tblGC.GCID = tblGCSpecies.GCID) LEFT JOIN tblYieldLookup ON tblGCSpecies.GCSpeciesID = tblYieldLookup.GCSpeciesID WHERE (((tblGCAssociation.SPUGroupGrowthScenarioID)=" & spuGroupGrowthAssumptionID & ")) GROUP BY tblGC.GCID HAVING (((Sum(tblYieldLookup.Age)) Is Null))")
            If _ds.Tables("qryNoAgeVolumePairsPreScan").Rows.Count > 0 Then
                Dim gcId As Integer
                Dim spcId As Integer

                ' Associations for this assumption come from the in-memory GCAssociation table.
                ' Species components come from GCSpeciesForm, filtered to the association's curve
                ' with ID -1 excluded.
                For Each row In GeneratedDataset.GCAssociationForm.Table.Select("SPUGroupGrowthScenarioID=" & spuGroupGrowthAssumptionID)
                    For Each row2 In GeneratedDataset.GCSpeciesForm.Table.Select("GCID=" & row("GCID") & "AND (GCID <> -1)")
                        gcId = row2("GCID")
                        spcId = row2("GCSpeciesID")

                        'Now, check to see if this gc has any age-volume pairs
                        getTable("qryNumberOfYieldLookupRecords", "SELECT [tblYieldLookup].[GCSpeciesID], Count([tblYieldLookup].[GCSpeciesID]) AS HowManyRecords FROM tblYieldLookup WHERE [tblYieldLookup].[GCSpeciesID]=" & spcId & " GROUP BY [tblYieldLookup].[GCSpeciesID] HAVING ((Count(tblYieldLookup.GCSpeciesID))>0);")
                        If _ds.Tables("qryNumberOfYieldLookupRecords").Rows.Count <= 0 Then
                            ' CShort narrows the ID to the type of the lookup key. An ID above
                            ' 32767 throws OverflowException, which the handler below logs.
                            Dim spuGroupGrowthAssumptionName As String = GeneratedDataset.SPUGroupGrowthScenarioForm.Table.FindBySPUGroupGrowthScenarioID(CShort(spuGroupGrowthAssumptionID)).Name
                            Dim gcName As String = GeneratedDataset.GCForm.Table.FindByGCID(gcId).Name
                            ' The resource string receives the assumption name as argument {0} and
                            ' the curve name as argument {1}.
                            sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QC_NoVolumeAgePairsAssociatedWithGC"), spuGroupGrowthAssumptionName, gcName))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, CBMTools.GROWTHCURVEEDITOR)
                            sbTemp.Length = 0
                        End If

                        ' The per-component table is removed inside the loop so its name is free
                        ' before the next component is queried.
                        _ds.Tables.Remove("qryNumberOfYieldLookupRecords")
                    Next
                Next
            End If
            ' The prescan table is removed whether or not the prescan found anything.
            _ds.Tables.Remove("qryNoAgeVolumePairsPreScan")

            CollectGarbage()
            sbTemp.Length = 0
        Catch ex As Exception
            Log.WriteLine(String.Format(GetStringResource("QCErrorOccurredInQualityControl"), GetStringResource("QC_SPUGroupGrowthAssumptionData")), LogIcons.WARNING)
            Log.WriteLine(ex.ToString(), LogIcons.WARNING)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same two-stage pattern as the age/volume check. A prescan lists negative volume
    ''' rows for curves associated with this assumption. Only if any exist does the per-component
    ''' loop count the negatives and raise one ERROR per component that has them.
    ''' </summary>
    Private Sub CheckForGCWithNegativeVolumes(ByVal spuGroupGrowthAssumptionID As Integer)
        'This subroutine performs quality control on Growth Curves, by first checking for any GC associated with this assumption which have NEGATIVE volume records, problem will be stored and message created.
        sbTemp.Length = 0
        Try

            'Find any negative volumes in the growth curves of this assumption
            getTable("qryNegativeVolumesPreScan", "SELECT tblYieldLookup.Volume FROM ((tblGC INNER JOIN tblGCAssociation ON tblGC.GCID = tblGCAssociation.GCID) INNER JOIN tblGCSpecies ON tblGC.GCID = tblGCSpecies.GCID) INNER JOIN tblYieldLookup ON tblGCSpecies.GCSpeciesID = tblYieldLookup.GCSpeciesID WHERE (((tblYieldLookup.Volume)<0) AND ((tblGCAssociation.SPUGroupGrowthScenarioID)=" & spuGroupGrowthAssumptionID & "))")

            If _ds.Tables("qryNegativeVolumesPreScan").Rows.Count > 0 Then
                Dim gcId2 As Integer
                Dim spcId2 As Integer

                For Each row In GeneratedDataset.GCAssociationForm.Table.Select("SPUGroupGrowthScenarioID=" & spuGroupGrowthAssumptionID)
                    For Each row2 In GeneratedDataset.GCSpeciesForm.Table.Select("GCID=" & row("GCID") & "AND (GCID <> -1)")
                        gcId2 = row2("GCID")
                        spcId2 = row2("GCSpeciesID")

                        'Now, check to see if this gc has any negative volume values
                        getTable("qryNegativeVolumes", "SELECT [tblYieldLookup].[GCSpeciesID], Count([tblYieldLookup].[GCSpeciesID]) AS HowManyNegativeVolumes FROM tblYieldLookup WHERE [tblYieldLookup].[GCSpeciesID]=" & spcId2 & " AND ([tblYieldLookup].[Volume]<0) GROUP BY [tblYieldLookup].[GCSpeciesID] HAVING ((Count(tblYieldLookup.GCSpeciesID))>0);")
                        If _ds.Tables("qryNegativeVolumes").Rows.Count > 0 Then
                            Dim spuGroupGrowthAssumptionName As String = GeneratedDataset.SPUGroupGrowthScenarioForm.Table.FindBySPUGroupGrowthScenarioID(CShort(spuGroupGrowthAssumptionID)).Name
                            Dim gcName As String = GeneratedDataset.GCForm.Table.FindByGCID(gcId2).Name

                            ' The third format argument is that count, taken from column 1, so the
                            ' message can state how many negative volumes the component has.
                            sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QC_NegativeVolumesAssociatedWithGC"), spuGroupGrowthAssumptionName, gcName, _ds.Tables("qryNegativeVolumes").Rows(0)(1)))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, CBMTools.GROWTHCURVEEDITOR)
                            sbTemp.Length = 0
                        End If

                        _ds.Tables.Remove("qryNegativeVolumes")
                    Next
                Next
            End If
            _ds.Tables.Remove("qryNegativeVolumesPreScan")

            CollectGarbage()

            sbTemp.Length = 0
        Catch ex As Exception
            Log.WriteLine(String.Format(GetStringResource("QCErrorOccurredInQualityControl"), GetStringResource("QC_SPUGroupGrowthAssumptionData")), LogIcons.WARNING)
            Log.WriteLine(ex.ToString(), LogIcons.WARNING)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors CheckForGCWithNegativeVolumes but tests for Age below zero. The working variables
    ''' are declared outside the loop and overwritten for each component.
    ''' </summary>
    Private Sub CheckForGCWithNegativeAges(ByVal spuGroupGrowthAssumptionID As Integer)
        'This subroutine performs quality control on Growth Curves, by first checking for any GC associated with this assumption which have NEGATIVE age records, problem will be stored and message created.
        sbTemp.Length = 0
        Dim gcId As Integer
        Dim spcId As Integer
        Dim gcName As String
        Dim spuGroupGrowthAssumptionName As String

        Try


            ' Returns one row per negative age across all curves of the assumption; only whether
            ' any row exists is used.
            getTable("qryNegativeAgesPreScan", "SELECT tblYieldLookup.Age FROM ((tblGC INNER JOIN tblGCAssociation ON tblGC.GCID = tblGCAssociation.GCID) INNER JOIN tblGCSpecies ON tblGC.GCID = tblGCSpecies.GCID) INNER JOIN tblYieldLookup ON tblGCSpecies.GCSpeciesID = tblYieldLookup.GCSpeciesID WHERE (((tblGCAssociation.SPUGroupGrowthScenarioID)=" & spuGroupGrowthAssumptionID & ") AND ((tblYieldLookup.Age)<0))")
            If _ds.Tables("qryNegativeAgesPreScan").Rows.Count > 0 Then

                For Each row In GeneratedDataset.GCAssociationForm.Table.Select("SPUGroupGrowthScenarioID=" & spuGroupGrowthAssumptionID)
                    For Each row2 In GeneratedDataset.GCSpeciesForm.Table.Select("GCID=" & row("GCID") & "AND (GCID <> -1)")
                        gcId = row2("GCID")
                        spcId = row2("GCSpeciesID")

                        'Now, check to see if this gc has any negative age values
                        getTable("qryNegativeAges", "SELECT [tblYieldLookup].[GCSpeciesID], Count([tblYieldLookup].[GCSpeciesID]) AS HowManyNegativeAges FROM tblYieldLookup WHERE [tblYieldLookup].[GCSpeciesID]=" & spcId & " AND ([tblYieldLookup].[Age]<0) GROUP BY [tblYieldLookup].[GCSpeciesID] HAVING ((Count(tblYieldLookup.GCSpeciesID))>0);")
                        If _ds.Tables("qryNegativeAges").Rows.Count > 0 Then
                            spuGroupGrowthAssumptionName = GeneratedDataset.SPUGroupGrowthScenarioForm.Table.FindBySPUGroupGrowthScenarioID(CShort(spuGroupGrowthAssumptionID)).Name
                            gcName = GeneratedDataset.GCForm.Table.FindByGCID(gcId).Name

                            ' Column 1 of the per-component result is HowManyNegativeAges, and it
                            ' is passed as the third format argument.
                            sbTemp.AppendFormat("{0}", String.Format(GetStringResource("QC_NegativeAgesAssociatedWithGC"), spuGroupGrowthAssumptionName, gcName, _ds.Tables("qryNegativeAges").Rows(0)(1)))
                            RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, CBMTools.GROWTHCURVEEDITOR)
                            sbTemp.Length = 0
                        End If

                        _ds.Tables.Remove("qryNegativeAges")
                    Next
                Next
            End If
            _ds.Tables.Remove("qryNegativeAgesPreScan")

            CollectGarbage()
            sbTemp.Length = 0

        Catch ex As Exception
            ' Failures are logged under the same SPU group growth assumption data heading used by
            ' the volume and age/volume checks.
            Log.WriteLine(String.Format(GetStringResource("QCErrorOccurredInQualityControl"), GetStringResource("QC_SPUGroupGrowthAssumptionData")), LogIcons.WARNING)
            Log.WriteLine(ex.ToString(), LogIcons.WARNING)

        End Try
    End Sub

#End Region 'Methods

End Class
