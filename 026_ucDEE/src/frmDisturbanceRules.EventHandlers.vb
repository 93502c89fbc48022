Option Strict Off

Imports System.Text
Imports Logger


Partial Public Class frmDisturbanceRules
    Inherits System.Windows.Forms.Form


#Region "Class-level variables"

    'Other class-level variables

    'Attributes of a DisturbanceGroupScenario object:

    'The possible ranges over which new/redefined TRs can occur (note that the maximum value is used
    ' in lookups for new/redefined TR in the SPUGroupTRScenarioLookup)

    'Need to keep track of default eligibility criteria that have been obscured

    'Lookup table of Transition Rule options

    'The user-controls needed for specifying Transition rules

    'Strings to populate items in the Sort Condition combo
    ' box (Disturbance amount combo-box in prev. versions of ucDEE)


    'Added 13/08/2014
#End Region

    Private Sub UpdateDisplayedEligibilityCriteria()
        Try
            Dim tblEventCriteriaLookup As DataTable = GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table

            For Each drEventCriteriaLookupRow As DataRow In tblEventCriteriaLookup.Select("CriteriaID = " & criteriaID)
                Select Case CInt(drEventCriteriaLookupRow("CriteriaTypeID"))
                    Case 1                  'MinTotalBiomass
                        ' A stored value of -1 means no limit and shows as an empty box. The
                        ' reverse mapping appears further down.
                        If CStr(drEventCriteriaLookupRow("CRValue")) = "-1" Then
                            txtMinTotalBiomassCarbon.Text = ""
                        Else
                            txtMinTotalBiomassCarbon.Text = drEventCriteriaLookupRow("CRValue")
                        End If
                    Case 2                  'MaxTotalBiomass
                        If CStr(drEventCriteriaLookupRow("CRValue")) = "-1" Then
                            txtMaxTotalBiomassCarbon.Text = ""
                        Else
                            txtMaxTotalBiomassCarbon.Text = drEventCriteriaLookupRow("CRValue")
                        End If
                    Case 3                  'MinMerchSWCarbon
                        If CStr(drEventCriteriaLookupRow("CRValue")) = "-1" Then
                            txtMinMerchSWCarbon.Text = ""
                        Else
                            txtMinMerchSWCarbon.Text = drEventCriteriaLookupRow("CRValue")
                        End If
                    Case 4                  'MaxMerchSWCarbon
                        If CStr(drEventCriteriaLookupRow("CRValue")) = "-1" Then
                            txtMaxMerchSWCarbon.Text = ""
                        Else
                            txtMaxMerchSWCarbon.Text = drEventCriteriaLookupRow("CRValue")
                        End If
                    Case 5                  'MinMerchHWCarbon
                        If CStr(drEventCriteriaLookupRow("CRValue")) = "-1" Then
                            txtMinMerchHWCarbon.Text = ""
                        Else
                            txtMinMerchHWCarbon.Text = drEventCriteriaLookupRow("CRValue")
                        End If
                    Case 6                  'MaxMerchHWCarbon
                        If CStr(drEventCriteriaLookupRow("CRValue")) = "-1" Then
                            txtMaxMerchHWCarbon.Text = ""
                        Else
                            txtMaxMerchHWCarbon.Text = drEventCriteriaLookupRow("CRValue")
                        End If
                    ' Criteria type IDs 17, 18, 29 and 30 are ages and go to the numeric boxes
                    ' as integers, not text.
                    Case 17                     'MinSWAge
                        numMinSWAge.Value = CInt(drEventCriteriaLookupRow("CRValue"))
                    Case 18                     'MaxSWAge
                        numMaxSWAge.Value = CInt(drEventCriteriaLookupRow("CRValue"))
                    Case 29                     'MinHWAge
                        numMinHWAge.Value = CInt(drEventCriteriaLookupRow("CRValue"))
                    Case 30                     'MaxHWAge
                        numMaxHWAge.Value = CInt(drEventCriteriaLookupRow("CRValue"))
                End Select
            Next

            'Set variables to hold default values of obscured eligibility criteria
            originalTimeStepStart = CShort(numMinSWAge.Value)
            originalTimeStepFinish = CShort(numMaxSWAge.Value)
            If txtMinTotalBiomassCarbon.Text = "" Then
                originalMinTotalBiomass = -1
            Else
                ' Under Option Strict Off, the text converts to Single implicitly. Text that
                ' cannot convert throws, and the catch below logs it.
                originalMinTotalBiomass = txtMinTotalBiomassCarbon.Text
            End If
            If txtMaxTotalBiomassCarbon.Text = "" Then
                originalMaxTotalBiomass = -1
            Else
                originalMaxTotalBiomass = txtMaxTotalBiomassCarbon.Text
            End If
            If txtMinMerchSWCarbon.Text = "" Then
                originalMinMerchSWCarbon = -1
            Else
                originalMinMerchSWCarbon = txtMinMerchSWCarbon.Text
            End If
            If txtMaxMerchSWCarbon.Text = "" Then
                originalMaxMerchSWCarbon = -1
            Else
                originalMaxMerchSWCarbon = txtMaxMerchSWCarbon.Text
            End If
            If txtMinMerchHWCarbon.Text = "" Then
                originalMinMerchHWCarbon = -1
            Else
                originalMinMerchHWCarbon = txtMinMerchHWCarbon.Text
            End If
            If txtMaxMerchHWCarbon.Text = "" Then
                originalMaxMerchHWCarbon = -1
            Else
                originalMaxMerchHWCarbon = txtMaxMerchHWCarbon.Text
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error_Icon)
        End Try
    End Sub


    Private Sub UpdateDisplayedTransitionRules()
        Dim stringToAdd As New StringBuilder
        Dim index As Integer = 0
        Dim className As String
        Try
            lstTROptions.Items.Clear()
            Dim tblTransitionRuleOptions As DataTable = GeneratedDataset.TransitionRuleOptionsLookupForm.Table

            For Each drRuleOption As DataRow In tblTransitionRuleOptions.Select("OptionID = " & optionID)
                'Add Transition option i
                className = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(CInt(drRuleOption("ClassifierSetID"))).Name
                ' Proportion is stored as a fraction and shown as a percentage, e.g. 0.25
                ' shows as "25 % to ...".
                stringToAdd.AppendFormat("{0} % to {1}, Regen. Delay = {2}, Reset Age Value = {3}", CSng(drRuleOption("Proportion")) * 100, className, CInt(drRuleOption("RegenDelay")), CInt(drRuleOption("ResetAge")))
                lstTROptions.Items.Add(stringToAdd.ToString)
                ' The display text is the key back to the tempTROptions slot. Deleting and
                ' adding options find their slot through it, so the text format must match the
                ' one in btnAddTROption_Click.
                htTROptionLookup.Add(stringToAdd.ToString, index)

                tempTROptions(index).classifierSetID = CInt(drRuleOption("ClassifierSetID"))
                tempTROptions(index).RegenDelay = CInt(drRuleOption("RegenDelay"))
                tempTROptions(index).ResetAgeClass = CShort(drRuleOption("ResetAge"))
                tempTROptions(index).proportion = CSng(drRuleOption("Proportion"))

                ' One builder is reused for every row, so it is emptied before the next one.
                stringToAdd.Length = 0
                index += 1
            Next
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error_Icon)
        End Try
    End Sub

    ''' <summary>
    ''' message is passed back to the caller as the status text shown after generating.
    ''' </summary>
    Private Sub DisplayPossibleTROptions(ByRef message As String)
        Try
            Dim trOptionID As Short

            lstTROptions.Items.Clear()
            'Store relevant parameters on text-boxes and FT selectors as class-level vars
            targetClassifierSetID = FTIdentify(ucTargetFT.selFT, False)
            minSWAge = CInt(numMinSWAge.Value)
            maxSWAge = CInt(numMaxSWAge.Value)
            minHWAge = CInt(numMinHWAge.Value)
            maxHWAge = CInt(numMaxHWAge.Value)

            'Look-up in SPUGroupTRScenario whether an TR already exists for Pu under given scenario group
            Dim trScenarioID As Short
            trScenarioID = CShort(GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(CShort(disturbanceGroupScenarioID)).SPUGroupTRScenarioID)

            ' A missing lookup row makes this line throw. The catch treats that as "no
            ' redefined option" and falls back to the default rules with ID -1.
            Try
                'Get last instance of redefined TR option present for above instance of the TR (other than the static option with targetClassifierSetID = NULL)
                trOptionID = CShort(GeneratedDataset.SPUGroupTRScenarioLookupForm.Table.FindBySPUGroupTRScenarioIDClassifierSetIDBeginSWAgeEndSWAgeBeginHWAgeEndHWAge(trScenarioID, targetClassifierSetID, minSWAge, maxSWAge, minHWAge, maxHWAge).OptionID)
                message = String.Format("Defined transition option {0:G} is used", trOptionID)
            Catch ex As Exception
                trOptionID = -1     'Indicates that default transition rule options are to be used
                message = StringUtilities.GetStringResource("DEEDefulatTRUsed")
            End Try

            CreateTROptionItems(trOptionID)

        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error_Icon)
        End Try
    End Sub

    Private Sub CreateTROptionItems(ByVal TrOptionID As Short)
        Try
            Dim drTROption As GeneratedDataset.TransitionRuleOptionsLookupData.tblTransitionRuleOptionsLookupRow
            Dim className As String
            Dim stringToAdd As StringBuilder

            'Obtain the defined transition rule options according to TR. Option ID - this is chosen by user
            Dim drTROptions() As DataRow = GeneratedDataset.TransitionRuleOptionsLookupForm.Table.Select("[OptionID] = " & CInt(TrOptionID))
            'need to obscure default transition rules and display transition option(s) if defined

            If drTROptions.Length > 0 Then
                For Each drTROption In drTROptions
                    stringToAdd = New StringBuilder
                    className = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(drTROption.ClassifierSetID).Name
                    stringToAdd.AppendFormat("{0} % to {1}, Regen. Delay = {2}, Reset Age Value = {3}", drTROption.Proportion * 100, className, drTROption.RegenDelay, drTROption.ResetAge)
                    lstTROptions.Items.Add(stringToAdd.ToString)
                Next

            Else    'Transition option is not yet defined
                ' When no option row matches, as with ID -1, one placeholder line stands for
                ' the default transition rules.
                lstTROptions.Items.Add(StringUtilities.GetStringResource("DEEDefulatTRUsed"))
            End If

        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error_Icon)
        End Try
    End Sub

    ''' <summary>
    ''' This takes a copy of the listed items so they can be restored when the override box is
    ''' unticked. An empty list gives an empty array.
    ''' </summary>
    Private Sub SaveListOftransitions()
        Try
            Dim transitionIndex As Integer
            ReDim previopusItems(lstTROptions.Items.Count - 1)
            For transitionIndex = 0 To lstTROptions.Items.Count - 1
                previopusItems(transitionIndex) = lstTROptions.Items(transitionIndex)
            Next
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error_Icon)
        End Try
    End Sub

#Region "Event handlers"

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        'Close the form
        Me.Close()
    End Sub


    Private Sub lbTROptions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstTROptions.KeyDown
        Try
            'Remove or deleting the selected rule in listbox items applies to only tempTROptions and 
            ' not the table (in case the option has been saved to the Dataset, and we return
            ' the Sub after the deletion of the tempTROptions.  Therefore, when user clicks Ok,
            ' objects stored in tempTROptions will always be used to update tables in the Dataset.
            If e.KeyCode = Keys.Delete And lstTROptions.SelectedIndex <> -1 Then
                'Remove the TR option from the tempTROptions() array
                Dim [option] As Integer = 0

                ' The slot is reset rather than removed, so the other options keep their slot
                ' numbers and their lookup keys stay valid.
                [option] = CInt(htTROptionLookup.Item(lstTROptions.SelectedItem.ToString))
                tempTROptions([option]).Reset()

                lstTROptions.Items.RemoveAt(lstTROptions.SelectedIndex)

                'Reset the optionID var
                optionID = -1
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error_Icon)
        End Try
    End Sub

    Private Sub btnAddTROption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddTROption.Click
        Dim className As String
        Dim k As Integer = 0
        Dim optionIDToAssign As Integer = 0
        Dim allocated(4) As Integer
        Dim totalAllocatedProportion As Single = 0
        Dim minIndex As Integer = 0
        Dim index As Integer = 0
        Dim stringToAdd As New StringBuilder
        Dim keystring As String

        Try
            If ValidateTRControls() Then
                For k = 0 To 4
                    allocated(k) = -1
                Next k

                ' A value above 1 is read as a percentage and turned into a fraction, e.g. 25
                ' becomes 0.25. Values up to 1 are kept as fractions.
                If CSng(txtProportion.Text) > 1 Then
                    txtProportion.Text = CStr(CSng(txtProportion.Text) / 100)
                End If
                ' At most five options fit, matching slots 0 to 4 in allocated and the
                ' tempTROptions slots used here.
                If lstTROptions.Items.Count > 4 Then
                    MsgBox(StringUtilities.GetStringResource("DEEcannotCreateMoreThanFiveTransitionRuleOptions"), MsgBoxStyle.Information)
                    Exit Sub
                End If

                'Get total proportion allocated
                For k = 0 To lstTROptions.Items.Count - 1
                    ' allocated holds the tempTROptions slot behind each listed item, found
                    ' through its display text.
                    allocated(k) = htTROptionLookup.Item(lstTROptions.Items(k).ToString)
                    totalAllocatedProportion += tempTROptions(allocated(k)).proportion
                Next

                'Check whether new proportion exceeds 1, which violates:  tblTransitionRuleOptionsLookup unique proportion
                totalAllocatedProportion += CSng(txtProportion.Text)
                If totalAllocatedProportion > 1 Then
                    MsgBox(StringUtilities.GetStringResource("DEEproportionEnteredExceeds100percent"), MsgBoxStyle.Information)
                    Exit Sub
                End If

                'Finding correct transition option to assign option ID to.
                Array.Sort(allocated)
                'Find first occurrence of the index in which Array is empty (-1) or there is a 
                ' break in the occupied slots
                For index = 0 To 4
                    If allocated(index) <> -1 Then
                        If allocated(index) = minIndex Then
                            minIndex += 1
                        Else
                            'Find the rightmost (highest index was already sorted) value not less than option ID.
                            optionIDToAssign = minIndex
                            ' Setting index to 4 ends the loop after this pass. Next then
                            ' leaves index at 5, the same as a full run, so allocated(index -
                            ' 1) below is always allocated(4).
                            index = 4
                        End If
                    End If
                Next index

                'Makes sure the new TRoption can be inserted at the end of the list as well
                If optionIDToAssign = 0 And allocated(index - 1) < minIndex Then optionIDToAssign = minIndex

                tempTROptions(optionIDToAssign).classifierSetID = FTIdentify(ucTransitionalFT.selFT, False)
                tempTROptions(optionIDToAssign).RegenDelay = CInt(txtRegenDelay.Text)
                tempTROptions(optionIDToAssign).ResetAgeClass = CInt(txtResetAge.Text)
                tempTROptions(optionIDToAssign).proportion = CSng(txtProportion.Text)

                className = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(tempTROptions(optionIDToAssign).classifierSetID).Name

                'Insert the new transition rule option at the position assigned before.
                stringToAdd.AppendFormat("{0} % to {1}, Regen. Delay = {2}, Reset Age Value = {3}", tempTROptions(optionIDToAssign).proportion * 100, className, tempTROptions(optionIDToAssign).RegenDelay, tempTROptions(optionIDToAssign).ResetAgeClass)
                keystring = stringToAdd.ToString

                ' Hashtable.Add throws on a duplicate key, so a description identical to an
                ' existing one is stored and listed with "_" appended until it is unique.
                Try
                    htTROptionLookup.Add(keystring, optionIDToAssign)
                Catch ex As Exception
                    Do While htTROptionLookup.ContainsKey(keystring)
                        keystring = keystring & "_"
                    Loop
                    htTROptionLookup.Add(keystring, optionIDToAssign)
                End Try

                lstTROptions.Items.Add(keystring)

                'Reset textboxes to original defaults
                txtRegenDelay.Text = "0"
                txtResetAge.Text = "-1"
                txtProportion.Text = ""
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error_Icon)
        End Try
    End Sub

    Private Sub btnGenerate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        Dim resultString As String = ""
        Dim createEventString As String = ""
        Dim i As Integer

        Me.Cursor = Cursors.WaitCursor

        Try
            If ValidateDisturbanceRuleDetails() Then
                i = CInt(txtIterations.Text)
                ' If this is the first time for this scenario to be run
                ' or 'Update static transition rule' is ticked and the transition list contains more than 1 or more options
                If (chkOverrideStaticTR.Checked And lstTROptions.Items.Count > 0) Then
                    CreateNewTransitionRule()
                    resultString = "New Transition rules have been successfully generated, "
                Else
                    DisplayPossibleTROptions(resultString)
                End If

                'Eligibility Criteria:
                If HaveEligibilityCriteriaBeenModified() Then
                    'If eligibility criteria have been modified then validate and save them
                    If ValidateEligibilityCriteria() Then          ' also creates a new record in tblDisturbanceEventCriteriaLookup if needed
                        CreateNewEligibilityCriteria()      ' Updates objSeqGroupScenario object (for later writing to database)
                    End If
                End If

                'Create the disturbance events
                If CreateDisturbanceEvents() Then
                    ' The wording follows the iteration count: 1 is singular, more is plural,
                    ' and 0 or less adds nothing.
                    If i = 1 Then
                        createEventString = " and a disturbance event is created"
                    ElseIf i > 1 Then
                        createEventString = " and " & CStr(i) & " disturbance events are created"
                    End If

                    resultString = resultString & createEventString
                End If

                ' The copy is taken after generating, so unticking override later restores the
                ' options just used.
                SaveListOftransitions()

                'Update the Dataview for DisturbanceEvents in frmSpatialAttributes
                UpdateUtils.UpdateDistEventView()

                'Display result
                MessageBox.Show(resultString, StringUtilities.GetStringResource("DEEaddDisturbanceEvents"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' The cursor is reset on both the normal and the error path, so a failure does not
            ' leave the wait cursor on.
            Me.Cursor = Cursors.Default
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error_Icon)
        End Try
    End Sub


    Private Sub cbDistTarget_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDistTarget.SelectedIndexChanged
        Try
            ' The stored target format is 1-based: combo index 0 is stored as 1.
            disturbanceTargetFormat = CShort(cbDistTarget.SelectedIndex + 1)
            ' A proportion target allows no sort order and limits the amount to the range 0 to
            ' 1; see txtDisturbanceAmount_Validating.
            If cbDistTarget.Text = TARGET_TYPE_PROPORTION_OF_ELIGIBLE_SVOS Then
                cbSortingCondition.Text = SORTING_CONDITION_NONE
                setAmountRange = True
            Else
                setAmountRange = False
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error_Icon)
        End Try
    End Sub

    Private Sub cbSortingCondition_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSortingCondition.SelectedIndexChanged
        Try
            Select Case cbSortingCondition.SelectedIndex
                Case 0
                    disturbanceSortingCondition = CShort(1)
                Case 1
                    disturbanceSortingCondition = CShort(2)
                Case 2
                    disturbanceSortingCondition = CShort(3)
                Case 3
                    disturbanceSortingCondition = CShort(4)
                ' The fifth entry maps to code 6, so code 5 is never produced from this combo.
                Case 4
                    disturbanceSortingCondition = CShort(6)
            End Select
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error_Icon)
        End Try
    End Sub


    Private Sub chkOverrideStaticTR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOverrideStaticTR.CheckedChanged
        'Edit transition rules only
        Try
            If chkOverrideStaticTR.Checked Then
                ' The current list is copied before it is cleared, so unticking can bring it
                ' back. The user then builds a new option set from scratch.
                SaveListOftransitions()

                Me.txtProportion.ReadOnly = False
                Me.txtRegenDelay.ReadOnly = False
                Me.txtResetAge.ReadOnly = False
                Me.lstTROptions.Enabled = True
                Me.btnAddTROption.Enabled = True
                Me.ucTransitionalFT.Enabled = True

                Me.lstTROptions.BackColor = Color.White
                Me.lstTROptions.Items.Clear()
            Else
                Me.lstTROptions.Items.Clear()

                Me.txtProportion.ReadOnly = True
                Me.txtRegenDelay.ReadOnly = True
                Me.txtResetAge.ReadOnly = True
                Me.lstTROptions.Enabled = False
                Me.btnAddTROption.Enabled = False
                Me.ucTransitionalFT.Enabled = False

                ' The copy taken when the box was ticked, or after the last generate, is put
                ' back. The inputs then return to their defaults: delay 0, reset age -1,
                ' proportion empty.
                Me.lstTROptions.Items.AddRange(previopusItems)

                txtRegenDelay.Text = "0"
                txtResetAge.Text = "-1"
                txtProportion.Text = ""
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error_Icon)
        End Try
    End Sub


    Private Sub txtDisturbanceAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDisturbanceAmount.TextChanged
        Try
            'Evaluate Total area of SVOs which will be disturbed = DistArea * no. of iterations.
            If IsNumeric(txtDisturbanceAmount.Text) Then
                disturbanceAmount = CSng(txtDisturbanceAmount.Text)
                ' this handles the condition that txtDistAmount may be altered after # of iteration is specified
                If distIterations > 0 Then
                    lblTotalArea.Text = CStr(distIterations * CSng(txtDisturbanceAmount.Text))
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error_Icon)
        End Try
    End Sub

    Private Sub txtIterations_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIterations.TextChanged
        Try
            If IsNumeric(txtIterations.Text) Then
                'iteration number is an integer, but we store and do calculations with Single
                distIterations = CShort(txtIterations.Text)

                'Evaluate Total area of SVOs which will be disturbed = DistArea * no. of iterations.
                If disturbanceAmount > 0 Then
                    lblTotalArea.Text = CStr(disturbanceAmount * CSng(txtIterations.Text))
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error_Icon)
        End Try
    End Sub


    Private Sub lstTROptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTROptions.SelectedIndexChanged
        ' Display the proportion to be changed of the current TR option selected
        Try
            Dim selectedIndex As Integer = lstTROptions.SelectedIndex
            ' The selected list index is used as a row index into dtTransitionRuleOptions, so
            ' the two are assumed to share the same order.
            If Not selectedIndex = -1 And Not IsNothing(dtTransitionRuleOptions.Rows.Item(selectedIndex)) Then
                txtProportion.Text = CStr(dtTransitionRuleOptions.Rows.Item(selectedIndex).Item("Proportion"))
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error_Icon)
        End Try
    End Sub

    Private Sub txtDisturbanceAmount_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDisturbanceAmount.Validating
        ' For a proportion target, both 0 and 1 are allowed and anything outside is flagged.
        ' For other targets, only negative amounts are flagged.
        If setAmountRange Then
            If IsNumeric(txtDisturbanceAmount.Text) Then
                If Single.Parse(txtDisturbanceAmount.Text) > 1 Or Single.Parse(txtDisturbanceAmount.Text) < 0 Then
                    errProvider.SetError(txtDisturbanceAmount, StringUtilities.GetStringResource("ucGVenteredProportionValueNotValid"))
                    ' Focus goes back to the box so the flagged value is corrected first.
                    ' Non-numeric text is not flagged here.
                    txtDisturbanceAmount.Select()
                    txtDisturbanceAmount.Focus()
                Else
                    errProvider.SetError(txtDisturbanceAmount, "")
                End If
            End If
        Else
            If IsNumeric(txtDisturbanceAmount.Text) Then
                If Single.Parse(txtDisturbanceAmount.Text) < 0 Then
                    errProvider.SetError(txtDisturbanceAmount, StringUtilities.GetStringResource("DEditor_tbDistAmount"))
                    txtDisturbanceAmount.Select()
                    txtDisturbanceAmount.Focus()
                Else
                    errProvider.SetError(txtDisturbanceAmount, "")
                End If
            End If
        End If
    End Sub

#End Region

#Region "Windows Form Designer generated code"

#End Region

End Class
