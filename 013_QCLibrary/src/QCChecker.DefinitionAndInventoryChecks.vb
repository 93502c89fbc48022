' Runs quality-control checks over the definition tables (disturbance types and their aggregates,
' species types, eco-boundaries, SPU groups), over inventory records and over biomass conversion
' scenarios. Problems are reported through the QCCheckerMessage event with a severity label and a
' tool identifier. Most checks follow one path: getTable runs a SQL query into a named table in
' _ds, the rows are formatted into the shared sbTemp buffer, an event is raised when anything was
' found, and then the named table is removed and CollectGarbage is called. Group methods such as
' CheckEcoBoundaries, CheckInventory and CheckBiomassConversionAssumption call the individual
' checks in a fixed order. Each shown check catches its own exceptions and writes them to Log
' instead of throwing to its caller.
Imports System.Text
Imports Logger
Imports [Global]
Imports QCLibrary.QCConstHelper
Partial Public Class QCChecker

#Region " Class Level Variable Declarations "

#End Region

#Region " Disturbance Type Checks "

  ''' <summary>
  ''' Reports names shared by more than one disturbance type. GROUP BY with HAVING count &lt;&gt; 1
  ''' returns one row per repeated name, not one per record. For example, names A, B, A, A give a
  ''' single row 'A' with count 3, and column 0 of that row is the name.
  ''' </summary>
  Private Sub CheckForDuplicateDisturbanceTypeNames()

    ' sbTemp is shared by every check in the class, so it is cleared first to keep leftover text
    ' from an earlier check out of this message.
    sbTemp.Length = 0

    Try

      Call getTable("qryDuplicateDisturbanceTypeNames", _
        "SELECT tblDisturbanceType.DistTypeName, Count(tblDisturbanceType.DistTypeName) AS CountOfDistTypeNames " & _
        "FROM tblDisturbanceType " & _
        "GROUP BY tblDisturbanceType.DistTypeName " & _
        "HAVING ((( Count(tblDisturbanceType.DistTypeName)) <> 1));")

      ' The header and list are built, and a warning is raised, only when at least one name
      ' repeats. With no duplicates, nothing is reported.
      If _ds.Tables("qryDuplicateDisturbanceTypeNames").Rows.Count > 0 Then
        sbTemp.AppendFormat("{0}", String.Format(StringUtilities.GetStringResource("QCDuplicateNames"), StringUtilities.GetStringResource("QC_DisturbanceTypes"), StringUtilities.GetStringResource("QC_DisturbanceType")))

        ' j counts the names written so far. From the second name on, a comma is placed before the
        ' name, giving "'A', 'B'" with no leading separator.
        Dim j As Integer = 0
        For Each row In _ds.Tables("qryDuplicateDisturbanceTypeNames").Rows()
          j = j + 1
          If j > 1 Then
            sbTemp.Append(", ")
          End If
          sbTemp.AppendFormat("'{0}'", CStr(row(0)))
        Next
        ' One WARNING carries the whole list, routed to the DISTURBANCETYPES tool.
        RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCETYPES)
      End If
      sbTemp.Length = 0
      ' The query result is dropped from _ds once reported, so the data set keeps only what later
      ' checks load.
      _ds.Tables.Remove("qryDuplicateDisturbanceTypeNames")

      ' Try cleaning up...
      Call CollectGarbage()

    Catch e As Exception
      ' The first log line names the disturbance type area through a resource string. The second
      ' holds the full exception text.
      Log.WriteLine(String.Format(StringUtilities.GetStringResource("QCErrorOccurredInQualityControl"), StringUtilities.GetStringResource("QC_DisturbanceTypes")), EnumModule.LogIcons.Error)
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub


#End Region

#Region " Disturbance Aggregate Checks "

  ''' <summary>
  ''' Skips both aggregate checks when the in-memory aggregate table has no rows. In that case no
  ''' query runs at all.
  ''' </summary>
  Private Sub CheckDisturbanceAggregates()

    sbTemp.Length = 0

    Try
      ' If there is no disturbance aggregates there is no need to check it's names
      If GeneratedDataset.DisturbanceTypeAggregateForm.Table.Rows.Count = 0 Then Exit Sub

      ' Check for duplicate disturbance aggregate names
      Call CheckForDuplicateDisturbanceAggregateNames()
      Call CheckForDisturbanceAggregatesWithoutDisturbanceTypes()
    Catch e As Exception
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub

  ''' <summary>
  ''' Same duplicate-name pattern as for disturbance types, applied to
  ''' tblDisturbanceTypeAggregate.Name.
  ''' </summary>
  Private Sub CheckForDuplicateDisturbanceAggregateNames()

    sbTemp.Length = 0

    Try

      Call getTable("qryDuplicateDisturbanceAggregateNames", _
        "SELECT tblDisturbanceTypeAggregate.Name, Count(tblDisturbanceTypeAggregate.Name) AS CountOfDistTypeAggregateNames " & _
        "FROM tblDisturbanceTypeAggregate " & _
        "GROUP BY tblDisturbanceTypeAggregate.Name " & _
        "HAVING ((( Count(tblDisturbanceTypeAggregate.Name)) <> 1));")

      If _ds.Tables("qryDuplicateDisturbanceAggregateNames").Rows.Count > 0 Then
        sbTemp.AppendFormat("{0}", String.Format(StringUtilities.GetStringResource("QCDuplicateNames"), StringUtilities.GetStringResource("QC_DisturbanceTypeAggregates"), StringUtilities.GetStringResource("QC_DisturbanceTypeAggregate")))

        Dim j As Integer = 0
        For Each row In _ds.Tables("qryDuplicateDisturbanceAggregateNames").Rows()
          j = j + 1
          If j > 1 Then
            sbTemp.Append(", ")
          End If
          sbTemp.AppendFormat("'{0}'", CStr(row(0)))
        Next
        ' Aggregate name warnings go to the same DISTURBANCETYPES tool as disturbance type names.
        RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.DISTURBANCETYPES)
      End If
      sbTemp.Length = 0
      _ds.Tables.Remove("qryDuplicateDisturbanceAggregateNames")

      ' Try cleaning up...
      Call CollectGarbage()

    Catch e As Exception
      Log.WriteLine(String.Format(StringUtilities.GetStringResource("QCErrorOccurredInQualityControl"), StringUtilities.GetStringResource("QC_DisturbanceTypeAggregates")), EnumModule.LogIcons.Error)
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub

  Private Sub CheckForDisturbanceAggregatesWithoutDisturbanceTypes()
    Try

    Catch e As Exception
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try

  End Sub

#End Region

#Region " Species Type Checks "

  ''' <summary>
  ''' Species type checks consist only of the duplicate-name check. Its own Catch logs any failure.
  ''' </summary>
  Private Sub CheckSpeciesTypes()

    Try

      Call CheckForDuplicateSpeciesTypeNames()

    Catch e As Exception
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try

  End Sub

  ''' <summary>
  ''' Reports SpeciesTypeName values that occur more than once in tblSpeciesType. It produces one
  ''' list entry per repeated name.
  ''' </summary>
  Private Sub CheckForDuplicateSpeciesTypeNames()

    sbTemp.Length = 0

    Try

      Call getTable("qryDuplicateSpeciesTypeNames", _
          "SELECT tblSpeciesType.SpeciesTypeName, Count(tblSpeciesType.SpeciesTypeName) AS CountOfSpeciesTypeNames " & _
          "FROM tblSpeciesType " & _
          "GROUP BY tblSpeciesType.SpeciesTypeName " & _
          "HAVING (((Count(tblSpeciesType.SpeciesTypeName))<>1 ));")

      If _ds.Tables("qryDuplicateSpeciesTypeNames").Rows.Count > 0 Then
        sbTemp.AppendFormat("{0}", String.Format(StringUtilities.GetStringResource("QCDuplicateNames"), StringUtilities.GetStringResource("QC_SpeciesTypes"), StringUtilities.GetStringResource("QC_SpeciesType")))

        Dim j As Integer = 0
        For Each row In _ds.Tables("qryDuplicateSpeciesTypeNames").Rows()
          j = j + 1
          If j > 1 Then
            sbTemp.Append(", ")
          End If
          sbTemp.AppendFormat("'{0}'", CStr(row(0)))
        Next
        ' The warning goes to the SPECIESTYPES tool.
        RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.SPECIESTYPES)
      End If
      sbTemp.Length = 0
      _ds.Tables.Remove("qryDuplicateSpeciesTypeNames")

      ' Try cleaning up...
      Call CollectGarbage()
    Catch e As Exception
      Log.WriteLine(String.Format(StringUtilities.GetStringResource("QCErrorOccurredInQualityControl"), StringUtilities.GetStringResource("QC_SpeciesTypes")), EnumModule.LogIcons.Error)
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub

#End Region

#Region " Eco Boundary Checks "

  ''' <summary>
  ''' The duplicate-name check runs first, then the orphan check. Because each catches its own
  ''' errors, a failure in the first still lets the second run.
  ''' </summary>
  Private Sub CheckEcoBoundaries()

    Try

      Call CheckForDuplicateEcoBoundaryNames()
      Call CheckForOrphanedEcoBoundaries()

    Catch e As Exception
      Log.WriteLine(String.Format(StringUtilities.GetStringResource("QCErrorOccurredInQualityControl"), StringUtilities.GetStringResource("QC_EcoBoundaries")), EnumModule.LogIcons.Error)
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub

  ''' <summary>
  ''' Reports eco-boundary names used by more than one tblEcoBoundary row. It uses the same list
  ''' format as the other duplicate checks.
  ''' </summary>
  Private Sub CheckForDuplicateEcoBoundaryNames()

    sbTemp.Length = 0

    Try

      Call getTable("qryDuplicateEcoBoundaryNames", _
        "SELECT [tblEcoBoundary].[EcoBoundaryName], Count([tblEcoBoundary].[EcoBoundaryName]) AS CountOfEcoBoundaryName " & _
        "FROM tblEcoBoundary " & _
        "GROUP BY [tblEcoBoundary].[EcoBoundaryName] " & _
        "HAVING ((( Count(tblEcoBoundary.EcoBoundaryName))<>1));")

      If _ds.Tables("qryDuplicateEcoBoundaryNames").Rows.Count > 0 Then
        sbTemp.AppendFormat("{0}", String.Format(StringUtilities.GetStringResource("QCDuplicateNames"), StringUtilities.GetStringResource("QC_EcoBoundaries"), StringUtilities.GetStringResource("QC_EcoBoundary")))

        Dim j As Integer = 0
        For Each row In _ds.Tables("qryDuplicateEcoBoundaryNames").Rows()
          j = j + 1
          If j > 1 Then
            sbTemp.Append(", ")
          End If
          sbTemp.AppendFormat("'{0}'", CStr(row(0)))
        Next
        ' The warning goes to the ECOBOUNDARY tool.
        RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.ECOBOUNDARY)
      End If
      sbTemp.Length = 0

      _ds.Tables.Remove("qryDuplicateEcoBoundaryNames")

      ' Try cleaning up...
      Call CollectGarbage()

    Catch e As Exception
      Log.WriteLine(String.Format(StringUtilities.GetStringResource("QCErrorOccurredInQualityControl"), StringUtilities.GetStringResource("QC_EcoBoundaries")), EnumModule.LogIcons.Error)
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub

  ''' <summary>
  ''' Lists eco-boundaries that no SPU refers to. It loads every eco-boundary ID and name, then the
  ''' distinct EcoBoundaryID values in tblSPU, and checks each boundary against that list. Example:
  ''' boundaries 1, 2 and 3, with SPUs using only 1 and 3, put only boundary 2's name in the
  ''' message.
  ''' </summary>
  Private Sub CheckForOrphanedEcoBoundaries()

    Dim j As Integer
    Dim bExists As Boolean

    sbTemp.Length = 0

    Try
      ' check for eco-boundaries without SPUs...
      Call getTable("qryEcoBoundaries", _
        "SELECT [tblEcoBoundary].[EcoBoundaryID], [tblEcoBoundary].[EcoBoundaryName] " & _
          "FROM tblEcoBoundary " & _
          "GROUP BY [tblEcoBoundary].[EcoBoundaryID], [tblEcoBoundary].[EcoBoundaryName] " & _
          "ORDER BY [tblEcoBoundary].[EcoBoundaryID];")

      Call getTable("qrySPUEcoBoundaries", _
        "SELECT tblSPU.EcoBoundaryID " & _
          "FROM tblSPU " & _
          "GROUP BY tblSPU.EcoBoundaryID " & _
          "ORDER BY tblSPU.EcoBoundaryID;")

      ' The per-row scan runs whenever eco-boundaries exist. The warning is raised only when at
      ' least one eco-boundary is not referenced by any SPU.
      If _ds.Tables("qryEcoBoundaries").Rows.Count > 0 Then
        ' The header is written before it is known whether any boundary is unused. If none is, j
        ' stays 0, no event is raised, and the buffer is cleared right after.
        sbTemp.AppendFormat("{0}", StringUtilities.GetStringResource("QCUnusedEcoBoundary"))

        j = 0
        For Each row In _ds.Tables("qryEcoBoundaries").Rows
          bExists = False
          ' The inner loop does not stop at a match; bExists can only change from False to True.
          ' Work grows as boundary count times distinct SPU boundary IDs.
          For Each row2 In _ds.Tables("qrySPUEcoBoundaries").Rows
            ' Column 0 of both tables is the EcoBoundaryID, so IDs are compared and not names.
            If row(0) = row2(0) Then
              bExists = True
            End If
          Next
          If Not bExists Then
            j = j + 1
            ' The first unused name follows the header after a space, and later names follow ", ".
            If j = 1 Then
              sbTemp.AppendFormat(" {0}", CStr(row.Item(1)))
            Else
              sbTemp.AppendFormat(", {0}", CStr(row.Item(1)))
            End If
          End If
        Next
        If j > 0 Then RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.ECOBOUNDARY)
        sbTemp.Length = 0
      End If

      ' Dispose of Table...
      _ds.Tables.Remove("qryEcoBoundaries")
      ' Both helper tables are removed even when no eco-boundaries exist, since both were loaded
      ' before the row check.
      _ds.Tables.Remove("qrySPUEcoBoundaries")

      ' Try cleaning up...
      Call CollectGarbage()

    Catch e As Exception
      Log.WriteLine(String.Format(StringUtilities.GetStringResource("QCErrorOccurredInQualityControl"), StringUtilities.GetStringResource("QC_EcoBoundaries")), EnumModule.LogIcons.Error)
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
      ' On failure the buffer is cleared, and only the tables that were actually created are
      ' removed. Contains is checked because the error may occur before either query finishes.
      sbTemp.Length = 0
      If _ds.Tables.Contains("qryEcoBoundaries") Then _ds.Tables.Remove("qryEcoBoundaries")
      If _ds.Tables.Contains("qrySPUEcoBoundaries") Then _ds.Tables.Remove("qrySPUEcoBoundaries")
    End Try
  End Sub

#End Region

#Region " Inventory Quality Control "

  ''' <summary>
  ''' Runs the negative-area check, then the missing-inventory check. Each logs its own errors.
  ''' </summary>
  Private Sub CheckInventory()

    Try

      ' Check for Negative Area...
      Call CheckForNegativeAreaInventoryRecords()
      ' Check for an SPU with no inventory Record...
      Call CheckSPUsWithNoInventoryRecords()
    Catch e As Exception
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try

  End Sub

  ''' <summary>
  ''' Reports inventory rows with Area below zero as ERROR. The inner joins attach admin boundary,
  ''' eco-boundary and classifier set names through the SPU and classifier set IDs. An inventory row
  ''' lacking a match in any joined table is therefore not returned.
  ''' </summary>
  Private Sub CheckForNegativeAreaInventoryRecords()

    sbTemp.Length = 0

    Dim j As Integer = 0
    Try
      Call getTable("qryNegativeInventoryArea", _
          "SELECT tblAdminBoundary.AdminBoundaryName, tblEcoBoundary.EcoBoundaryName, tblClassifierSets.Name, tblInventory.Age, tblInventory.Area " & _
          "FROM (tblEcoBoundary INNER JOIN (tblAdminBoundary INNER JOIN tblSPU ON tblAdminBoundary.AdminBoundaryID = tblSPU.AdminBoundaryID) ON tblEcoBoundary.EcoBoundaryID = tblSPU.EcoBoundaryID) INNER JOIN (tblClassifierSets INNER JOIN tblInventory ON tblClassifierSets.ClassifierSetID = tblInventory.ClassifierSetID) ON tblSPU.SPUID = tblInventory.SPUID " & _
          "WHERE (((tblInventory.Area)<0))")

      If _ds.Tables("qryNegativeInventoryArea").Rows.Count > 0 Then
        sbTemp.AppendFormat("{0}", StringUtilities.GetStringResource("QCNegativeInventoryArea"))
        For Each row In _ds.Tables("qryNegativeInventoryArea").Rows
          ' Each row becomes one line: admin name, eco name, classifier set name, the age label
          ' and age, then the area label and area. vbCrLf is concatenated onto the area value
          ' itself. Example: "AB, Boreal, Set1, Age, 40, Area -12.5" followed by a line break.
          sbTemp.AppendFormat("{0}, {1}, {2}, {3}, {4}, {5} {6}", _
              CStr(row(0)), CStr(row(1)), CStr(row(2)), StringUtilities.GetStringResource("QCInventoryAge"), _
              CStr(row(3)), StringUtilities.GetStringResource("QCInventoryArea"), CStr(row(4)) & vbCrLf)
        Next
        ' All negative rows are sent in a single ERROR message to the INVENTORYEDITOR tool.
        RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.INVENTORYEDITOR)
        sbTemp.Length = 0
      End If

      ' Dispose of Table...
      _ds.Tables.Remove("qryNegativeInventoryArea")

      ' Try cleaning up...
      Call CollectGarbage()

    Catch e As Exception
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub

  ''' <summary>
  ''' Finds SPUs that have no inventory records. It compares the number of distinct SPUIDs in tblSPU
  ''' with the number in tblInventory, and looks at single SPUs only when the counts differ.
  ''' Example: SPUs 1, 2 and 3 against inventory SPUIDs 1 and 3 give 3 versus 2, and the lookup then
  ''' lists "2".
  ''' </summary>
  Private Sub CheckSPUsWithNoInventoryRecords()

    sbTemp.Length = 0

    Dim j As Integer = 0

    Try
      Call getTable("qrySPUs", _
          "SELECT tblSPU.SPUID FROM tblSPU " & _
          "GROUP BY tblSPU.SPUID " & _
          "ORDER BY tblSPU.SPUID")

      Call getTable("qryInventorySPUs", _
          "SELECT tblInventory.SPUID FROM tblInventory " & _
          "GROUP BY tblInventory.SPUID " & _
          "ORDER BY tblInventory.SPUID")

      ' When the counts are equal, no SPU is inspected individually.
      If _ds.Tables("qrySPUs").Rows.Count <> _ds.Tables("qryInventorySPUs").Rows.Count Then
        sbTemp.AppendFormat("{0}", StringUtilities.GetStringResource("QCSPUMissingInventoryArea"))

        For Each row In _ds.Tables("qrySPUs").Rows
          ' The per-SPU test filters the in-memory InventoryForm table with an expression built
          ' from the SPU ID, not the qryInventorySPUs result. An empty match means the SPU has no
          ' inventory row.
          If GeneratedDataset.InventoryForm.Table.Select("SPUID =" & row.Item(0)).Length = 0 Then
            j = j + 1
            ' A comma goes before every ID except the first, so IDs appear as "2, 5".
            If j > 1 Then sbTemp.AppendFormat(", ")
            sbTemp.AppendFormat("{0}", CStr(row.Item(0)))
          End If
        Next
        ' One ERROR message carries the header and every ID collected, for the INVENTORYEDITOR
        ' tool.
        RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.INVENTORYEDITOR)
        sbTemp.Length = 0
      End If

      ' Dispose of tables...
      _ds.Tables.Remove("qrySPUs")
      _ds.Tables.Remove("qryInventorySPUs")

      ' Try cleaning up...
      Call CollectGarbage()

    Catch e As Exception
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub

#End Region

#Region " SPU Checks "

  Private Sub CheckSPUs()

    sbTemp.Length = 0

    Try

      Call CheckForSPUsExcludedFromSPUGroups()

    Catch e As Exception
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub

  Private Sub CheckForSPUsExcludedFromSPUGroups()

    sbTemp.Length = 0

    Try

    Catch e As Exception
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub

#End Region

#Region " SPU Group Checks "

  ''' <summary>
  ''' Both this method and the duplicate check log the same QCErrorInSPUGroupsCheck resource text,
  ''' followed by the exception.
  ''' </summary>
  Private Sub CheckSPUGroups()

    Try

      Call CheckForDuplicateSPUGroupNames()

    Catch e As Exception
      Log.WriteLine(StringUtilities.GetStringResource("QCErrorInSPUGroupsCheck"), EnumModule.LogIcons.Error)
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub

  ''' <summary>
  ''' Reports SPU group Description values that occur more than once. The header uses the
  ''' QCDuplicateDetails resource format, unlike the other duplicate checks, which use
  ''' QCDuplicateNames.
  ''' </summary>
  Private Sub CheckForDuplicateSPUGroupNames()

    sbTemp.Length = 0

    Try

      Call getTable("qryDuplicateSPUGroupNames", _
          "SELECT tblSPUGroup.Description, Count(tblSPUGroup.Description) as CountOfSPUGroiup " & _
          "FROM tblSPUGroup " & _
          "GROUP BY tblSPUGroup.Description " & _
          "HAVING (((Count(tblSPUGroup.Description))<>1));")

      If _ds.Tables("qryDuplicateSPUGroupNames").Rows.Count > 0 Then
        sbTemp.AppendFormat("{0}", String.Format(StringUtilities.GetStringResource("QCDuplicateDetails"), StringUtilities.GetStringResource("QC_SPUGroups"), StringUtilities.GetStringResource("QC_SPUGroups")))

        Dim j As Integer = 0
        For Each row In _ds.Tables("qryDuplicateSPUGroupNames").Rows()
          j = j + 1
          If j > 1 Then
            sbTemp.Append(", ")
          End If
          sbTemp.AppendFormat("'{0}'", CStr(row(0)))
        Next
        ' The warning goes to the SPUGROUPS tool.
        RaiseEvent QCCheckerMessage("WARNING", sbTemp.ToString, QCConstHelper.CBMTools.SPUGROUPS)
      End If
      sbTemp.Length = 0

      _ds.Tables.Remove("qryDuplicateSPUGroupNames")

      ' Try cleaning up...
      Call CollectGarbage()

    Catch e As Exception
      Log.WriteLine(StringUtilities.GetStringResource("QCErrorInSPUGroupsCheck"), EnumModule.LogIcons.Error)
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub

#End Region

#Region " Biomass Conversion Checks "

  ''' <summary>
  ''' Runs the per-scenario checks once for each row of the in-memory
  ''' RunBiomassConversionScenarioForm table, passing that row's ID as an Integer.
  ''' </summary>
  Private Sub CheckBiomassConversionAssumption()
    Try
      ' Check all of the biomass conversion assumptions
      For Each row In GeneratedDataset.RunBiomassConversionScenarioForm.Table
        Call CheckBiomassConversionAssumptionByID(CInt(row("RunBiomassConversionScenarioID")))
      Next
    Catch e As Exception
      Log.WriteLine(String.Format(StringUtilities.GetStringResource("QCErrorOccurredInQualityControl"), StringUtilities.GetStringResource("QC_BiomassConversionAssumption")), EnumModule.LogIcons.Error)
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub

  ''' <summary>
  ''' For one scenario, SPU coverage is checked first, then species coverage, then parameter bounds.
  ''' All three finish before the next scenario starts.
  ''' </summary>
  Private Sub CheckBiomassConversionAssumptionByID(ByVal id As Integer)
    sbTemp.Length = 0
    Try
      ' Check SPU coverage
      Call CheckSPUSpresenceInSingleBiomassConversionAssumption(id)

      ' Check species coverage
      Call CheckSpeciesCoverageByBioConversionAssumptionID(id)

      ' Check bounds and species coverage for total stemwood volume model
      Call CheckBioConversionAssumptionParameterBounds(id)
    Catch e As Exception
      Log.WriteLine(String.Format(StringUtilities.GetStringResource("QCErrorOccurredInQualityControl"), StringUtilities.GetStringResource("QC_BiomassConversionAssumption")), EnumModule.LogIcons.Error)
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub

  ''' <summary>
  ''' For one scenario, reports each SPU in SPUForm that has no BioTotalStemwood row for that SPU
  ''' and scenario. It first confirms the scenario ID exists; an unknown ID is thrown into the Catch
  ''' and logged, not sent as a QC message.
  ''' </summary>
  Private Sub CheckSPUSpresenceInSingleBiomassConversionAssumption(ByVal iRunBiomassConversionScenarioID As Integer)

    sbTemp.Length = 0
    Dim spuRow As GeneratedDataset.SPUData.tblSPURow

    Try
      ' Check that the compoted ID is actually valid
      If GeneratedDataset.RunBiomassConversionScenarioForm.Table.Select("RunBiomassConversionScenarioID = " & iRunBiomassConversionScenarioID).Length = 0 Then
        Throw New Exception(StringUtilities.GetStringResource("QCException_RunBiomassConversionScenarioID"))
      End If

      ' Check that there is coverage for each SPU
      For Each spuRow In GeneratedDataset.SPUForm.Table.Rows
        ' Total Stem wood Model - SPUID, RunBiomassConversionScenarioID
        If GeneratedDataset.BioTotalStemwoodForm.Table.Select("SPUID =" & spuRow.SPUID & "AND RunBiomassConversionScenarioID = " & iRunBiomassConversionScenarioID).Length <= 0 Then
          ' The scenario name comes from FindByRunBiomassConversionScenarioID, which takes a
          ' Short, so the ID goes through CShort. An ID above 32767 raises an OverflowException,
          ' which the Catch below logs.
          sbTemp.AppendFormat("{0}", String.Format(StringUtilities.GetStringResource("QCBiomassConversionsAssumptionNotCoveredBySPU"), GeneratedDataset.RunBiomassConversionScenarioForm.Table.FindByRunBiomassConversionScenarioID(CShort(iRunBiomassConversionScenarioID)).Name, spuRow.SPUID))
          RaiseEvent QCCheckerMessage("ERROR", sbTemp.ToString, QCConstHelper.CBMTools.VOLUMETOBIOMASSCOMPOSER)
          ' The buffer is cleared after each event so the next SPU's message does not include the
          ' previous one.
          sbTemp.Length = 0
        End If
      Next

    Catch ex As Exception
      Log.WriteLine(String.Format(StringUtilities.GetStringResource("QCErrorOccurredInQualityControl"), StringUtilities.GetStringResource("QC_BiomassConversionAssumption")), EnumModule.LogIcons.Error)
      Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error)
    End Try

  End Sub

  Private Sub CheckSpeciesCoverageByBioConversionAssumptionID(ByVal runBiomassConversionAssumptionID As Integer)

    sbTemp.Length = 0

    Try

    Catch e As Exception
      Log.WriteLine(e.ToString, EnumModule.LogIcons.Error)
    End Try
  End Sub

#End Region

End Class
