' A Windows Forms editor that creates or edits one disturbance event in the shared generated
' dataset: its amount, efficiency, time step, sorting and target format, its eligibility criteria,
' and its transition rule options. One constructor loads an existing event by ID. The other starts
' a new event inside a disturbance group scenario. SetupControls must run before anything reads or
' fills the controls, because it fills the combo boxes and creates both classifier-set grids. On
' save, btnSave_Click validates the inputs, then writes transition rules and changed criteria
' before the event row, so the event row stores the option and criteria IDs held at that point,
' and then it raises DistEventChanged.
Imports System.Text
Imports System.Threading
Imports System.ComponentModel

Public Class frmIndividualDistEventEditor
    Inherits System.Windows.Forms.Form

#Region "Declarations"
    ''' <summary>
    ''' Raised at the end of a successful save, after UpdateUtils.UpdateDistEventView has run.
    ''' </summary>
    Public Event DistEventChanged()

    ''' <summary>
    ''' Transition rule option ID stored on the event; -1 means none, and the event row then gets
    ''' False as its last AddRow/UpdateDisturbanceEventRow argument.
    ''' </summary>
    Private optionID As Integer = -1
    ''' <summary>
    ''' -1 makes UpdateOrCreateSingleDisturbanceEvent add a new event row instead of updating an
    ''' existing one.
    ''' </summary>
    Private eventID As Integer = -1
    ''' <summary>
    ''' Key used both to read criteria rows in UpdateDisplayedEligibilityCriteria and to write them
    ''' in CreateNewEligibilityCriteria.
    ''' </summary>
    Private criteriaID As Integer = -1

    'Before extracting from dataset
    'vars that is set when queried in constructor
    Private targetClassifierSetID As Integer
    Private disturbanceGroupScenarioID As Short

    Private transitionRuleScenarioID As Integer
    Private disturbanceTypeID As Integer

    Private disturbanceAmount As Single
    ''' <summary>
    ''' Starts at 1, so a new event shows an efficiency of 1 unless a loaded row replaces it.
    ''' </summary>
    Private efficiency As Single = 1
    Private timeStepStart As Short
    Private timeStepFinish As Short

    Private minSWAge As Integer
    Private maxSWAge As Integer
    Private minHWAge As Integer
    Private maxHWAge As Integer

    Private disturbanceSortingCondition As Short
    Private disturbanceTargetFormat As Short

    ''' <summary>
    ''' Snapshots taken by UpdateDisplayedEligibilityCriteria and compared by
    ''' HaveEligibilityCriteriaBeenModified to decide whether criteria rows must be written.
    ''' </summary>
    Private originalTimeStepStart As Short
    Private originalTimeStepFinish As Short
    Private originalMinHWAge As Integer
    Private originalMaxHWAge As Integer

    ''' <summary>
    ''' Carbon snapshots use -1 for a blank text box, the same sentinel the comparison uses, so a
    ''' box left blank counts as unchanged.
    ''' </summary>
    Private originalMinTotalBiomass As Single
    Private originalMaxTotalBiomass As Single
    Private originalMinMerchSWCarbon As Single
    Private originalMaxMerchSWCarbon As Single
    Private originalMinMerchHWCarbon As Single
    Private originalMaxMerchHWCarbon As Single

    ''' <summary>
    ''' Gets its columns in SetInternalTransitions; lstTROptions_SelectedIndexChanged reads it only
    ''' when it has rows.
    ''' </summary>
    Private dtTransitionRuleOptions As DataTable
    ''' <summary>
    ''' Six working slots, indexes 0 to 5, holding the values behind each entry of lstTROptions; a
    ''' slot is reached through htTROptionLookup, not through the list position.
    ''' </summary>
    Private tempTROptions(5) As TROption
    ''' <summary>
    ''' Maps the exact summary text shown in lstTROptions to its slot in tempTROptions; the text
    ''' must be unique, which is why repeats get "_" appended.
    ''' </summary>
    Private htTROptionLookup As Hashtable
    Private _htAC As Hashtable

    Private ucTargetFT As ucFTC.clucFTC
    Private ucTransitionalFT As ucFTC.clucFTC

    Private Const MANAGEMENT_TYPE As Short = 1
    ''' <summary>
    ''' Localized labels; the combo boxes are filled with these same strings, so SelectedItem and
    ''' Text comparisons against them match by value.
    ''' </summary>
    Private SORTING_CONDITION_NONE As String = StringUtilities.GetStringResource("ucDEESortTypeNone")
    Private SORTING_CONDITION_MERCH_VOLUME As String = StringUtilities.GetStringResource("ucDEESortTypeHighestMerch")
    Private SORTING_CONDITION_OLDEST_AGE As String = StringUtilities.GetStringResource("ucDEESortTypeAgeOldFirst")
    Private SORTING_CONDITION_TIME_SINCE_DISTURBANCE As String = StringUtilities.GetStringResource("ucDEESortTypeTimeSinceLastDist")
    Private SORTING_CONDITION_RANDOM As String = StringUtilities.GetStringResource("ucDEESortTypeRandom")

    ''' <summary>
    ''' Target format labels in the order that cbDistTarget_SelectedIndexChanged turns into codes 1,
    ''' 2 and 3.
    ''' </summary>
    Private TARGET_TYPE_AREA As String = StringUtilities.GetStringResource("ucDEETargetTypeArea")
    Private TARGET_TYPE_MERCH_CARBON As String = StringUtilities.GetStringResource("ucDEETargetTypeMerch")
    Private TARGET_TYPE_PROPORTION_OF_ELIGIBLE_SVOS As String = StringUtilities.GetStringResource("ucDEETargetTypeProportion")

    ''' <summary>
    ''' CriteriaTypeID codes for the criteria lookup rows; the reader and the writer both use these
    ''' constants, so they must stay in step with the stored data.
    ''' </summary>
    Private Const CRITERIA_TYPE_MIN_TOTAL_BIOMASS As Integer = 1
    Private Const CRITERIA_TYPE_MAX_TOTAL_BIOMASS As Integer = 2
    Private Const CRITERIA_TYPE_MIN_SW_MERCH_VOL As Integer = 3
    Private Const CRITERIA_TYPE_MAX_SW_MERCH_VOL As Integer = 4
    Private Const CRITERIA_TYPE_MIN_HW_MERCH_VOL As Integer = 5
    Private Const CRITERIA_TYPE_MAX_HW_MERCH_VOL As Integer = 6
    Private Const CRITERIA_TYPE_MIN_SW_AGECLASSID As Integer = 17
    Private Const CRITERIA_TYPE_MAX_SW_AGECLASSID As Integer = 18
    Private Const CRITERIA_TYPE_MIN_HW_AGECLASSID As Integer = 29
    Private Const CRITERIA_TYPE_MAX_HW_AGECLASSID As Integer = 30
    ''' <summary>
    ''' Snapshot of the list items, restored when the override check box is cleared.
    ''' </summary>
    Private previopusItems() As Object
    ''' <summary>
    ''' True while the target is a proportion of eligible records; the disturbance amount must then
    ''' lie from 0 to 1.
    ''' </summary>
    Private setAmountRange As Boolean

#End Region

    ''' <summary>
    ''' Loads an existing event. Any exception during setup or lookup is logged and the form still
    ''' opens with whatever was filled before the failure.
    ''' </summary>
    Public Sub New(ByVal disturbanceEventID As Integer)

        MyBase.New()

        ' Set before InitializeComponent so that the designer resources and all resource strings
        ' load in the application's chosen culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Try
            Me.eventID = disturbanceEventID

            dtTransitionRuleOptions = New DataTable("tblLocalTransitionRuleOptions")
            htTROptionLookup = New Hashtable
            _htAC = New Hashtable

            ' Must come first: it fills the combo boxes and creates ucTargetFT, which
            ' FillControlsWithEventSpecificInformation sets through selFT.
            SetupControls()
            FillControlsWithEventSpecificInformation()

            Dim strFT As String
            Dim distGroupScenarioID As Short

            Dim row As GeneratedDataset.DisturbanceEventData.tblDisturbanceEventsRow
            Dim drow As GeneratedDataset.DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow
            ' A second lookup of the same event row, used only to show the owning group scenario's
            ' name in lblCurrent.
            row = GeneratedDataset.DisturbanceEventForm.Table.FindByDisturbanceEventID(Me.eventID)
            distGroupScenarioID = row.DisturbanceGroupScenarioID

            drow = GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(distGroupScenarioID)
            strFT = drow.Name
            Me.lblCurrent.Text = StringUtilities.GetStringResource("DEECurrentDGS") & " " & strFT
        Catch exc As Exception
            Logger.Log.WriteLine(exc.ToString, Logger.EnumModule.LogIcons.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Starts a new event in the given group scenario; eventID, optionID and criteriaID stay -1, so
    ''' saving adds new rows.
    ''' </summary>
    Public Sub New(ByVal disturbGroupScenarioID As Short)

        MyBase.New()

        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim strFT As String

        Me.disturbanceGroupScenarioID = disturbGroupScenarioID

        dtTransitionRuleOptions = New DataTable("tblLocalTransitionRuleOptions")
        htTROptionLookup = New Hashtable
        _htAC = New Hashtable

        ' The combo box assignments in SetupControls fire their SelectedIndexChanged handlers,
        ' which leave the sorting condition at 3 (oldest first) and the target format at 1 (area)
        ' as defaults.
        SetupControls()

        ' The disturbance type comes from the group scenario; CreateNewTransitionRule later uses
        ' it to name the type in the rule summary.
        Me.disturbanceTypeID = GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(Me.disturbanceGroupScenarioID).DistTypeID

        Dim drow As GeneratedDataset.DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow
        drow = GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(Me.disturbanceGroupScenarioID)
        ' A new event starts with classifier set -1, and its name becomes the initial target grid
        ' selection.
        Me.targetClassifierSetID = -1
        Me.ucTargetFT.selFT = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(targetClassifierSetID).Name

        ' Shows the field defaults: amount 0, efficiency 1, time step 0.
        InitDefaultValues()

        strFT = GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(disturbGroupScenarioID).Name
        Me.lblCurrent.Text = StringUtilities.GetStringResource("DEECurrentDGS") & " " & strFT

    End Sub

#Region "Private Methods"

    ''' <summary>
    ''' Copies the stored event into the fields, then refreshes the three display groups. If no row
    ''' matches eventID, the fields keep their defaults and the displays are still refreshed.
    ''' </summary>
    Private Sub FillControlsWithEventSpecificInformation()

        Dim drow As GeneratedDataset.DisturbanceEventData.tblDisturbanceEventsRow

        drow = GeneratedDataset.DisturbanceEventForm.Table.FindByDisturbanceEventID(Me.eventID)
        If Not IsNothing(drow) Then
            Me.targetClassifierSetID = drow.ClassifierSetID
            Me.optionID = drow.OptionID

            Me.criteriaID = drow.CriteriaID

            Me.disturbanceGroupScenarioID = drow.DisturbanceGroupScenarioID
            Me.disturbanceAmount = drow.DistArea
            Me.efficiency = drow.Efficiency
            Me.timeStepStart = drow.TimeStepStart
            Me.timeStepFinish = drow.TimeStepFinish
            Me.disturbanceSortingCondition = drow.SortingCondition
            Me.disturbanceTargetFormat = drow.DistFormat
            Me.disturbanceTypeID = GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(Me.disturbanceGroupScenarioID).DistTypeID
        End If

        ' Order matters only in that each call reads the fields just set; the eligibility and
        ' transition displays look up rows by criteriaID and optionID.
        UpdateDisplayedDisturbanceEventDetails()
        UpdateDisplayedEligibilityCriteria()
        UpdateDisplayedTransitionRules()

    End Sub

    ''' <summary>
    ''' Builds every control in a fixed order; SetInternalTransitions must run before any code
    ''' touches tempTROptions or dtTransitionRuleOptions.
    ''' </summary>
    Private Sub SetupControls()
        SetupLocalizedText()
        AssignSortingCondition()
        AssignDTarget()
        AssignAC()
        LoadUCFTCs()
        SetInternalTransitions()
    End Sub

    ''' <summary>
    ''' Fills the sorting list in index order 0 to 4, which cbSortingCondition_SelectedIndexChanged
    ''' maps to stored codes 1, 2, 3, 4 and 6.
    ''' </summary>
    Private Sub AssignSortingCondition()

        Dim items() As String = New String() {SORTING_CONDITION_NONE, _
                                            SORTING_CONDITION_MERCH_VOLUME, _
                                            SORTING_CONDITION_OLDEST_AGE, _
                                            SORTING_CONDITION_TIME_SINCE_DISTURBANCE, _
                                            SORTING_CONDITION_RANDOM}
        Me.cbSortingCondition.Items.AddRange(items)
        ' Fires cbSortingCondition_SelectedIndexChanged, which sets disturbanceSortingCondition to
        ' 3.
        Me.cbSortingCondition.SelectedItem = SORTING_CONDITION_OLDEST_AGE
    End Sub

    ''' <summary>
    ''' Fills the target list in index order 0 to 2; the stored format is the index plus 1.
    ''' </summary>
    Private Sub AssignDTarget()
        Dim items() As String = New String() {TARGET_TYPE_AREA, _
                                                TARGET_TYPE_MERCH_CARBON, _
                                                TARGET_TYPE_PROPORTION_OF_ELIGIBLE_SVOS}

        Me.cbDistTarget.Items.AddRange(items)

        ' Fires cbDistTarget_SelectedIndexChanged, so the format starts at 1 and setAmountRange at
        ' False.
        Me.cbDistTarget.SelectedItem = TARGET_TYPE_AREA
    End Sub

    ''' <summary>
    ''' Caps the four age boxes at the larger of the highest EndingAge in the age class table and
    ''' 1000.
    ''' </summary>
    Private Sub AssignAC()
        Const maxAgeClassID As Integer = 1000
        Dim MaxAgeValue As Integer = GeneratedDataset.Utilities.GetColumnMaxValue(GeneratedDataset.AgeClassForm.Table, "EndingAge")
        ' For example, a highest EndingAge of 250 gives a cap of 1000, while 1200 gives 1200.
        Dim num As Integer = CInt(IIf(MaxAgeValue > maxAgeClassID, MaxAgeValue, maxAgeClassID))
        Me.numMinSWAge.BindingContext = New BindingContext ' do we still need this since 1.1 is no long supported
        Me.numMinSWAge.Maximum = num
        Me.numMaxSWAge.Maximum = num
        Me.numMaxHWAge.BindingContext = New BindingContext
        Me.numMinHWAge.Maximum = num
        Me.numMaxHWAge.Maximum = num
    End Sub

    ''' <summary>
    ''' Creates the two classifier-set grids in code and docks them into their panels; the target
    ''' grid picks the disturbed forest type, the transitional grid the post-disturbance type for
    ''' added options.
    ''' </summary>
    Private Sub LoadUCFTCs()
        Me.ucTargetFT = New ucFTC.clucFTC()
        ucTargetFT.SetGridCaptionText(StringUtilities.GetStringResource("lblTargetForestType"))
        ucTargetFT.Dock = DockStyle.Fill
        Me.pnlTargetForestTypeClassifiers.Controls.Add(Me.ucTargetFT)

        Me.ucTransitionalFT = New ucFTC.clucFTC()
        ucTransitionalFT.SetGridCaptionText(StringUtilities.GetStringResource("lblPostDistType"))
        ucTransitionalFT.Dock = DockStyle.Fill
        Me.pnlTransitionalForestTypeClassifiers.Controls.Add(Me.ucTransitionalFT)

        ' The transitional grid is usable only while the override check box is set;
        ' chkOverrideStaticTR_CheckedChanged toggles it afterwards.
        If Not Me.chkOverrideStaticTR.Checked Then
            Me.ucTransitionalFT.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Gives each of the six slots its own TROption object, so later code can assign fields without
    ''' a null check, and defines the local option table's columns.
    ''' </summary>
    Private Sub SetInternalTransitions()
        Dim index As Integer = 0
        For index = 0 To 5
            tempTROptions(index) = New TROption
        Next
        dtTransitionRuleOptions.Columns.Add("ClassifierSetID", Type.GetType("System.Int32"))
        dtTransitionRuleOptions.Columns.Add("ManagementTypeID", Type.GetType("System.String"))
        dtTransitionRuleOptions.Columns.Add("OptionNumber", Type.GetType("System.Int32"))
        dtTransitionRuleOptions.Columns.Add("Proportion", Type.GetType("System.Double"))
        dtTransitionRuleOptions.Columns.Add("RegenDelay", Type.GetType("System.Int32"))
        dtTransitionRuleOptions.Columns.Add("ResetAgeClassNo", Type.GetType("System.String"))
    End Sub

    ''' <summary>
    ''' Uses the same resource text for each control's tooltip and its help string.
    ''' </summary>
    Private Sub SetupLocalizedText()

        ToolTip1.SetToolTip(Me.txtTimeStepStart, StringUtilities.GetStringResource("DEditor_tbTSS"))
        ToolTip1.SetToolTip(Me.txtEfficiency, StringUtilities.GetStringResource("DEditor_tbEff"))
        ToolTip1.SetToolTip(Me.cbSortingCondition, StringUtilities.GetStringResource("DEditor_cbDistPriority"))
        ToolTip1.SetToolTip(Me.txtDisturbanceAmount, StringUtilities.GetStringResource("DEditor_tbDistAmount"))

        ToolTip1.SetToolTip(Me.cbDistTarget, StringUtilities.GetStringResource("DEditor_cbDistTarget"))

        HelpProvider1.SetHelpString(Me.txtTimeStepStart, StringUtilities.GetStringResource("DEditor_tbTSS"))
        HelpProvider1.SetHelpString(Me.txtEfficiency, StringUtilities.GetStringResource("DEditor_tbEff"))
        HelpProvider1.SetHelpString(Me.cbDistTarget, StringUtilities.GetStringResource("DEditor_cbDistTarget"))
        HelpProvider1.SetHelpString(Me.cbSortingCondition, StringUtilities.GetStringResource("DEditor_cbDistPriority"))
        HelpProvider1.SetHelpString(Me.txtDisturbanceAmount, StringUtilities.GetStringResource("DEditor_tbDistAmount"))

    End Sub

    ''' <summary>
    ''' Only the group scenario constructor calls this; it writes the current field values into the
    ''' text boxes through implicit string conversion.
    ''' </summary>
    Private Sub InitDefaultValues()
        Me.txtDisturbanceAmount.Text = Me.disturbanceAmount
        Me.txtEfficiency.Text = Me.efficiency
        Me.txtTimeStepStart.Text = Me.timeStepStart
    End Sub

    ''' <summary>
    ''' Returns the classifier set ID for a name, creating the set when the lookup reports -9 (not
    ''' found). The callers here pass only the name, so isGrowthCurve stays False.
    ''' </summary>
    Private Function FTIdentify(ByVal myStr As String, Optional ByVal isGrowthCurve As Boolean = False) As Integer
        FTIdentify = GeneratedDataset.ClassifierSetsForm.GetClassiferSetID(myStr)
        If FTIdentify = -9 Then
            Return GeneratedDataset.ClassifierSetsForm.AddClassifierSet(myStr, isGrowthCurve)
        End If
        Return FTIdentify
    End Function

    ''' <summary>
    ''' The function checks that the fields hold numbers. After a logged exception it returns Nothing,
    ''' which If treats as False.
    ''' </summary>
    Private Function ValidateEventDetails()
        Try
            If Not IsNumeric(Me.txtDisturbanceAmount.Text) Then
                MsgBox(StringUtilities.GetStringResource("EnterDistAmount"), MsgBoxStyle.Information)
                Return False
            End If

            If Not IsNumeric(Me.txtEfficiency.Text) Then
                MsgBox(StringUtilities.GetStringResource("EnterDistEffenciy"), MsgBoxStyle.Information)
                Return False
            End If

            If Not IsNumeric(Me.txtTimeStepStart.Text) Then
                MsgBox(StringUtilities.GetStringResource("EnterTimeStep"), MsgBoxStyle.Information)
                Return False
            End If

            If Me.setAmountRange AndAlso (CSng(Me.txtDisturbanceAmount.Text) > 1 Or CSng(Me.txtDisturbanceAmount.Text) < 0) Then
                MsgBox(StringUtilities.GetStringResource("ucGVenteredProportionValueNotValid"), MsgBoxStyle.Information)
                Return False
            End If
            Return True
        Catch exc As Exception
            Logger.Log.WriteLine(exc.ToString, Logger.EnumModule.LogIcons.Error)
        End Try
    End Function

    ''' <summary>
    ''' Each carbon text box must be blank or convert with CSng. The first failure shows the
    ''' conversion message, focuses that box and returns False.
    ''' </summary>
    Private Function ValidateEligibilityCriteria()
        Dim value As Single
        For Each ctl As Control In New Control() {Me.txtMinTotalBiomassCarbon, Me.txtMaxTotalBiomassCarbon, Me.txtMinMerchSWCarbon, Me.txtMaxMerchSWCarbon, Me.txtMinMerchHWCarbon, Me.txtMaxMerchHWCarbon}
            Try
                ' Blank means no bound, so it is skipped rather than converted.
                If ctl.Text <> "" Then value = CSng(ctl.Text)
            Catch exc As Exception
                MsgBox(exc.Message, MsgBoxStyle.Information)
                ctl.Focus()
                Return False
            End Try
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns True as soon as any age box or carbon box differs from the snapshot taken when the
    ''' criteria were displayed. On an exception it logs and returns Nothing, which the caller's If
    ''' treats as False, so no criteria rows are written.
    ''' </summary>
    Private Function HaveEligibilityCriteriaBeenModified()

        Try
            Dim tempMaxCBio As Single
            Dim tempMinCBio As Single
            Dim tempMinMerchSWC As Single
            Dim tempMaxMerchSWC As Single
            Dim tempMinMerchHWC As Single
            Dim tempMaxMerchHWC As Single

            Dim tempTimeStepStart As Short
            Dim tempTimeStepFinish As Short

            ' A blank box maps to -1, matching the snapshot rule, so blank against blank is no
            ' change, while clearing a loaded 100 gives -1 against 100, a change.
            If Me.txtMinTotalBiomassCarbon.Text = "" Then tempMinCBio = -1 Else tempMinCBio = CSng(Me.txtMinTotalBiomassCarbon.Text)
            If Me.txtMaxTotalBiomassCarbon.Text = "" Then tempMaxCBio = -1 Else tempMaxCBio = CSng(Me.txtMaxTotalBiomassCarbon.Text)
            If Me.txtMinMerchSWCarbon.Text = "" Then tempMinMerchSWC = -1 Else tempMinMerchSWC = CSng(Me.txtMinMerchSWCarbon.Text)
            If Me.txtMaxMerchSWCarbon.Text = "" Then tempMaxMerchSWC = -1 Else tempMaxMerchSWC = CSng(Me.txtMaxMerchSWCarbon.Text)
            If Me.txtMinMerchHWCarbon.Text = "" Then tempMinMerchHWC = -1 Else tempMinMerchHWC = CSng(Me.txtMinMerchHWCarbon.Text)
            If Me.txtMaxMerchHWCarbon.Text = "" Then tempMaxMerchHWC = -1 Else tempMaxMerchHWC = CSng(Me.txtMaxMerchHWCarbon.Text)

            ' The originalTimeStep fields hold the SW age bounds captured from numMinSWAge and
            ' numMaxSWAge, not time steps. The HW ages are compared with their own originals.
            tempTimeStepStart = Me.numMinSWAge.Value
            tempTimeStepFinish = Me.numMaxSWAge.Value

            ' The age values are held in Short, so an age above 32767 would throw here and end in
            ' the Catch block.
            If Me.originalTimeStepStart <> tempTimeStepStart Then Return True
            If Me.originalTimeStepFinish <> tempTimeStepFinish Then Return True
            If Me.originalMinHWAge <> Me.numMinHWAge.Value Then Return True
            If Me.originalMaxHWAge <> Me.numMaxHWAge.Value Then Return True
            If Me.originalMinTotalBiomass <> tempMinCBio Then Return True
            If Me.originalMaxTotalBiomass <> tempMaxCBio Then Return True
            If Me.originalMinMerchSWCarbon <> tempMinMerchSWC Then Return True
            If Me.originalMaxMerchSWCarbon <> tempMaxMerchSWC Then Return True
            If Me.originalMinMerchHWCarbon <> tempMinMerchHWC Then Return True
            If Me.originalMaxMerchHWCarbon <> tempMaxMerchHWC Then Return True
            'at this point nothing has been changed
            Return False
        Catch exc As Exception
            ' Logged only; the function then returns Nothing.
            Logger.Log.WriteLine(exc.ToString, Logger.EnumModule.LogIcons.Error)
        End Try

    End Function

    ''' <summary>
    ''' Only checks that a proportion was typed; btnAddTROption_Click converts the text with CSng
    ''' afterwards.
    ''' </summary>
    Private Function ValidateTRControls()
        Try
            ' The regeneration delay and reset age boxes are not checked here.
            If Me.txtProportion.Text = "" Then
                MsgBox(StringUtilities.GetStringResource("EnterDistPropotion"), MsgBoxStyle.Information)
                Return False
            End If
            Return True
        Catch exc As Exception
            Logger.Log.WriteLine(exc.ToString, Logger.EnumModule.LogIcons.Error)
        End Try

    End Function

    ''' <summary>
    ''' Writes the event fields into the controls and translates the stored codes back into combo
    ''' box selections.
    ''' </summary>
    Private Sub UpdateDisplayedDisturbanceEventDetails()
        Me.txtDisturbanceAmount.Text = Me.disturbanceAmount
        Me.txtEfficiency.Text = Me.efficiency
        Me.txtTimeStepStart.Text = Me.timeStepStart

        'translate back
        Select Case Me.disturbanceSortingCondition
            ' Code 5 has no entry, so a stored 5 or any other unlisted code leaves the previous
            ' selection, oldest first by default, in place.
            Case 1 : Me.cbSortingCondition.SelectedItem = SORTING_CONDITION_NONE
            Case 2 : Me.cbSortingCondition.SelectedItem = SORTING_CONDITION_MERCH_VOLUME
            Case 3 : Me.cbSortingCondition.SelectedItem = SORTING_CONDITION_OLDEST_AGE
            Case 4 : Me.cbSortingCondition.SelectedItem = SORTING_CONDITION_TIME_SINCE_DISTURBANCE
            Case 6 : Me.cbSortingCondition.SelectedItem = SORTING_CONDITION_RANDOM
        End Select
        'target format
        Select Case Me.disturbanceTargetFormat
            ' Codes 1 to 3 are the target list index plus 1, as set in
            ' cbDistTarget_SelectedIndexChanged.
            Case 1 : Me.cbDistTarget.SelectedItem = TARGET_TYPE_AREA
            Case 2 : Me.cbDistTarget.SelectedItem = TARGET_TYPE_MERCH_CARBON
            Case 3 : Me.cbDistTarget.SelectedItem = TARGET_TYPE_PROPORTION_OF_ELIGIBLE_SVOS
        End Select

        ' Shows the event's target classifier set in the target grid.
        Me.ucTargetFT.selFT = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(Me.targetClassifierSetID).Name
    End Sub

    ''' <summary>
    ''' Fills the criteria controls from every lookup row whose CriteriaID equals criteriaID, then
    ''' snapshots the results for HaveEligibilityCriteriaBeenModified. If no rows match, the
    ''' controls keep their current values and those are what get snapshotted.
    ''' </summary>
    Private Sub UpdateDisplayedEligibilityCriteria()
        ' Me.criteriaID is >0 then get details of the eligibility criteria and rule into the controls
        ' e.g If EligibilityCriteria = "1-150 >100 and <1000 and 151-170 >150 and <500"

        Dim dtTempDisturbanceCriteria As DataTable
        dtTempDisturbanceCriteria = GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table

        ' Each row carries one bound; the CriteriaTypeID chooses which control receives it.
        ' Unknown type codes are ignored.
        For Each dr As DataRow In dtTempDisturbanceCriteria.Select("[CriteriaID] = " & Me.criteriaID)
            Select Case CInt(dr("CriteriaTypeID"))

                Case CRITERIA_TYPE_MIN_TOTAL_BIOMASS
                    ' A stored -1 means no bound and is shown as an empty box.
                    If CStr(dr("CRValue")) = "-1" Then
                        Me.txtMinTotalBiomassCarbon.Text = ""
                    Else
                        Me.txtMinTotalBiomassCarbon.Text = dr("CRValue")
                    End If
                Case CRITERIA_TYPE_MAX_TOTAL_BIOMASS
                    If CStr(dr("CRValue")) = "-1" Then
                        Me.txtMaxTotalBiomassCarbon.Text = ""
                    Else
                        Me.txtMaxTotalBiomassCarbon.Text = dr("CRValue")
                    End If
                Case CRITERIA_TYPE_MIN_SW_MERCH_VOL
                    If CStr(dr("CRValue")) = "-1" Then
                        Me.txtMinMerchSWCarbon.Text = ""
                    Else
                        Me.txtMinMerchSWCarbon.Text = dr("CRValue")
                    End If
                Case CRITERIA_TYPE_MAX_SW_MERCH_VOL
                    If CStr(dr("CRValue")) = "-1" Then
                        Me.txtMaxMerchSWCarbon.Text = ""
                    Else
                        Me.txtMaxMerchSWCarbon.Text = dr("CRValue")
                    End If
                Case CRITERIA_TYPE_MIN_HW_MERCH_VOL
                    If CStr(dr("CRValue")) = "-1" Then
                        Me.txtMinMerchHWCarbon.Text = ""
                    Else
                        Me.txtMinMerchHWCarbon.Text = dr("CRValue")
                    End If
                Case CRITERIA_TYPE_MAX_HW_MERCH_VOL
                    If CStr(dr("CRValue")) = "-1" Then
                        Me.txtMaxMerchHWCarbon.Text = ""
                    Else
                        Me.txtMaxMerchHWCarbon.Text = dr("CRValue")
                    End If
                Case CRITERIA_TYPE_MIN_SW_AGECLASSID
                    ' For the age boxes, -1 is shown as 0; for example, a stored -1 puts 0 in the
                    ' box, and the snapshot then records 0, not -1.
                    Me.numMinSWAge.Value = IIf(CInt(dr("CRValue")) = -1, 0, CInt(dr("CRValue")))
                Case CRITERIA_TYPE_MAX_SW_AGECLASSID
                    Me.numMaxSWAge.Value = IIf(CInt(dr("CRValue")) = -1, 0, CInt(dr("CRValue")))
                Case CRITERIA_TYPE_MIN_HW_AGECLASSID
                    Me.numMinHWAge.Value = IIf(CInt(dr("CRValue")) = -1, 0, CInt(dr("CRValue")))
                Case CRITERIA_TYPE_MAX_HW_AGECLASSID
                    Me.numMaxHWAge.Value = IIf(CInt(dr("CRValue")) = -1, 0, CInt(dr("CRValue")))
            End Select
        Next dr

        'Used when needed
        Me.originalTimeStepStart = Me.numMinSWAge.Value
        ' Snapshots are taken after the loop, so they reflect exactly what the user now sees.
        Me.originalTimeStepFinish = Me.numMaxSWAge.Value
        Me.originalMinHWAge = Me.numMinHWAge.Value
        Me.originalMaxHWAge = Me.numMaxHWAge.Value

        ' Reads the boxes back with the same blank-to -1 rule that
        ' HaveEligibilityCriteriaBeenModified applies.
        If Me.txtMinTotalBiomassCarbon.Text = "" Then Me.originalMinTotalBiomass = -1 Else Me.originalMinTotalBiomass = CSng(Me.txtMinTotalBiomassCarbon.Text)
        If Me.txtMaxTotalBiomassCarbon.Text = "" Then Me.originalMaxTotalBiomass = -1 Else Me.originalMaxTotalBiomass = CSng(Me.txtMaxTotalBiomassCarbon.Text)
        If Me.txtMinMerchSWCarbon.Text = "" Then Me.originalMinMerchSWCarbon = -1 Else Me.originalMinMerchSWCarbon = CSng(Me.txtMinMerchSWCarbon.Text)
        If Me.txtMaxMerchSWCarbon.Text = "" Then Me.originalMaxMerchSWCarbon = -1 Else Me.originalMaxMerchSWCarbon = CSng(Me.txtMaxMerchSWCarbon.Text)
        If Me.txtMinMerchHWCarbon.Text = "" Then Me.originalMinMerchHWCarbon = -1 Else Me.originalMinMerchHWCarbon = CSng(Me.txtMinMerchHWCarbon.Text)
        If Me.txtMaxMerchHWCarbon.Text = "" Then Me.originalMaxMerchHWCarbon = -1 Else Me.originalMaxMerchHWCarbon = CSng(Me.txtMaxMerchHWCarbon.Text)

    End Sub

    ''' <summary>
    ''' Rebuilds the list, the text-to-slot map and the slots from the lookup rows of the event's
    ''' current option, in table order.
    ''' </summary>
    Private Sub UpdateDisplayedTransitionRules()

        Dim sForestType As String
        Dim dtTROptionsLookup As DataTable
        Dim row As DataRow
        Dim sSummary As New System.Text.StringBuilder
        Dim listItemIndex As Integer = 0
        ' Only the list is cleared; htTROptionLookup keeps earlier keys, and the "_" loop below
        ' avoids them.
        Me.lstTROptions.Items.Clear()

        dtTROptionsLookup = GeneratedDataset.TransitionRuleOptionsLookupForm.Table

        ' listItemIndex is both the list position and the tempTROptions slot, so an option can
        ' have at most six rows here. A repeated summary gets "_" appended, as in
        ' btnAddTROption_Click, because Hashtable.Add throws on a repeated text.
        For Each row In dtTROptionsLookup.Select("OptionID = " & Me.optionID)
            ' Each row names its post-disturbance classifier set, shown in the summary text.
            sForestType = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(CInt(row("ClassifierSetID"))).Name

            ' The proportion is stored as a fraction and shown as a percentage; for example, 0.25
            ' is shown as 25.
            sSummary.AppendFormat(StringUtilities.GetStringResource("DEETRDescriptionString1"), CSng(row("Proportion")) * 100, sForestType, CInt(row("RegenDelay")), CInt(row("ResetAge")))
            While Me.htTROptionLookup.ContainsKey(sSummary.ToString)
                sSummary.Append("_")
            End While
            Me.lstTROptions.Items.Add(sSummary.ToString)

            ' The final text, with any "_" suffix, is the key; later lookups must use the list
            ' item's exact text.
            Me.htTROptionLookup.Add(sSummary.ToString, listItemIndex)

            ' Slot index equals the row's position in this loop, so the first row fills slot 0,
            ' the second slot 1, and so on.
            Me.tempTROptions(listItemIndex).classifierSetID = CInt(row("ClassifierSetID"))
            Me.tempTROptions(listItemIndex).RegenDelay = CInt(row("RegenDelay"))
            Me.tempTROptions(listItemIndex).ResetAgeClass = CShort(row("ResetAge"))
            Me.tempTROptions(listItemIndex).proportion = CSng(row("Proportion"))
            ' Empties the builder so the next row's summary starts fresh.
            sSummary.Length = 0

            listItemIndex += 1
        Next

    End Sub

    ''' <summary>
    ''' Writes the user-built options as a transition rule under optionID: first a summary row with
    ''' the four age bounds, then one lookup row per list entry, and finally saves the lookup table.
    ''' </summary>
    Private Sub CreateNewTransitionRule()
        'create new Transition Rule
        Me.minSWAge = CInt(numMinSWAge.Value)
        Me.maxSWAge = CInt(numMaxSWAge.Value)
        Me.minHWAge = CInt(numMinHWAge.Value)
        Me.maxHWAge = CInt(numMaxHWAge.Value)
        Dim sDisturbanceType As String
        Dim postDistFT As String
        Dim templateDefinedTRIndex As Integer
        Dim optionNum As Integer
        Dim sbSummary As New System.Text.StringBuilder()

        sDisturbanceType = GeneratedDataset.DisturbanceTypeForm.Table.FindByDistTypeID(CShort(Me.disturbanceTypeID)).DistTypeName

        ' Resolves the target grid's name to an ID, creating the classifier set if it does not
        ' exist yet.
        Me.targetClassifierSetID = Me.FTIdentify(Me.ucTargetFT.selFT)

        postDistFT = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(targetClassifierSetID).Name  'forest types from UI ' target
        templateDefinedTRIndex = 0
        sbSummary.AppendFormat(StringUtilities.GetStringResource("DEETRDescriptionString2"), sDisturbanceType, postDistFT, Me.numMinSWAge.Text, Me.numMaxSWAge.Text)

        ' The summary row stores the age bounds read from the four age boxes just above.
        GeneratedDataset.TransitionRuleOptionsForm.AddRow(Me.optionID, sbSummary.ToString, minSWAge, maxSWAge, minHWAge, maxHWAge)

        ' List order sets the option numbers: the first entry is written as option 1, the second
        ' as option 2.
        For templateDefinedTRIndex = 0 To Me.lstTROptions.Items.Count - 1

            ' The slot comes from the text map, not the list position, because a deletion can
            ' leave the slots out of list order.
            optionNum = Me.htTROptionLookup(Me.lstTROptions.Items.Item(templateDefinedTRIndex).ToString)
            ' The second argument is the management type, always 1 here.
            GeneratedDataset.TransitionRuleOptionsLookupForm.Table.AddtblTransitionRuleOptionsLookupRow(tempTROptions(optionNum).classifierSetID, 1, Me.optionID, templateDefinedTRIndex + 1, tempTROptions(optionNum).proportion, tempTROptions(optionNum).RegenDelay, tempTROptions(optionNum).ResetAgeClass)

        Next
        ' Persists the new lookup rows after all options have been added.
        GeneratedDataset.TransitionRuleOptionsLookupForm.GetInstance.UpdateDataSet()

    End Sub

    ''' <summary>
    ''' Writes a summary row and then one lookup row per bound under criteriaID, and saves the
    ''' lookup table.
    ''' </summary>
    Private Sub CreateNewEligibilityCriteria()
        Dim sbSummary As New System.Text.StringBuilder
        'NOTE: creating a new ec for every event hence the second parameter is not shared between events
        sbSummary.AppendFormat(StringUtilities.GetStringResource("DEETRDescriptionString3"), Me.numMinSWAge.Text, Me.numMaxSWAge.Text)
        ' The summary text records only the SW age range.
        GeneratedDataset.DisturbanceEventCriteriaForm.AddRow(Me.criteriaID, sbSummary.ToString)

        ' A blank carbon box writes no row, which UpdateDisplayedEligibilityCriteria later shows
        ' as blank. Values are stored through CInt, so 12.6 is written as 13.
        If Not Me.txtMinTotalBiomassCarbon.Text = "" Then
            GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MIN_TOTAL_BIOMASS, CInt(Me.txtMinTotalBiomassCarbon.Text))
        End If

        If Not Me.txtMaxTotalBiomassCarbon.Text = "" Then
            GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MAX_TOTAL_BIOMASS, CInt(Me.txtMaxTotalBiomassCarbon.Text))
        End If

        If Not Me.txtMinMerchSWCarbon.Text = "" Then
            GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MIN_SW_MERCH_VOL, CInt(Me.txtMinMerchSWCarbon.Text))
        End If

        If Not Me.txtMaxMerchSWCarbon.Text = "" Then
            GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MAX_SW_MERCH_VOL, CInt(Me.txtMaxMerchSWCarbon.Text))
        End If

        If Not Me.txtMinMerchHWCarbon.Text = "" Then
            GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MIN_HW_MERCH_VOL, CInt(Me.txtMinMerchHWCarbon.Text))
        End If

        If Not Me.txtMaxMerchHWCarbon.Text = "" Then
            GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MAX_HW_MERCH_VOL, CInt(Me.txtMaxMerchHWCarbon.Text))
        End If
        ' The four age bounds are always written, even when a box holds 0.
        GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table. _
         AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MIN_SW_AGECLASSID, Me.numMinSWAge.Value)

        GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table. _
         AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MAX_SW_AGECLASSID, Me.numMaxSWAge.Value)

        GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table. _
         AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MIN_HW_AGECLASSID, Me.numMinHWAge.Value)

        GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table. _
         AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MAX_HW_AGECLASSID, Me.numMaxHWAge.Value)

        ' Saves only after every row for this criteria set has been added.
        GeneratedDataset.DisturbanceEventCriteriaLookupForm.GetInstance.UpdateDataSet()
    End Sub

    ''' <summary>
    ''' Reads the event inputs into the fields and adds or updates the event row, depending on
    ''' whether eventID is -1.
    ''' </summary>
    Private Sub UpdateOrCreateSingleDisturbanceEvent()

        ' Resolves the target name to an ID again, creating the classifier set if needed, so the
        ' row always gets a valid ID for the current grid selection.
        Me.targetClassifierSetID = Me.FTIdentify(Me.ucTargetFT.selFT)

        ' ValidateEventDetails has already checked that these fields hold numbers.
        Me.disturbanceAmount = CSng(Me.txtDisturbanceAmount.Text)
        Me.efficiency = CSng(Me.txtEfficiency.Text)
        Me.timeStepStart = CShort(Me.txtTimeStepStart.Text)

        ' eventID stays -1 only for an event that has never been saved; otherwise the existing row
        ' is updated in place.
        If Me.eventID = -1 Then
            ' timeStepStart is passed as both start and finish, so the event covers a single time
            ' step; the last argument is True only when an option ID is set.
            GeneratedDataset.DisturbanceEventForm.AddRow(Me.disturbanceGroupScenarioID, Me.disturbanceAmount, Me.timeStepStart, Me.timeStepStart, -1, Me.efficiency, Me.disturbanceSortingCondition, Me.disturbanceTargetFormat, 0, 0, Me.targetClassifierSetID, Me.criteriaID, Me.optionID, IIf(Me.optionID = -1, False, True))
        Else
            GeneratedDataset.DisturbanceEventForm.UpdateDisturbanceEventRow(Me.eventID, Me.disturbanceGroupScenarioID, Me.disturbanceAmount, Me.timeStepStart, Me.timeStepStart, -1, Me.efficiency, Me.disturbanceSortingCondition, Me.disturbanceTargetFormat, 0, 0, Me.targetClassifierSetID, Me.criteriaID, Me.optionID, IIf(Me.optionID = -1, False, True))
        End If
    End Sub

    ''' <summary>
    ''' Finds the transition rule option that the group scenario's transition scenario assigns to
    ''' the target classifier set and the current age ranges, and lists its options. optionID is not
    ''' changed here.
    ''' </summary>
    Private Sub DisplayPossibleTROptions()
        'get and display possible transition rule options if eligible
        Dim transitionRuleOptionID As Short
        Dim drow As GeneratedDataset.DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow

        'set target classifier set to be used below
        Me.targetClassifierSetID = Me.FTIdentify(Me.ucTargetFT.selFT)

        'set sage and hage attributes to be used below
        Me.minSWAge = Me.numMinSWAge.Value
        ' Copies the four age boxes into the fields that the lookup uses.
        Me.maxSWAge = Me.numMaxSWAge.Value
        Me.minHWAge = Me.numMinHWAge.Value
        Me.maxHWAge = Me.numMaxHWAge.Value

        Dim trScenarioID As Short
        ' The transition scenario comes from the group scenario row, not from the event itself.
        drow = GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(Me.disturbanceGroupScenarioID)
        trScenarioID = drow.SPUGroupTRScenarioID

        Try
            ' The SW and HW age ranges are passed as their own bounds. Any failure, including
            ' no matching row, falls back to -1.
            transitionRuleOptionID = GeneratedDataset.SPUGroupTRScenarioLookupForm.Table. _
             FindBySPUGroupTRScenarioIDClassifierSetIDBeginSWAgeEndSWAgeBeginHWAgeEndHWAge( _
              trScenarioID, Me.targetClassifierSetID, minSWAge, maxSWAge, minHWAge, maxHWAge).OptionID
        Catch ex As Exception
            transitionRuleOptionID = -1
        End Try


        ' -1 matches no lookup rows in the usual case, so the list then shows the default-rule
        ' message.
        CreateTROptionItems(transitionRuleOptionID)

    End Sub

    ''' <summary>
    ''' Lists the options of one transition rule option ID, or a single default message when it has
    ''' none. These entries are for display only: no map key or slot is made for them.
    ''' </summary>
    Private Sub CreateTROptionItems(ByVal TrOptionID As Short)
        Dim sFT As String

        Dim drFilteredRows() As DataRow
        Dim strFilter As String

        Dim transitionOption As GeneratedDataset.TransitionRuleOptionsLookupData.tblTransitionRuleOptionsLookupRow
        Dim sb As System.Text.StringBuilder

        Me.lstTROptions.Items.Clear()

        ' The ID is put straight into a filter string; it is a Short, so the expression is always
        ' a plain number.
        strFilter = "[OptionID] = " & TrOptionID
        drFilteredRows = GeneratedDataset.TransitionRuleOptionsLookupForm.Table.Select(strFilter)
        ' Each matching row becomes one summary line, with the proportion times 100 as in the
        ' other summary builders.
        If drFilteredRows.Length > 0 Then
            For Each drCurrentRow As DataRow In drFilteredRows
                transitionOption = CType(drCurrentRow, GeneratedDataset.TransitionRuleOptionsLookupData.tblTransitionRuleOptionsLookupRow)
                sb = New System.Text.StringBuilder
                sFT = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(transitionOption.ClassifierSetID).Name
                sb.AppendFormat(StringUtilities.GetStringResource("DEETRDescriptionString1"), transitionOption.Proportion * 100, _
                sFT, transitionOption.RegenDelay, transitionOption.ResetAge)

                Me.lstTROptions.Items.Add(sb.ToString)

            Next
        Else
            ' Shown when the lookup found no options, such as after the -1 fallback.
            Me.lstTROptions.Items.Add(StringUtilities.GetStringResource("DEEDefulatTRUsed"))

        End If

    End Sub


    ''' <summary>
    ''' Copies the current list items so that clearing the override check box can put them back.
    ''' </summary>
    Private Sub SaveListOftransitions()
        Try
            ' With an empty list this gives a zero-length array, so the restore adds nothing.
            ReDim previopusItems(Me.lstTROptions.Items.Count - 1)
            Dim i As Integer

            For i = 0 To Me.lstTROptions.Items.Count - 1
                previopusItems(i) = Me.lstTROptions.Items(i)
            Next

        Catch exc As Exception
            Logger.Log.WriteLine(exc.ToString, Logger.EnumModule.LogIcons.Error)
        End Try

    End Sub

#End Region

#Region "Private Events"
    ''' <summary>
    ''' Closes without saving; unsaved edits are dropped.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deleting an entry frees its slot and clears optionID, so a later save treats the option set
    ''' as new.
    ''' </summary>
    Private Sub lbTROptions_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstTROptions.KeyDown
        ' The And evaluates both sides, and the selection check keeps the removal from running
        ' with nothing selected.
        If e.KeyCode = Keys.Delete And Me.lstTROptions.SelectedIndex <> ListBox.NoMatches Then
            Dim index As Integer = 0
            ' The selected text is the map key, which gives the slot to reset.
            index = CInt(Me.htTROptionLookup(Me.lstTROptions.SelectedItem.ToString))
            Me.tempTROptions(index).Reset()
            Me.lstTROptions.Items.RemoveAt(Me.lstTROptions.SelectedIndex)
            ' The map keeps the deleted text as a key, so adding the same option again gives it a
            ' "_" suffix.
            Me.optionID = -1 ' reset so that it return -1 from the db , or just reset the menu
        End If
    End Sub

    ''' <summary>
    ''' Adds one user-built option: it normalizes the proportion, enforces at most five options
    ''' totalling no more than 1, puts the values in the lowest free slot, and lists the summary.
    ''' </summary>
    Private Sub btnAddTROption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTROption.Click
        Dim sFT As String

        Dim i As Integer = 0
        Dim arIndex As Integer
        Dim indexs() As Integer
        Dim currentProportion As Single = 0
        Dim newIndex As Integer
        Dim sb As New System.Text.StringBuilder()

        newIndex = 0
        arIndex = 0
        ' Five entries, one per possible existing option; -1 marks an unused entry.
        ReDim indexs(4)

        ' Does nothing without a proportion.
        If ValidateTRControls() Then
            For i = 0 To 4
                indexs(i) = -1
            Next

            ' Values above 1 are read as percentages; for example, 40 becomes 0.4.
            If CSng(Me.txtProportion.Text) > 1 Then
                Me.txtProportion.Text = CSng(Me.txtProportion.Text) / 100
            End If

            ' Five entries already listed means no more can be added.
            If Me.lstTROptions.Items.Count > 4 Then
                MsgBox(StringUtilities.GetStringResource("DEEcannotCreateMoreThanFiveTransitionRuleOptions"), MsgBoxStyle.Information)
                Exit Sub
            End If

            ' Sums the proportions of the listed options through their slots; for example, 0.3 and
            ' 0.3 give 0.6.
            For i = 0 To Me.lstTROptions.Items.Count - 1
                indexs(i) = Me.htTROptionLookup(Me.lstTROptions.Items(i).ToString)
                currentProportion += Me.tempTROptions(indexs(i)).proportion
            Next

            ' Adding 0.5 to the 0.6 above gives 1.1, which the next check rejects.
            currentProportion += CSng(Me.txtProportion.Text)

            ' The total may equal 1 exactly; only values above 1 are refused.
            If currentProportion > 1 Then
                MsgBox(StringUtilities.GetStringResource("DEEproportionEnteredExceeds100percent"), MsgBoxStyle.Information)
                Exit Sub
            End If

            ' Sorting puts the unused -1 entries first and the used slots in ascending order.
            Array.Sort(indexs)

            ' Walks the used slots, counting up from 0 until a gap appears. For example, slots
            ' {0,1,3} give newIndex 2 at slot 3, so arIndex becomes 2. Setting i to 4 ends the
            ' loop.
            For i = 0 To 4
                If indexs(i) <> -1 Then
                    'if we can compress them further
                    If indexs(i) = newIndex Then
                        newIndex += 1
                    Else
                        arIndex = newIndex
                        i = 4
                    End If
                End If
            Next
            ' After the loop i is 5, so indexs(i - 1) is the highest used slot. With no gap, as in
            ' {0,1}, arIndex stays 0 and slot 1 is below newIndex 2, so arIndex becomes 2. For an
            ' empty list, -1 < 0 keeps arIndex at 0. For {1,2}, the gap at 0 is kept.
            If arIndex = 0 And indexs(i - 1) < newIndex Then
                arIndex = newIndex
            End If
            ' The post-disturbance type comes from the transitional grid, creating the classifier
            ' set if it is new.
            Me.tempTROptions(arIndex).classifierSetID = Me.FTIdentify(Me.ucTransitionalFT.selFT)
            Me.tempTROptions(arIndex).RegenDelay = CInt(Me.txtRegenDelay.Text)
            Me.tempTROptions(arIndex).ResetAgeClass = CInt(Me.txtResetAge.Text)
            Me.tempTROptions(arIndex).proportion = CSng(Me.txtProportion.Text)

            sFT = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(Me.tempTROptions(arIndex).classifierSetID).Name
            sb.AppendFormat(StringUtilities.GetStringResource("DEETRDescriptionString1"), Me.tempTROptions(arIndex).proportion * 100, sFT, Me.tempTROptions(arIndex).RegenDelay, Me.tempTROptions(arIndex).ResetAgeClass)
            Dim guiStr As String = sb.ToString
            ' Adds "_" until the text is not already a key, because Hashtable.Add throws on a
            ' repeated key.
            While Me.htTROptionLookup.ContainsKey(guiStr)
                guiStr &= "_"

            End While

            ' The map entry and the list item use the same text so later lookups by list text find
            ' this slot.
            Me.htTROptionLookup.Add(guiStr, arIndex)
            Me.lstTROptions.Items.Add(guiStr)

            ' Resets the inputs to their start values for the next option.
            Me.txtRegenDelay.Text = "0"
            Me.txtResetAge.Text = "-1"
            Me.txtProportion.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Saves the whole event. Nothing is written unless the event details and the carbon criteria
    ''' pass validation.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.Cursor = Cursors.WaitCursor

        ' AndAlso skips the criteria check once the event details fail, so only one message is
        ' shown.
        If ValidateEventDetails() AndAlso ValidateEligibilityCriteria() Then

            'if ovverride is checked with at list 1 template TR
            'else if override is checked but no template TR
            'else simply get all possible transitionoptions
            If Me.chkOverrideStaticTR.Checked And Me.lstTROptions.Items.Count > 0 Then
                ' Writes the user's options under the current optionID before the event row is
                ' written.
                CreateNewTransitionRule()
            Else
                ' Without an override, or with an empty list, this only refreshes the displayed
                ' options; the event keeps its current optionID.
                DisplayPossibleTROptions()
            End If

            ' Criteria rows are written only when a loaded value changed.
            ' ValidateEligibilityCriteria has already passed above.
            If HaveEligibilityCriteriaBeenModified() Then
                'if all critera have been inserted AND EC has been modified
                ' if ec has been edited thne insert, else do nothing
                CreateNewEligibilityCriteria()
            End If

            ' Runs after the transition rule and criteria writes, so the event row stores the
            ' optionID and criteriaID they used.
            UpdateOrCreateSingleDisturbanceEvent()
            ' Keeps the saved list as the state that clearing the override check box restores.
            SaveListOftransitions()

            ' Refreshes the events view before listeners receive DistEventChanged.
            UpdateUtils.UpdateDistEventView()
            RaiseEvent DistEventChanged()

        End If
        ' Restored on both the saved and the rejected path.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The stored format is the index plus 1: area is 1, merch carbon 2, proportion 3.
    ''' </summary>
    Private Sub cbDistTarget_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDistTarget.SelectedIndexChanged
        Me.disturbanceTargetFormat = Me.cbDistTarget.SelectedIndex + 1
        ' A proportion target forces sorting to None and restricts the amount to the range 0 to 1.
        If Me.cbDistTarget.Text = TARGET_TYPE_PROPORTION_OF_ELIGIBLE_SVOS Then
            Me.cbSortingCondition.Text = SORTING_CONDITION_NONE
            Me.setAmountRange = True
        Else
            Me.setAmountRange = False
        End If
    End Sub


    ''' <summary>
    ''' Maps list positions to stored codes; position 4 maps to 6, so code 5 is never produced here.
    ''' </summary>
    Private Sub cbSortingCondition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSortingCondition.SelectedIndexChanged

        Select Case Me.cbSortingCondition.SelectedIndex
            Case 0 : Me.disturbanceSortingCondition = 1
            Case 1 : Me.disturbanceSortingCondition = 2 'Merch volume
            Case 2 : Me.disturbanceSortingCondition = 3
            Case 3 : Me.disturbanceSortingCondition = 4
            Case 4 : Me.disturbanceSortingCondition = 6
        End Select
    End Sub

    ''' <summary>
    ''' Turns user editing of the options on or off. Setting it snapshots the list and starts from
    ''' an empty one; clearing it restores the snapshot and resets the inputs.
    ''' </summary>
    Private Sub chkOverrideStaticTR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOverrideStaticTR.CheckedChanged

        If Me.chkOverrideStaticTR.Checked Then
            ' Taken before the clear below, so the shown options can be restored.
            SaveListOftransitions()

            Me.txtProportion.ReadOnly = False
            Me.txtRegenDelay.ReadOnly = False
            Me.txtResetAge.ReadOnly = False

            Me.lstTROptions.Enabled = True
            Me.btnAddTROption.Enabled = True

            Me.ucTransitionalFT.Enabled = True


            Me.lstTROptions.BackColor = Color.White
            ' The user builds options from an empty list; the map and slots keep their earlier
            ' contents.
            Me.lstTROptions.Items.Clear()
        Else
            ' Clears user-added entries before the snapshot is put back.
            Me.lstTROptions.Items.Clear()
            Me.txtProportion.ReadOnly = True
            Me.txtRegenDelay.ReadOnly = True
            Me.txtResetAge.ReadOnly = True

            Me.lstTROptions.Enabled = False
            Me.btnAddTROption.Enabled = False
            Me.ucTransitionalFT.Enabled = False
            ' Restores the entries saved when the override was turned on or at the last save.
            Me.lstTROptions.Items.AddRange(Me.previopusItems)
            Me.txtRegenDelay.Text = "0"
            Me.txtResetAge.Text = "-1"
            Me.txtProportion.Text = ""


        End If
    End Sub

    ''' <summary>
    ''' Copies the proportion of the matching row in the local option table into the input, using
    ''' the list position as the row index.
    ''' </summary>
    Private Sub lstTROptions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTROptions.SelectedIndexChanged
        Dim index As Integer = Me.lstTROptions.SelectedIndex

        ' Runs only when the local table has rows and an item is selected.
        If Me.dtTransitionRuleOptions.Rows.Count > 0 AndAlso (index <> -1 And Not IsNothing(Me.dtTransitionRuleOptions.Rows(index))) Then
            Me.txtProportion.Text = Me.dtTransitionRuleOptions.Rows(index)("Proportion")
        End If

    End Sub


    ''' <summary>
    ''' Marks the disturbance amount with an error icon and keeps the focus on it when it is out of
    ''' range; it does not cancel validation, and non-numeric text is left to ValidateEventDetails.
    ''' </summary>
    Private Sub txtDisturbanceAmount_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDisturbanceAmount.Validating

        ' In proportion mode the range is 0 to 1; for example, 1.2 is flagged and 0.5 clears the
        ' error.
        If Me.setAmountRange Then

            If IsNumeric(Me.txtDisturbanceAmount.Text) Then
                ' Or evaluates both parses; the text is already known to be numeric here.
                If Single.Parse(Me.txtDisturbanceAmount.Text) > 1 Or Single.Parse(Me.txtDisturbanceAmount.Text) < 0 Then
                    Me.errProvider.SetError(Me.txtDisturbanceAmount, StringUtilities.GetStringResource("ucGVenteredProportionValueNotValid"))
                    Me.txtDisturbanceAmount.Select()
                    Me.txtDisturbanceAmount.Focus()

                Else
                    Me.errProvider.SetError(Me.txtDisturbanceAmount, "")
                End If
            End If

        Else
            ' Otherwise only negative amounts are flagged; for example, -3 is flagged, while 0 or
            ' 250 clears the error.
            If IsNumeric(Me.txtDisturbanceAmount.Text) Then
                If Single.Parse(Me.txtDisturbanceAmount.Text) < 0 Then
                    Me.errProvider.SetError(Me.txtDisturbanceAmount, StringUtilities.GetStringResource("DEditor_tbDistAmount"))
                    Me.txtDisturbanceAmount.Select()
                    Me.txtDisturbanceAmount.Focus()
                Else
                    Me.errProvider.SetError(Me.txtDisturbanceAmount, "")
                End If
            End If
        End If
    End Sub
#End Region

End Class
