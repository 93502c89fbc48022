' Drives the disturbance-rule editor for one disturbance group scenario: it fills the form's combo
' boxes, age limits and forest-type pickers, then turns what the user entered into rows in the
' shared generated dataset. The constructor builds the localized option strings and the working
' tables before SetupControls runs, because the setup steps read and fill them. When saving,
' FTIdentify resolves the chosen forest type to a classifier set ID. CreateNewTransitionRule and
' CreateNewEligibilityCriteria write option and criteria lookup rows under the current optionID
' and criteriaID, and CreateDisturbanceEvents writes one event per iteration that links to both.
' UpdateDisplayedDisturbanceRuleDetails does the reverse, pushing stored field values back into
' the controls.
Option Explicit On 

Imports System.Windows.Forms
Imports ucFTC.clsFTNode
Imports System.Text
Imports System.Globalization.CultureInfo
Imports Logger

Partial Public Class frmDisturbanceRules
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Criteria type codes written as the second column of each criteria lookup row, one per carbon
    ''' bound; the age-class bounds use the other CRITERIA_TYPE identifiers.
    ''' </summary>
    Private Const CRITERIA_TYPE_MIN_TOTAL_BIOMASS_CARBON As Short = 1
    Private Const CRITERIA_TYPE_MAX_TOTAL_BIOMASS_CARBON As Short = 2
    Private Const CRITERIA_TYPE_MIN_MERCH_SW_CARBON As Short = 3
    Private Const CRITERIA_TYPE_MAX_MERCH_SW_CARBON As Short = 4
    Private Const CRITERIA_TYPE_MIN_MERCH_HW_CARBON As Short = 5
    Private Const CRITERIA_TYPE_MAX_MERCH_HW_CARBON As Short = 6

    ''' <summary>
    ''' The -1 IDs mean no option, event or criteria is attached yet. CreateDisturbanceEvents treats
    ''' eventID = -1 as "add" and optionID = -1 as "no transition rule".
    ''' </summary>
    Public Sub New(ByVal distGroupScenarioID As Integer)
        MyBase.New()

        optionID = -1
        eventID = -1
        criteriaID = -1
        strDGSName = ""
        tempTROptions = New TROption(5) {}
        ' These localized strings are both the combo box items and the values that
        ' UpdateDisplayedDisturbanceRuleDetails selects by, so they must exist before
        ' SetupControls adds them.
        SORTING_CONDITION_NONE = StringUtilities.GetStringResource("ucDEESortTypeNone")
        SORTING_CONDITION_MERCH_VOLUME = StringUtilities.GetStringResource("ucDEESortTypeHighestMerch")
        SORTING_CONDITION_OLDEST_AGE = StringUtilities.GetStringResource("ucDEESortTypeAgeOldFirst")
        SORTING_CONDITION_TIME_SINCE_DISTURBANCE = StringUtilities.GetStringResource("ucDEESortTypeTimeSinceLastDist")
        SORTING_CONDITION_RANDOM = StringUtilities.GetStringResource("ucDEESortTypeRandom")
        TARGET_TYPE_AREA = StringUtilities.GetStringResource("ucDEETargetTypeArea")
        TARGET_TYPE_MERCH_CARBON = StringUtilities.GetStringResource("ucDEETargetTypeMerch")
        TARGET_TYPE_PROPORTION_OF_ELIGIBLE_SVOS = StringUtilities.GetStringResource("ucDEETargetTypeProportion")

        'This call is required by the Windows Form Designer.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        InitializeComponent()

        ' Any failure below, such as a scenario ID missing from the table, is logged and the form
        ' still opens, possibly with an empty scenario name and an unset disturbance type.
        Try
            SetupLocalizedText()
            Me.disturbanceGroupScenarioID = distGroupScenarioID

            ' Created before SetupControls because SetInternalTransitions adds its columns to this
            ' table; without it that step would throw and be logged.
            dtTransitionRuleOptions = New DataTable("tblLocalTransitionRuleOptions")
            htTROptionLookup = New Hashtable()
            Me._htAC = New Hashtable

            'Add initialization code immediately after the call to InitializeComponent()
            SetupControls()

            ' The scenario row is looked up twice, once for its name and once for its disturbance
            ' type, which later selects the type name in transition rule descriptions.
            Me.strDGSName = GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(distGroupScenarioID).Name
            Me.disturbanceTypeID = GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(distGroupScenarioID).DistTypeID

            Me.lblCurrent.Text = StringUtilities.GetStringResource("DEECurrentDGS") & " " & Me.strDGSName
            Me.Text = StringUtilities.GetStringResource("DEERultTitle") & " - " & Me.strDGSName
        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters only in that each step fills a different set of controls or fields;
    ''' InitDefaultValues runs last so its defaults land in controls that already exist.
    ''' </summary>
    Private Sub SetupControls()
        SetupLocalizedText()
        AssignSortingCondition()
        AssignDTarget()
        AssignAC()
        LoadUCFTCs()
        SetInternalTransitions()
        InitDefaultValues()
    End Sub

    Private Sub AssignSortingCondition()
        Try
            ' The array order is the display order of the combo box and does not equal the numeric
            ' codes handled in UpdateDisplayedDisturbanceRuleDetails, where random is code 6.
            Dim s As String() = {SORTING_CONDITION_NONE, SORTING_CONDITION_MERCH_VOLUME, SORTING_CONDITION_OLDEST_AGE, SORTING_CONDITION_TIME_SINCE_DISTURBANCE, SORTING_CONDITION_RANDOM}
            Me.cbSortingCondition.Items.AddRange(s)
            Me.cbSortingCondition.SelectedItem = SORTING_CONDITION_OLDEST_AGE
        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try
    End Sub

    Private Sub AssignDTarget()
        Try
            Dim s As String() = {TARGET_TYPE_AREA, TARGET_TYPE_MERCH_CARBON, TARGET_TYPE_PROPORTION_OF_ELIGIBLE_SVOS}
            Me.cbDistTarget.Items.AddRange(s)
            Me.cbDistTarget.SelectedItem = TARGET_TYPE_AREA
        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try
    End Sub

    Private Sub AssignAC()
        Try
            ' The age spinners must allow at least 1000. For example, a largest EndingAge of 250
            ' gives a maximum of 1000, and 1500 gives 1500.
            Dim maxvalue As Integer = GeneratedDataset.Utilities.GetColumnMaxValue(GeneratedDataset.AgeClassForm.Table, "EndingAge")
            Dim completedmaxvalue As Integer = IIf(maxvalue > 1000, maxvalue, 1000)
            Me.numMinSWAge.BindingContext = New BindingContext
            Me.numMinSWAge.Maximum = completedmaxvalue
            Me.numMaxSWAge.Maximum = completedmaxvalue
            Me.numMaxHWAge.BindingContext = New BindingContext
            Me.numMinHWAge.Maximum = completedmaxvalue
            Me.numMaxHWAge.Maximum = completedmaxvalue
        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Both forest-type pickers are created at runtime and docked into their panels. The
    ''' post-disturbance picker starts disabled unless the static transition override box is already
    ''' checked at load.
    ''' </summary>
    Private Sub LoadUCFTCs()
        Try
            Me.ucTargetFT = New ucFTC.clucFTC
            ucTargetFT.SetGridCaptionText(StringUtilities.GetStringResource("lblTargetForestType"))
            Me.ucTargetFT.Dock = DockStyle.Fill
            Me.pnlTargetForestTypeClassifiers.Controls.Add(Me.ucTargetFT)
            Me.ucTransitionalFT = New ucFTC.clucFTC
            ucTransitionalFT.SetGridCaptionText(StringUtilities.GetStringResource("lblPostDistType"))
            Me.ucTransitionalFT.Dock = DockStyle.Fill
            Me.pnlTransitionalForestTypeClassifiers.Controls.Add(Me.ucTransitionalFT)
            If chkOverrideStaticTR.Checked = False Then
                Me.ucTransitionalFT.Enabled = False
            End If
        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try
    End Sub

    Private Sub SetInternalTransitions()
        Try
            ' Fills the six TROption slots allocated in the constructor, so tempTROptions(0)
            ' through tempTROptions(5) are usable as option working storage.
            For i As Integer = 0 To 5 Step 1
                Me.tempTROptions(i) = New TROption
            Next
            ' Column schema for the local option table: one row per transition option with its
            ' classifier set, management type, order number, proportion, regeneration delay and
            ' reset age class.
            dtTransitionRuleOptions.Columns.Add("ClassifierSetID", System.Type.GetType("System.Int32"))
            dtTransitionRuleOptions.Columns.Add("ManagementTypeID", System.Type.GetType("System.String"))
            dtTransitionRuleOptions.Columns.Add("OptionNumber", System.Type.GetType("System.Int32"))
            dtTransitionRuleOptions.Columns.Add("Proportion", System.Type.GetType("System.Double"))
            dtTransitionRuleOptions.Columns.Add("RegenDelay", System.Type.GetType("System.Int32"))
            dtTransitionRuleOptions.Columns.Add("ResetAgeClassNo", System.Type.GetType("System.String"))
        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try
    End Sub

    Private Sub InitDefaultValues()
        Try
            ' The numbers are implicitly converted to text. The defaults are one run of one
            ' iteration at time step 1 with full efficiency and zero amount.
            txtDisturbanceAmount.Text = 0
            txtEfficiency.Text = 1
            txtInterval.Text = 1
            txtIterations.Text = 1
            txtTimeStepStart.Text = 1
        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try
    End Sub

#Region "control setup"

    ''' <summary>
    ''' The same resource key supplies both the hover tooltip and the F1 help string for each
    ''' control.
    ''' </summary>
    Private Sub SetupLocalizedText()
        Try

            ToolTip1.SetToolTip(txtTimeStepStart, StringUtilities.GetStringResource("DEditor_tbTSS"))
            ToolTip1.SetToolTip(txtEfficiency, StringUtilities.GetStringResource("DEditor_tbEff"))
            ToolTip1.SetToolTip(cbSortingCondition, StringUtilities.GetStringResource("DEditor_cbDistPriority"))
            ToolTip1.SetToolTip(txtDisturbanceAmount, StringUtilities.GetStringResource("DEditor_tbDistAmount"))
            ToolTip1.SetToolTip(cbDistTarget, StringUtilities.GetStringResource("DEditor_cbDistTarget"))

            Me.HelpProvider1.SetHelpString(Me.txtTimeStepStart, StringUtilities.GetStringResource("DEditor_tbTSS"))
            Me.HelpProvider1.SetHelpString(Me.txtEfficiency, StringUtilities.GetStringResource("DEditor_tbEff"))
            Me.HelpProvider1.SetHelpString(Me.cbDistTarget, StringUtilities.GetStringResource("DEditor_cbDistTarget"))
            Me.HelpProvider1.SetHelpString(Me.cbSortingCondition, StringUtilities.GetStringResource("DEditor_cbDistPriority"))
            Me.HelpProvider1.SetHelpString(Me.txtDisturbanceAmount, StringUtilities.GetStringResource("DEditor_tbDistAmount"))

        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try
    End Sub

#End Region

#Region "Data Management"


    ''' <summary>
    ''' Finds the classifier set ID for a forest-type string. A result of -9 means no matching set
    ''' exists, so a new one is added, flagged by isGrowthCurve, and the new ID is returned.
    ''' </summary>
    Public Function FTIdentify(ByVal myStr As String, Optional ByVal isGrowthCurve As Boolean = False) As Integer
        Try
            Dim iClassifierSetID As Integer = GeneratedDataset.ClassifierSetsForm.GetClassiferSetID(myStr)

            If iClassifierSetID = -9 Then
                Return GeneratedDataset.ClassifierSetsForm.AddClassifierSet(myStr, isGrowthCurve)
            Else
                Return iClassifierSetID
            End If
        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try

    End Function


    ''' <summary>
    ''' Returns False at the first empty required box, after showing a message. It checks only for
    ''' empty text, not whether the text is numeric.
    ''' </summary>
    Private Function ValidateDisturbanceRuleDetails() As Boolean
        Try
            If Me.txtDisturbanceAmount.Text = "" Then
                MsgBox(StringUtilities.GetStringResource("EnterDistEffenciy"), MsgBoxStyle.Information)
                Return False
            End If

            If Me.txtEfficiency.Text = "" Then
                MsgBox(StringUtilities.GetStringResource("EnterDistEffenciy"), MsgBoxStyle.Information)
                Return False
            End If

            If Me.txtTimeStepStart.Text = "" Then
                ' The same message template is filled with either the initial or the last wording,
                ' depending on which time step box is empty.
                MsgBox(String.Format(StringUtilities.GetStringResource("DEEmustEnterValueForDisturbanceTimeStep"), StringUtilities.GetStringResource("DEEinitial")), MsgBoxStyle.Information)
                Return False
            End If

            If Me.txtInterval.Text = "" Then
                MsgBox(String.Format(StringUtilities.GetStringResource("DEEmustEnterValueForDisturbanceTimeStep"), StringUtilities.GetStringResource("DEElast")), MsgBoxStyle.Information)
                Return False
            End If

            Return True

        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Always passes; there is no check on the eligibility inputs.
    ''' </summary>
    Private Function ValidateEligibilityCriteria() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Compares the current age and carbon inputs with the original values held in the form's
    ''' original* fields. Any difference makes it return True.
    ''' </summary>
    Private Function HaveEligibilityCriteriaBeenModified() As Boolean
        'If the criteria has been modified - this is important later when calculating disurbances
        Try
            Dim MaxMerchHWCarbon As Single
            Dim MaxMerchSWCarbon As Single
            Dim MaxTotalBiomassCarbon As Single
            Dim MinMerchHWCarbon As Single
            Dim MinMerchSWCarbon As Single
            Dim MinTotalBiomassCarbon As Single

            ' An empty carbon box is read as -1. Non-numeric text throws in the implicit Single
            ' conversion, and the Catch then reports the criteria as modified.
            If Me.txtMinTotalBiomassCarbon.Text = "" Then
                MinTotalBiomassCarbon = -1
            Else
                MinTotalBiomassCarbon = Me.txtMinTotalBiomassCarbon.Text
            End If

            If Me.txtMaxTotalBiomassCarbon.Text = "" Then
                MaxTotalBiomassCarbon = -1
            Else
                MaxTotalBiomassCarbon = Me.txtMaxTotalBiomassCarbon.Text
            End If

            If Me.txtMinMerchSWCarbon.Text = "" Then
                MinMerchSWCarbon = -1
            Else
                MinMerchSWCarbon = Me.txtMinMerchSWCarbon.Text
            End If

            If Me.txtMaxMerchSWCarbon.Text = "" Then
                MaxMerchSWCarbon = -1
            Else
                MaxMerchSWCarbon = Me.txtMaxMerchSWCarbon.Text
            End If

            If Me.txtMinMerchHWCarbon.Text = "" Then
                MinMerchHWCarbon = -1
            Else
                MinMerchHWCarbon = Me.txtMinMerchHWCarbon.Text
            End If

            If Me.txtMaxMerchHWCarbon.Text = "" Then
                MaxMerchHWCarbon = -1
            Else
                MaxMerchHWCarbon = txtMaxMerchHWCarbon.Text
            End If

            ' The min and max SW ages are checked against originalTimeStepStart and
            ' originalTimeStepFinish. Convert.ToInt16 throws for ages above 32767, and then the
            ' Catch makes the function return True.
            If originalTimeStepStart <> Convert.ToInt16(Me.numMinSWAge.Value) Then
                Return True
            End If

            If originalTimeStepFinish <> Convert.ToInt16(Me.numMaxSWAge.Value) Then
                Return True
            End If

            If originalMinTotalBiomass <> MinTotalBiomassCarbon Then
                Return True
            End If

            If originalMaxTotalBiomass <> MaxTotalBiomassCarbon Then
                Return True
            End If

            If originalMinMerchSWCarbon <> MinMerchSWCarbon Then
                Return True
            End If

            If originalMaxMerchSWCarbon <> MaxMerchSWCarbon Then
                Return True
            End If

            If originalMinMerchHWCarbon <> MinMerchHWCarbon Then
                Return True
            End If

            If originalMaxMerchHWCarbon <> MaxMerchHWCarbon Then
                Return True
            End If

            Return False

        Catch err As Exception
            Log.WriteLine(err.ToString)
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Only the proportion box is required here.
    ''' </summary>
    Private Function ValidateTRControls() As Boolean
        Try
            If Me.txtProportion.Text = "" Then
                MsgBox(StringUtilities.GetStringResource("EnterDistPropotion"), MsgBoxStyle.Information)
                Return False
            End If

            Return True
        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Saves one transition rule under optionID. It adds a header row whose description is built
    ''' from the disturbance type name, the target forest type and the SW age range, then adds one
    ''' lookup row per entry in lstTROptions.
    ''' </summary>
    Private Sub CreateNewTransitionRule()
        Try

            ' Resolving the selection may create a new classifier set, so the
            ' FindByClassifierSetID lookup below relies on this having run first.
            targetClassifierSetID = FTIdentify(Me.ucTargetFT.selFT)
            minSWAge = Me.numMinSWAge.Value
            maxSWAge = Me.numMaxSWAge.Value
            minHWAge = Me.numMinHWAge.Value
            maxHWAge = Me.numMaxHWAge.Value

            Dim s As String = GeneratedDataset.DisturbanceTypeForm.Table.FindByDistTypeID(disturbanceTypeID).DistTypeName
            Dim FTName As String = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(targetClassifierSetID).Name

            Dim optionNum As Integer = 0

            Dim sb As New StringBuilder
            sb.AppendFormat("{0} for {1} -- Age Range: {2} to {3}", s, FTName, numMinSWAge.Text, numMaxSWAge.Text)
            Dim bReturn As Boolean = GeneratedDataset.TransitionRuleOptionsForm.AddRow(optionID, sb.ToString, minSWAge, maxSWAge, minHWAge, maxHWAge)

            For i As Integer = 0 To lstTROptions.Items.Count - 1 Step 1
                ' htTROptionLookup maps each list entry's display text to its slot in
                ' tempTROptions, so the list order, not the slot number, sets the option order.
                optionNum = htTROptionLookup.Item(lstTROptions.Items.Item(i).ToString)
                ' Options are numbered 1, 2, 3 in list order, and proportions are rounded to two
                ' places, so 0.3333 is stored as 0.33.
                GeneratedDataset.TransitionRuleOptionsLookupForm.Table.AddtblTransitionRuleOptionsLookupRow(Me.tempTROptions(optionNum).classifierSetID, 1, optionID, i + 1, Math.Round(Me.tempTROptions(optionNum).proportion, 2), Me.tempTROptions(optionNum).RegenDelay, Me.tempTROptions(optionNum).ResetAgeClass)
            Next
            ' Commits the added lookup rows through the form's dataset update, after all options
            ' have been added.
            GeneratedDataset.TransitionRuleOptionsLookupForm.GetInstance.UpdateDataSet()
        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the eligibility criteria under criteriaID: a header row with the age description, one
    ''' lookup row per carbon bound that was entered, and four age-class bound rows. An empty carbon
    ''' box adds no row, so that bound is not stored.
    ''' </summary>
    Private Sub CreateNewEligibilityCriteria()
        Dim sb As New System.Text.StringBuilder

        Try

            ' This description is built before the SW and HW ages are matched below, so it uses
            ' the same shared range that the matching produces.
            sb.AppendFormat("Age Range: {0} - {1}", Math.Max(Me.numMinSWAge.Value, Me.numMinHWAge.Value), Math.Max(Me.numMaxSWAge.Value, Me.numMaxHWAge.Value))
            GeneratedDataset.DisturbanceEventCriteriaForm.AddRow(Me.criteriaID, sb.ToString)


            If Me.txtMinTotalBiomassCarbon.Text <> "" Then
                GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MIN_TOTAL_BIOMASS_CARBON, Me.txtMinTotalBiomassCarbon.Text)
            End If

            If Me.txtMaxTotalBiomassCarbon.Text <> "" Then
                GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MAX_TOTAL_BIOMASS_CARBON, Me.txtMaxTotalBiomassCarbon.Text)
            End If


            If Me.txtMinMerchSWCarbon.Text <> "" Then
                GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MIN_MERCH_SW_CARBON, Me.txtMinMerchSWCarbon.Text)
            End If

            If Me.txtMaxMerchSWCarbon.Text <> "" Then
                GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MAX_MERCH_SW_CARBON, Me.txtMaxMerchSWCarbon.Text)
            End If


            If Me.txtMinMerchHWCarbon.Text <> "" Then
                GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MIN_MERCH_HW_CARBON, Me.txtMinMerchHWCarbon.Text)
            End If


            If Me.txtMaxMerchHWCarbon.Text <> "" Then
                GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MAX_MERCH_HW_CARBON, Me.txtMaxMerchHWCarbon.Text)
            End If


            ' Widens both SW and HW ranges to their shared span by taking the larger maximum and
            ' the larger minimum. For example, SW 20–80 and HW 10–100 both become 20–100. This
            ' changes the spinner values the user sees on the form.
            If ((Me.numMinSWAge.Value = Me.numMinHWAge.Value) = False) Or ((Me.numMaxSWAge.Value = Me.numMaxHWAge.Value) = False) Then
                'The invariant - If SW on then HW presumed on
                ' and SW Min AgeClass not > based on HW based on Max -Min values as well to extend coverage.
                If (Me.numMaxSWAge.Value > Me.numMaxHWAge.Value) Then
                    Me.numMaxHWAge.Value = Me.numMaxSWAge.Value
                Else
                    Me.numMaxSWAge.Value = Me.numMaxHWAge.Value
                End If
                If (Me.numMinSWAge.Value > Me.numMinHWAge.Value) Then
                    Me.numMinHWAge.Value = Me.numMinSWAge.Value
                Else
                    Me.numMinSWAge.Value = Me.numMinHWAge.Value
                End If
            End If
            'check on NumericUpDowns - match them if not equal.

            GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MIN_SW_AGECLASSID, Convert.ToInt32(Me.numMinSWAge.Value))
            ' The age bounds are written after matching, so the SW and HW rows always hold equal
            ' values.
            GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MAX_SW_AGECLASSID, Convert.ToInt32(Me.numMaxSWAge.Value))

            GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MIN_HW_AGECLASSID, Convert.ToInt32(Me.numMinHWAge.Value))
            GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table.AddtblDisturbanceEventCriteriaLookupRow(Me.criteriaID, CRITERIA_TYPE_MAX_HW_AGECLASSID, Convert.ToInt32(Me.numMaxHWAge.Value))
            GeneratedDataset.DisturbanceEventCriteriaLookupForm.GetInstance.UpdateDataSet()
        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes disturbance events spaced distInterval time steps apart, distIterations times,
    ''' starting at timeStepStart. Each event's start and end time step are the same value.
    ''' </summary>
    Private Function CreateDisturbanceEvents() As Boolean
        Try

            Dim iDEs As Integer
            Dim iUpdateDE As Boolean
            Dim editEventID As Integer = Me.eventID

            targetClassifierSetID = FTIdentify(ucTargetFT.selFT, False)
            efficiency = Me.txtEfficiency.Text
            timeStepStart = Me.txtTimeStepStart.Text
            distInterval = Me.txtInterval.Text
            distIterations = Me.txtIterations.Text
            ' For example, start 5, interval 10 and 3 iterations give events at steps 5, 15 and
            ' 25, and leave timeStepStart at 35. With 0 iterations nothing is written and the
            ' function returns False.
            While (distIterations > 0)
                If editEventID = -1 Then
                    ' The final flag is True only when a transition rule option is attached, that
                    ' is, when optionID is not -1.
                    iDEs = GeneratedDataset.DisturbanceEventForm.AddRow(Me.disturbanceGroupScenarioID, Me.disturbanceAmount, Me.timeStepStart, Me.timeStepStart, -1, Me.efficiency, Me.disturbanceSortingCondition, Me.disturbanceTargetFormat, 0, 0, Me.targetClassifierSetID, Me.criteriaID, Me.optionID, IIf(Me.optionID = -1, False, True)) 'Create New maping Every time this method is called- only valid if Current Operation is New.

                Else
                    ' EventID is set only if ruleset is being edited and User Clicks On Edit TR instead of Add TR. 
                    iUpdateDE = GeneratedDataset.DisturbanceEventForm.UpdateDisturbanceEventRow(Me.eventID, Me.disturbanceGroupScenarioID, Me.disturbanceAmount, Me.timeStepStart, Me.timeStepStart, -1, Me.efficiency, Me.disturbanceSortingCondition, Me.disturbanceTargetFormat, 0, 0, Me.targetClassifierSetID, Me.criteriaID, Me.optionID, IIf(Me.optionID = -1, False, True))
                    ' Later iterations are added as new events.
                    editEventID = -1

                End If

                Me.timeStepStart = Me.timeStepStart + Me.distInterval
                distIterations = distIterations - 1
            End While
            ' Reports success if any added event got a positive ID or the edited event was
            ' updated.
            Return iDEs > 0 Or iUpdateDE
        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try
    End Function

#End Region

#Region "ui state updating functions"

    ''' <summary>
    ''' Copies the stored rule fields back into the controls. Sorting codes 1–4 and 6 and target
    ''' codes 1–3 select their localized items, and any other code leaves the current selection
    ''' unchanged.
    ''' </summary>
    Private Sub UpdateDisplayedDisturbanceRuleDetails()
        Try
            txtDisturbanceAmount.Text = disturbanceAmount
            txtEfficiency.Text = efficiency
            txtTimeStepStart.Text = timeStepStart
            txtInterval.Text = distInterval

            Select Case disturbanceSortingCondition
                Case 1
                    Me.cbSortingCondition.SelectedItem = SORTING_CONDITION_NONE
                Case 2
                    Me.cbSortingCondition.SelectedItem = SORTING_CONDITION_MERCH_VOLUME
                Case 3
                    Me.cbSortingCondition.SelectedItem = SORTING_CONDITION_OLDEST_AGE
                Case 4
                    Me.cbSortingCondition.SelectedItem = SORTING_CONDITION_TIME_SINCE_DISTURBANCE
                Case 6
                    Me.cbSortingCondition.SelectedItem = SORTING_CONDITION_RANDOM
            End Select

            Select Case disturbanceTargetFormat
                Case 1
                    Me.cbDistTarget.SelectedItem = TARGET_TYPE_AREA
                Case 2
                    Me.cbDistTarget.SelectedItem = TARGET_TYPE_MERCH_CARBON
                Case 3
                    Me.cbDistTarget.SelectedItem = TARGET_TYPE_PROPORTION_OF_ELIGIBLE_SVOS
            End Select

            ' Selects the target forest type by its classifier set name, so targetClassifierSetID
            ' must refer to an existing classifier set row or the lookup throws and the error is
            ' logged.
            Me.ucTargetFT.selFT = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(targetClassifierSetID).Name
        Catch err As Exception
            Log.WriteLine(err.ToString)
        End Try
    End Sub

#End Region

End Class
