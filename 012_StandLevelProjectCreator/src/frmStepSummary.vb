Imports System.Text
Imports System.Threading
Imports StandLevelProjectCreator.Util
Imports Interfaces
Imports StringUtilities

''' <summary>
''' Final wizard step. Building it creates the summary text and also writes default rows into
''' GeneratedDataset. Each new instance adds another GC group, its lookups and the multiplier rows.
''' Only the top and stump proportion rows are checked for existing entries first.
''' </summary>
Public Class frmStepSummary

    ''' <summary>
    ''' Shared initializers run when the class is first used, before the constructor below sets the
    ''' UI culture.
    ''' </summary>
    Private Shared ReadOnly DEFAULT_GCGROUP_NAME As Object = StringUtilities.GetStringResource("DEFAULT_GCGROUP_NAME")

    Private Shared ReadOnly DEFAULT_INVENTORYGROUP_NAME As Object = StringUtilities.GetStringResource("DEFAULT_INVENTORYGROUP_NAME")

    Public Event EventDoneClicked(ByVal sender As Object, ByVal e As System.EventArgs)

    ' This is where is summarized all the information 
    ' about one spatial precision
    Public Sub New()
        ' This is set before InitializeComponent so the ComponentResourceManager picks resources
        ' for this culture. It stays set on the calling thread after the form is gone.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim distGroupRow As GeneratedDataset.DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow
        Dim disturbEventsAndTransitionsRow As GeneratedDataset.QryDistEventsAndTransitionsSummaryData.qryDistEventsAndTransitionsSummaryRow
        Dim distTypeRow As GeneratedDataset.DisturbanceTypeData.tblDisturbanceTypeRow
        Dim inventoryRow As GeneratedDataset.InventoryData.tblInventoryRow
        Dim itemIndex As Integer
        Dim runBiomasConversionScenarioRow As GeneratedDataset.RunBiomassConversionScenarioData.tblRunBiomassConversionScenarioRow
        Dim runBiomasTurnoverScenarioRow As GeneratedDataset.RunBiomassTurnoverScenarioData.tblRunBiomassTurnoverScenarioRow
        Dim runClimateScenarioRow As GeneratedDataset.RunClimateScenarioData.tblRunClimateScenarioRow
        Dim runDisturbanceScenarioRow As GeneratedDataset.RunDisturbanceScenarioData.tblRunDisturbanceScenarioRow
        Dim runDMScenarioRow As GeneratedDataset.RunDMScenarioData.tblRunDMScenarioRow
        Dim runDOMTurnoverScenarioRow As GeneratedDataset.RunDOMTurnoverScenarioData.tblRunDOMTurnoverScenarioRow
        Dim runGrowthScenarioRow As GeneratedDataset.RunGrowthScenarioData.tblRunGrowthScenarioRow
        Dim runTableRow As GeneratedDataset.RunTableData.tblRunTableRow
        Dim simulationAssumptionRow As GeneratedDataset.SimulationAssumptionData.tblSimulationRow
        Dim sPUGroupGrwothScenarioRow As GeneratedDataset.SPUGroupGrowthScenarioData.tblSPUGroupGrowthScenarioRow
        Dim sPUGroupTRScenarioRow As GeneratedDataset.SPUGroupTRScenarioData.tblSPUGroupTRScenarioRow
        Dim standInitializationRow As GeneratedDataset.StandInitializationData.tblStandInitializationRow

        ' Both boundary names are read from the rows with ID 1. If either row is missing, reading
        ' its name throws and the form is not built.
        Dim adminBoundaryName As String
        Dim inventoryName As String
        Dim ecoBoundaryName As String
        Dim summaryString As New StringBuilder

        ' Get the admin boundary name.  We're assumming that for now
        ' it is always ID=1.
        adminBoundaryName = GeneratedDataset.AdminBoundaryForm.Table.FindByAdminBoundaryID(1).AdminBoundaryName

        ' Same for ecoBoundary
        ecoBoundaryName = GeneratedDataset.EcoBoundaryForm.Table.FindByEcoBoundaryID(1).EcoBoundaryName

        ' This is only a placeholder; the whole text is replaced once the summary is complete at
        ' the end of the constructor.
        txtSummary.Text = "Here"
        'ECL Notation: *** start ecl 4044 ***
        '1) 08/20/2005 - Condensed the verbose popup to a simple warning and 
        '                moved the verbose message to the screen
        summaryString.Append(StringUtilities.GetStringResource("SLPC_SummaryIntro") & " " & ControlChars.NewLine & ControlChars.NewLine)
        'ECL Notation: *** end ecl 4044 ***
        'ECL Notation: *** start ecl 020406 ***
        '2) 02/03/2005 - Modified so the admin and boundary information is on one line 
        '                separated with an & sign instead of comma
        summaryString.AppendFormat(StringUtilities.GetStringResource("SLPC_DefaultProjLocation") & " {0}  &  {1}", adminBoundaryName, (ecoBoundaryName & ControlChars.NewLine))
        'ECL Notation: *** end ecl 020406 ***
        summaryString.Append(StringUtilities.GetStringResource("SLPC_InventoryDetails") & ControlChars.NewLine)

        ' This starts at zero, so an empty inventory reports a total area of 0.
        Dim totalArea As Single

        Dim gcRow As GeneratedDataset.GCData.tblGCRow
        Dim SPUGroupGrowthScenarioRow As GeneratedDataset.SPUGroupGrowthScenarioData.tblSPUGroupGrowthScenarioRow

        Dim adminBoundaryIndex As Integer
        Dim defSPUID As Integer

        Dim NonConiferousTopToStumpPropSPU As Single
        Dim NonConiferousTopToStumpPropDefault As Single
        Dim coniferousTopToStumpPropSPU As Single

        Dim coniferousTopToStumpPropDefault As Single

        Dim existingTopProportion() As DataRow

        Dim SPUGroupLookupRow As GeneratedDataset.SPUGroupLookupData.tblSPUGroupLookupRow

        Dim fromClause() As System.Data.DataRow
        Dim disturbanceGroupScenarioRow As GeneratedDataset.DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow

        ' Resource texts are joined into the format strings here and below, so any brace in them
        ' must be doubled or AppendFormat throws. The growth curve count printed after this loop
        ' is the GC row count minus one, so an empty GC table shows -1.
        For Each inventoryRow In GeneratedDataset.InventoryForm.Table.Rows
            ' A classifier set missing for an inventory row makes the lookup return Nothing, and
            ' reading Name throws.
            inventoryName = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(inventoryRow.ClassifierSetID).Name
            'ECL Notation: *** start ecl 104 ***
            '2) 12/15/2005 - changed labels under Inventory Details section
            'ECL Notation: *** start ecl 4044 ***
            '1) 08/20/2005 - Changed display order of age, id and area
            summaryString.AppendFormat("{0}   " & StringUtilities.GetStringResource("Universal_Age") & ": {1}   " & StringUtilities.GetStringResource("Area") & ": {2} ha", inventoryName, inventoryRow.Age, inventoryRow.Area)
            'ECL Notation: *** end ecl 4044 ***
            'ECL Notation: *** end ecl 104 ***
            summaryString.Append(ControlChars.NewLine)
            totalArea = totalArea + inventoryRow.Area
        Next

        'ECL Notation: *** start ecl 104 ***
        '3) 12/15/2005 - changed Total Area to translatable string and added a space after 'TotalArea'
        summaryString.AppendFormat(StringUtilities.GetStringResource("SLPC_TotalArea") & ": {0}", totalArea & ControlChars.NewLine)
        '4) 12/15/2005 - changed Number of Growth Curves to translatable string 
        '                and added a space after 'Growth Curves'
        summaryString.AppendFormat(StringUtilities.GetStringResource("SLPC_NumGrowthCurves") & ": {0}", (GeneratedDataset.GCForm.Table.Rows.Count - 1) & ControlChars.NewLine & ControlChars.NewLine)
        'ECL Notation: *** end ecl 104 ***

        'Disturbance Type names:
        'ECL Notation: *** start ecl 104 ***
        '5) 12/15/2005 - changed frmIDDistType literal to translatable string
        summaryString.Append(StringUtilities.GetStringResource("frmIDDistTypes") & ControlChars.NewLine)
        'ECL Notation: *** end ecl 104 ***
        For Each distTypeRow In GeneratedDataset.DisturbanceTypeForm.Table.Rows
            summaryString.AppendFormat("{0}", distTypeRow.DistTypeName & ControlChars.NewLine)
        Next
        summaryString.Append(ControlChars.NewLine)

        'ECL Notation: *** start ecl 104 ***
        '6) 12/15/2005 - Added carriage returns to the end and beginning of the 
        '                line with Disturbance events ...
        summaryString.Append(StringUtilities.GetStringResource("SLPC_DistEventsSchedule") & ControlChars.NewLine & ControlChars.NewLine)
        'Headings of the sequence of disturbances and transitions 
        summaryString.Append(StringUtilities.GetStringResource("Timestep") & "   " & StringUtilities.GetStringResource("QC_DisturbanceType") & "    " & StringUtilities.GetStringResource("SLPC_Target") & "      " & StringUtilities.GetStringResource("SLPC_from") & "                    " & StringUtilities.GetStringResource("TBDSMProportionTo") & ControlChars.NewLine)
        'ECL Notation: *** end ecl 104 ***
        'Information about each disturbance or transition event.
        For Each disturbEventsAndTransitionsRow In GeneratedDataset.QryDistEventsAndTransitionsSummaryForm.Table.Rows
            ' Columns are separated by fixed runs of spaces, so they line up with the header only
            ' when values have similar widths. CStr formats numbers with the current culture.
            summaryString.AppendFormat("{0}          {1}         {2}     {3}     {4}", CStr(disturbEventsAndTransitionsRow.Timestep), disturbEventsAndTransitionsRow.Disturbance_Type, CStr(disturbEventsAndTransitionsRow.Area_to_Disturb), disturbEventsAndTransitionsRow.FROM, disturbEventsAndTransitionsRow.TO & ControlChars.NewLine)
        Next

        'ECL Notation: *** start ecl 104 ***
        '7) 12/15/2005 - substitued English string for Default Spatial Unit Assumptions Created literal
        summaryString.Append(StringUtilities.GetStringResource("SLPC_DefSpatialUnitAssumpCreated") & ControlChars.NewLine & ControlChars.NewLine)
        'ECL Notation: *** end ecl 104 ***
        For Each sPUGroupGrwothScenarioRow In GeneratedDataset.SPUGroupGrowthScenarioForm.Table.Rows
            summaryString.AppendFormat("{0}", sPUGroupGrwothScenarioRow.Name & ControlChars.NewLine) '080305 - Changed ID to Name
        Next
        For Each distGroupRow In GeneratedDataset.DisturbanceGroupScenarioForm.Table.Rows
            summaryString.AppendFormat("{0}", distGroupRow.Name & ControlChars.NewLine) '080305 - Changed ID to Name
        Next

        For Each sPUGroupTRScenarioRow In GeneratedDataset.SPUGroupTRScenarioForm.Table.Rows
            summaryString.AppendFormat("{0}", sPUGroupTRScenarioRow.Name & ControlChars.NewLine) '080305 - Changed ID to Name
        Next

        'ECL Notation: *** start ecl 104 ***
        '8) 12/15/2005 - substituted English string for Default Modeling Assumptions 
        '                literal
        summaryString.Append(StringUtilities.GetStringResource("SLPC_DefModelingAssumpsCreated") & ControlChars.NewLine & ControlChars.NewLine)
        'ECL Notation: *** end ecl 104 ***
        For Each runGrowthScenarioRow In GeneratedDataset.RunGrowthScenarioForm.Table.Rows
            summaryString.AppendFormat("{0}", runGrowthScenarioRow.Name & ControlChars.NewLine) '080305 - Changed ID to Name
        Next
        For Each runDisturbanceScenarioRow In GeneratedDataset.RunDisturbanceScenarioForm.Table.Rows
            summaryString.AppendFormat("{0}", runDisturbanceScenarioRow.Name & ControlChars.NewLine) '080305 - Changed ID to Name
        Next

        For Each runDMScenarioRow In GeneratedDataset.RunDMScenarioForm.Table.Rows
            summaryString.AppendFormat("{0}", runDMScenarioRow.Name & ControlChars.NewLine) '080305 - Changed ID to Name
        Next
        For Each runClimateScenarioRow In GeneratedDataset.RunClimateScenarioForm.Table.Rows
            summaryString.AppendFormat("{0}", runClimateScenarioRow.Name & ControlChars.NewLine) '080305 - Changed ID to Name
        Next

        For Each runBiomasConversionScenarioRow In GeneratedDataset.RunBiomassConversionScenarioForm.Table.Rows
            summaryString.AppendFormat("{0}", runBiomasConversionScenarioRow.Name & ControlChars.NewLine) '080305 - Changed ID to Name
        Next

        For Each runBiomasTurnoverScenarioRow In GeneratedDataset.RunBiomassTurnoverScenarioForm.Table.Rows
            summaryString.AppendFormat("{0}", runBiomasTurnoverScenarioRow.Name & ControlChars.NewLine) '080305 - Changed ID to Name
        Next
        For Each runDOMTurnoverScenarioRow In GeneratedDataset.RunDOMTurnoverScenarioForm.Table.Rows
            summaryString.AppendFormat("{0}", runDOMTurnoverScenarioRow.Name & ControlChars.NewLine) '080305 - Changed ID to Name
        Next
        For Each standInitializationRow In GeneratedDataset.StandInitializationForm.Table.Rows
            summaryString.AppendFormat("{0}", standInitializationRow.Name & ControlChars.NewLine) '080305 - Changed ID to Name
        Next
        For Each runTableRow In GeneratedDataset.RunTableForm.Table.Rows
            summaryString.AppendFormat("{0}", runTableRow.Name & ControlChars.NewLine) '080305 - Changed ID to Name
        Next
        For Each simulationAssumptionRow In GeneratedDataset.SimulationAssumptionForm.Table.Rows
            summaryString.AppendFormat("{0}", simulationAssumptionRow.Name & ControlChars.NewLine) '080305 - Changed ID to Name
        Next

        'only way to interact with the DB is via the GeneratedDataset, GeneratedDatasetWrapper,
        ' and ProjectRecords. 

        'ADD a GC GROUP
        itemIndex = GeneratedDataset.GCForm.Table.Count
        ' The new group's ID is the GC row count taken just above; with 5 GC rows it is 5. The
        ' same ID keys the group lookups and the growth multiplier row below.
        GeneratedDataSetWrapper.GCGroupForm.AddRow(itemIndex, DEFAULT_GCGROUP_NAME)

        'ADD ALL THE GCs to the GROUP
        For Each gcRow In GeneratedDataset.GCForm.Table.Rows
            ' Rows with GCID 0 or below are kept out of the group.
            If gcRow.GCID > 0 Then
                'dont add the default IDs yet
                GeneratedDataSetWrapper.GCGroupLookupForm.AddRow(itemIndex, gcRow.GCID)
            End If
        Next

        'Assign this GC GROUP to the default growth multiplier scenario.
        GeneratedDataSetWrapper.RunGrowthMultScenarioLookupForm.AddRow(1, itemIndex, 1, 1, True, True)

        ' For each spatial unit of each growth group, one top and stump proportion row is added
        ' under run growth scenario 1. A unit that already has a row for scenario 1 is skipped, so
        ' a unit in two groups keeps the first group's values.
        For Each SPUGroupGrowthScenarioRow In GeneratedDataset.SPUGroupGrowthScenarioForm.Table.Rows
            fromClause = GeneratedDataset.SPUGroupLookupForm.Table.Select("SPUGroupID=" & SPUGroupGrowthScenarioRow.SPUGroupID)
            For Each SPUGroupLookupRow In fromClause

                ' FindBy returns Nothing when the key is absent, so an SPU or default SPU without
                ' a match throws here or on the next line.
                defSPUID = GeneratedDataset.SPUForm.Table.FindBySPUID(SPUGroupLookupRow.SPUID).DefaultSPUID
                adminBoundaryIndex = ArchiveIndexDataset.SPUDefaultForm.Table.FindBySPUID(defSPUID).AdminBoundaryID

                ' Whatever the variable names say, the four values go to AddRow in the order
                ' softwood top, softwood stump, hardwood top, hardwood stump of the admin boundary
                ' default.
                coniferousTopToStumpPropDefault = ArchiveIndexDataset.AdminBoundaryDefaultForm.Table.FindByAdminBoundaryID(adminBoundaryIndex).SoftwoodTopProportion
                NonConiferousTopToStumpPropDefault = ArchiveIndexDataset.AdminBoundaryDefaultForm.Table.FindByAdminBoundaryID(adminBoundaryIndex).SoftwoodStumpProportion
                coniferousTopToStumpPropSPU = ArchiveIndexDataset.AdminBoundaryDefaultForm.Table.FindByAdminBoundaryID(adminBoundaryIndex).HardwoodTopProportion
                NonConiferousTopToStumpPropSPU = ArchiveIndexDataset.AdminBoundaryDefaultForm.Table.FindByAdminBoundaryID(adminBoundaryIndex).HardwoodStumpProportion

                'ECL Notation: *** start ecl 080505 ***
                '3) 08/05/2005 - Changed 'ProjectRecords.SearchText' to 'GeneratedDataset.RunGrowthTopStumpProportionForm.Table' in the line below so it was looking at the 
                '   table that has the new data in it and not the table from the defaultArchive.
                existingTopProportion = GeneratedDataset.RunGrowthTopStumpProportionForm.Table.Select("RunGrowthScenarioID = " & 1 & " AND SPUID = " & SPUGroupLookupRow.SPUID)
                'ECL Notation: *** end ecl 080505 ***
                If existingTopProportion.Length() = 0 Then
                    'if no spatial units already correspond to those then enter the new data
                    GeneratedDataSetWrapper.RunGrowthTopStumpProportionForm.AddRow(1, SPUGroupGrowthScenarioRow.SPUGroupGrowthScenarioID, SPUGroupLookupRow.SPUID, coniferousTopToStumpPropDefault, NonConiferousTopToStumpPropDefault, coniferousTopToStumpPropSPU, NonConiferousTopToStumpPropSPU, True, False)
                End If

            Next
        Next

        ' One multiplier lookup row is added per disturbance group scenario. Existing rows are not
        ' checked, so each new instance of the form adds them again.
        For Each disturbanceGroupScenarioRow In GeneratedDataset.DisturbanceGroupScenarioForm.Table.Rows
            GeneratedDataSetWrapper.RunDistMultScenarioLookupForm.AddRow(1, disturbanceGroupScenarioRow.DisturbanceGroupScenarioID, 1, True, True)
        Next

        txtSummary.Text = summaryString.ToString

    End Sub


    ''' <summary>
    ''' Links each forest-land inventory row to the first GC association sharing its classifier set,
    ''' using that GC as both the historic and the current curve. Non-forest rows and rows without a
    ''' matching association get no lookup row.
    ''' </summary>
    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Dim gcAssociationRow As GeneratedDataset.GCAssociationData.tblGCAssociationRow
        Dim inventoryRow As GeneratedDataset.InventoryData.tblInventoryRow

        For Each inventoryRow In GeneratedDataset.InventoryForm.Table.Rows
            If inventoryRow.LandClass = LandClassesEnum.ForestLand Then

                ' Leading species changed: can't find indicator function.
                'ECL Notation: *** start ecl 072405 ***
                '5) 07/24/2005 - Modified look up to select by classifier set id since classifier set is unique
                For Each gcAssociationRow In GeneratedDataset.GCAssociationForm.Table.Rows
                    If (gcAssociationRow.ClassifierSetID = inventoryRow.ClassifierSetID) Then
                        ' CShort throws OverflowException for IDs above 32767.
                        GeneratedDataSetWrapper.StandInitHistoricGCLookupForm.AddRow(1, CShort(inventoryRow.InventoryID), CShort(gcAssociationRow.GCID), CShort(gcAssociationRow.GCID))
                        ' Only the first matching association is used; later ones with the same
                        ' classifier set are ignored.
                        Exit For
                    End If
                Next
                'ECL Notation: *** end ecl 072405 ***
            End If
        Next

        ' The reset runs before Close, and Close then reaches OnClosed, which resets again.
        ' Handlers of EventDoneClicked run after the form has closed.
        ProjectRecords.ResetDatabase()
        Me.Close()
        RaiseEvent EventDoneClicked(sender, e)

    End Sub

    ''' <summary>
    ''' Every way of closing resets the database, including the window's close box, not only Done.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ProjectRecords.ResetDatabase()
        MyBase.OnClosed(e)

    End Sub

End Class
