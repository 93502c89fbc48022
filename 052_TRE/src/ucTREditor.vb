' Edits the transition rules of one SPU group transition scenario. It shows three linked views:
' the forest types (classifier sets) used by the scenario, a grid of the selected forest type's
' age-range options held in a private table, and a list of the target rules for the selected
' option, with fields for editing one rule. Selecting a forest type filters the option view,
' refills the private table, clears the target fields and shows option 0. Showing an option
' filters the lookup view by OptionID and lists its rules, and selecting a rule loads its values
' into the fields. Add, update and delete go through the generated dataset's form modules and then
' relist. The dialog buttons reload the shared tables, rebind everything and reselect a forest
' type. The fields selClassifierSetID, selTROptionID and max5rules carry the current selection and
' rule count between handlers, so an option must be displayed before any rule is added or updated.
Imports GeneratedDataset
Imports GeneratedDataset.TransitionRuleOptionsForm
Imports GeneratedDataset.TransitionRuleOptionsLookupForm
Imports GeneratedDataset.RefreshAll
Imports System.Threading
Imports StringUtilities
Imports System.ComponentModel
Public Class ucTREditor
    Inherits System.Windows.Forms.UserControl

#Region "Variable declarations"
    ''' <summary>
    ''' Scenario ID from the constructor, unchanged afterwards, used in every scenario filter and
    ''' passed to each add/edit dialog.
    ''' </summary>
    Private currentSpuGrpTRID As Integer
    ''' <summary>
    ''' IDs of the classifier sets linked to the scenario; when it is empty the forest-type list is
    ''' left unbound and shows only a placeholder text item.
    ''' </summary>
    Private aryLstClassiferSetIDs As ArrayList
    ''' <summary>
    ''' Distinct OptionIDs for the current scenario and selected classifier set, rebuilt on each
    ''' forest-type selection and turned into the option view's row filter.
    ''' </summary>
    Private aryLstTROptionIDs As ArrayList
    ''' <summary>
    ''' ValueMember of the selected forest type; the age-range dialogs receive it and the list is
    ''' reselected by it after a refresh.
    ''' </summary>
    Private selClassifierSetID As Integer
    ''' <summary>
    ''' OptionID of the grid row last displayed; it is the key for listing, adding, updating and
    ''' deleting rules and for the age-range edit and delete buttons.
    ''' </summary>
    Private selTROptionID As Integer
    ''' <summary>
    ''' OptionNumber of the rule last loaded into the target fields.
    ''' </summary>
    Private selOptionNumber As Integer
    ''' <summary>
    ''' Private table with one row per option and its age ranges as formatted text; its name matches
    ''' the grid table style's MappingName, which is how the style gets applied.
    ''' </summary>
    Private dtTrOptions As DataTable
    ''' <summary>
    ''' These views are the shared tables' DefaultView objects, so the row filters set here stay on
    ''' those tables' default views.
    ''' </summary>
    Private dvClassifierSet As DataView
    Private dvTROptions As DataView
    Private dvTROptionsLookupByOptionID As DataView
    ''' <summary>
    ''' Nested forest-type control; its selFT text is read as the target forest-type name on add and
    ''' update and written when a rule is displayed.
    ''' </summary>
    Private ucFTTarget As ucFTC.clucFTC
    ''' <summary>
    ''' Number of rules listed for the current option: set when an option is displayed, raised on
    ''' add and lowered on delete; adding is refused once it is above 4.
    ''' </summary>
    Private max5rules As Integer
#End Region

#Region "Public Items"
    ''' <summary>
    ''' Raised only by the back-to-search button, so the host can show its search form again.
    ''' </summary>
    Public Event EventLaunchSerarchFormAgain(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

#Region "Constructors"
    ''' <summary>
    ''' class constructor.
    ''' </summary>
    Public Sub New(ByVal spuGrpTrID As Integer)
        ' The UI culture is set first, so everything below, including each resource lookup, runs
        ' under StringUtilities.ci.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        InitializeComponent()
        currentSpuGrpTRID = spuGrpTrID
        aryLstTROptionIDs = New ArrayList
        Dim ucFormHeader As String = GetStringResource("TREditorHeader")
        ' Header text is the resource string followed by the scenario name in brackets, for
        ' example "<header> [Scenario A]".
        lblSpuGrpTr.Text = ucFormHeader & " [" & SPUGroupTRScenarioForm.Table.FindBySPUGroupTRScenarioID(currentSpuGrpTRID).Name & "]"
        ' Order matters: the target panel and the private table must exist before binding, the
        ' table style is added before the grid is bound, and ForceIndexChange runs after binding
        ' so the first forest type is loaded.
        BuildTargetForestTypePanel()
        BuildInternalTable()
        SetTableStyleForAgeClass()
        Initbindall()
        ForceIndexChange()
        setToolTips()

    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Attaches resource-text tooltips to the editing buttons and the forest-type list.
    ''' </summary>
    Private Sub SetToolTips()
        ToolTip1.SetToolTip(btnAddAgeRange, GetStringResource("TREttAddAC"))
        ToolTip1.SetToolTip(btnDelAgeRange, GetStringResource("TREttDeleteAC"))
        ToolTip1.SetToolTip(btnAddTRRule, GetStringResource("TREttSaveTRO"))
        ToolTip1.SetToolTip(lstForestTypes, GetStringResource("TREttLbFT"))
        ToolTip1.SetToolTip(btnAddForestType, GetStringResource("TREttBtnAddNew"))
        ToolTip1.SetToolTip(lstForestTypes, GetStringResource("TREttLbFT"))
        ToolTip1.SetToolTip(btnEditAgeRange, GetStringResource("TREEditAgeRange"))
        ToolTip1.SetToolTip(btnUpdateTrRule, GetStringResource("TREttSaveTRO"))
        ToolTip1.SetToolTip(btnDelForestType, GetStringResource("TREttBtnDelete"))
    End Sub
    ''' <summary>
    ''' Creates the nested forest-type control with a resource caption and docks it to fill the
    ''' target panel.
    ''' </summary>
    Private Sub BuildTargetForestTypePanel()
        Dim targetFtHeader As String = GetStringResource("PostDistForestType")
        ucFTTarget = New ucFTC.clucFTC
        ucFTTarget.SetGridCaptionText(targetFtHeader)
        ucFTTarget.Dock = DockStyle.Fill
        pnlTransitionalForestTypeClassifiers.Controls.Add(ucFTTarget)
    End Sub
    ''' <summary>
    ''' Binds the grid to the private table, then takes the currency manager's list (a DataView over
    ''' that table) and turns off AllowNew so the grid shows no blank new-row line.
    ''' </summary>
    Private Sub BindTroptionGrid()
        dgTrOptions.DataSource = Me.dtTrOptions
        Dim ftRuleCurMgr As CurrencyManager = Me.BindingContext(dgTrOptions.DataSource, dgTrOptions.DataMember)
        Dim ftRuleView As DataView = ftRuleCurMgr.List
        ftRuleView.AllowNew = False
    End Sub
    ''' <summary>
    ''' OptionID defaults to 0; both age columns hold display text only, not numbers.
    ''' </summary>
    Private Sub BuildInternalTable()
        dtTrOptions = New DataTable("TrOptionAgeRange")
        dtTrOptions.Columns.Add("OptionID", Type.GetType("System.Int32"))
        dtTrOptions.Columns.Add("SoftwoodAges", Type.GetType("System.String"))
        dtTrOptions.Columns.Add("HardwoodAges", Type.GetType("System.String"))
        dtTrOptions.Columns("OptionID").DefaultValue = 0
    End Sub
    ''' <summary>
    ''' method for databinding all controls.
    ''' </summary>
    Private Sub Initbindall()
        ' Bind filtered classifier sets
        aryLstClassiferSetIDs = SPUGroupTRScenarioLookupForm.GetClassifierSetIDsFilteredBySPUGroupTrID(currentSpuGrpTRID)
        ' DataSource is cleared before Items.Clear because a bound ListBox does not allow direct
        ' changes to its Items collection.
        lstForestTypes.DataSource = Nothing
        lstForestTypes.Items.Clear()
        If aryLstClassiferSetIDs.Count > 0 Then
            dvClassifierSet = ClassifierSetsForm.Table.DefaultView
            lstForestTypes.DataSource = dvClassifierSet
            lstForestTypes.DisplayMember = "Name"
            lstForestTypes.ValueMember = "ClassifierSetID"
            ' The filter is applied after the display and value members are set, so the list shows
            ' only the classifier sets in aryLstClassiferSetIDs.
            dvClassifierSet.RowFilter = Utilities.SetDataviewRowFilterStr("ClassifierSetID", aryLstClassiferSetIDs)
        Else
            ' With no bound value member, SelectedValue becomes this text, so the selection
            ' handler's CInt throws and its Try ends the load.
            lstForestTypes.Items.Add(GetStringResource("TRENOForestTypeFound"))
        End If
        ' The option and lookup views are taken unfiltered here; the selection handlers set their
        ' filters.
        dvTROptions = TransitionRuleOptionsForm.Table.DefaultView
        dvTROptionsLookupByOptionID = TransitionRuleOptionsLookupForm.Table.DefaultView
        BindTroptionGrid()
        ' The reset-age control can go no higher than the largest EndingAge in the age class
        ' table; for example, a largest EndingAge of 300 caps it at 300.
        Dim maxEndingAge As Integer = Utilities.GetColumnMaxValue(AgeClassForm.Table, "EndingAge")
        numAgeAfter.Maximum = maxEndingAge
    End Sub
    'Refresh selected ft
    Private Sub ForceIndexChange()
        ' Setting -1 and then 0 makes SelectedIndexChanged fire even when index 0 was already
        ' selected; on an empty list setting 0 throws, and the Try ignores it.
        Try
            lstForestTypes.SelectedIndex = -1
            lstForestTypes.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the shared dataset tables and then rebinds; callers reselect a forest type
    ''' afterwards because rebinding resets the list.
    ''' </summary>
    Private Sub RefreshContents()
        RefreshDisturbanceAndTransitionDs()
        RefreshInventoryDs()
        Initbindall()
    End Sub
    ''' <summary>
    ''' Clears the rule list and resets the fields (proportion 1.0, delay 0, reset age -1) with both
    ''' rule buttons off; DisplayTrOption turns Add back on and selecting a rule turns Update on.
    ''' </summary>
    Private Sub RefreshTargetSetting()
        lstTROptionLookups.DataSource = Nothing
        lstTROptionLookups.Items.Clear()
        ucFTTarget.selFT = ""
        txtProp.Text = "1.0"
        txtRegDelay.Text = 0
        numAgeAfter.Value = -1
        btnAddTRRule.Enabled = False
        btnUpdateTrRule.Enabled = False
    End Sub
    ''' <summary>
    ''' method to get the TROption ID's meeting the two required parameters
    ''' </summary>
    Private Sub GetTROptionIDsBySpuTrAndClassifierSetID(ByVal classifierSetID As Integer)
        aryLstTROptionIDs.Clear()
        Dim dRows() As DataRow
        Dim tempTRID As Integer
        Dim dRow As DataRow
        Dim sfilter As String = "[SPUGroupTRScenarioID] = " & currentSpuGrpTRID & " AND [ClassifierSetID] = " & classifierSetID
        dRows = SPUGroupTRScenarioLookupForm.Table.Select(sfilter)
        If dRows.Length > 0 Then
            For Each dRow In dRows
                tempTRID = CInt(dRow("OptionID"))
                If Not aryLstTROptionIDs.Contains(tempTRID) Then
                    aryLstTROptionIDs.Add(tempTRID)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Read-only with sorting off, so grid row n is always private-table row n, which
    ''' DisplayTrOption and the mouse handler rely on; any error during setup is ignored and the
    ''' grid keeps its default style.
    ''' </summary>
    Private Sub SetTableStyleForAgeClass()
        Try
            'Age classes
            Dim ACTable As New DataGridTableStyle()
            With ACTable
                .AlternatingBackColor = Color.GhostWhite
                .GridLineColor = Color.LightBlue
                .HeaderFont = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular)
                .SelectionBackColor = Color.Teal
                .SelectionForeColor = Color.PaleGreen
                .MappingName = "TrOptionAgeRange"
                .PreferredColumnWidth = 35
                .PreferredRowHeight = 15
                .AllowSorting = False
                .ReadOnly = True
            End With
            Dim ACSoftwoodAges As New DataGridTextBoxColumn()
            With ACSoftwoodAges
                .HeaderText = GetStringResource("QCValueSoftwood")
                .Alignment = HorizontalAlignment.Center
                .MappingName = "SoftwoodAges"
                .Width = 82
            End With
            Dim ACHardwoodAges As New DataGridTextBoxColumn()
            With ACHardwoodAges
                .HeaderText = GetStringResource("QCValueHardwood")
                .Alignment = HorizontalAlignment.Center
                .MappingName = "HardwoodAges"
                .Width = 82
            End With
            ACTable.GridColumnStyles.AddRange(New DataGridColumnStyle() {ACSoftwoodAges, ACHardwoodAges})
            Me.dgTrOptions.TableStyles.Add(ACTable)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the private table from the filtered option view, in the view's order.
    ''' </summary>
    Private Sub FillInternalTrOptions()
        If dtTrOptions.Rows.Count > 0 Then
            dtTrOptions.Clear()
        End If
        Dim dRow As DataRow
        Dim dRowView As DataRowView
        For Each dRowView In dvTROptions
            dRow = dtTrOptions.NewRow()
            dRow("OptionID") = dRowView.Row("OptionID")
            ' The TRE_TO resource is a format string that receives the begin age as {0} and the
            ' end age as {1}.
            dRow("SoftwoodAges") = String.Format(GetStringResource("TRE_TO"), dRowView.Row("BeginSWAge"), dRowView.Row("EndSWAge"))
            dRow("HardwoodAges") = String.Format(GetStringResource("TRE_TO"), dRowView.Row("BeginHWAge"), dRowView.Row("EndHWAge"))
            dtTrOptions.Rows.Add(dRow)
        Next
        ' The data source is cleared before rebinding so the grid picks up the new rows.
        dgTrOptions.DataSource = Nothing
        BindTroptionGrid()
    End Sub
    ''' <summary>
    ''' Lists one line per rule in the filtered lookup view, in view order, so a list index is also
    ''' a view index for the display, update and delete code.
    ''' </summary>
    Private Sub ListDetailedTransitionOptionInformation()
        lstTROptionLookups.Items.Clear()
        Dim itemContents, itemName As String
        Dim dRowView As DataRowView
        For Each dRowView In dvTROptionsLookupByOptionID
            itemContents = GetStringResource("TREitemContentsString")
            ' The proportion is shown as a percentage rounded to two decimals; for example, 0.3333
            ' becomes 33.33. The classifier set ID is replaced by the set's name.
            itemName = String.Format(itemContents, _
                    Math.Round((CSng(dRowView("Proportion")) * 100), 2).ToString, _
                    ClassifierSetsForm.Table.FindByClassifierSetID(CInt(dRowView("ClassifierSetID"))).Name, _
                    CInt(dRowView("RegenDelay")), _
                    CInt(dRowView("ResetAge")))
            lstTROptionLookups.Items.Add(itemName)
        Next
    End Sub
    ''' <summary>
    ''' Out-of-range indexes, including -1, are ignored, so the fields keep their current values.
    ''' </summary>
    Private Sub DisplayDetailedTransitionOptionInfo(ByVal optionNumberIndex As Integer)
        If optionNumberIndex >= 0 And optionNumberIndex < dvTROptionsLookupByOptionID.Count Then
            Dim dRowView As DataRowView
            dRowView = dvTROptionsLookupByOptionID(optionNumberIndex)
            selOptionNumber = CInt(dRowView.Row("OptionNumber"))
            ucFTTarget.selFT = ClassifierSetsForm.Table.FindByClassifierSetID(CInt(dRowView.Row("ClassifierSetID"))).Name
            numAgeAfter.Value = CInt(dRowView.Row("ResetAge"))
            ' The Single is assigned to Text through VB's implicit conversion, so it is shown in
            ' the current culture's number format.
            txtProp.Text = CSng(dRowView.Row("Proportion"))
            txtRegDelay.Text = dRowView.Row("RegenDelay").ToString
        End If
    End Sub
    ''' <summary>
    ''' After confirmation, deletes the selected classifier set, reloads, and selects the last list
    ''' entry; on an empty list this is -1, which only clears the selection.
    ''' </summary>
    Private Sub DeleteForestType()
        Dim strmsg As String = GetStringResource("TREConfirmDelFT")
        Dim strTitle As String = GetStringResource("TREDeleteRec")
        If MessageBox.Show(strmsg, strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ClassifierSetsForm.DeleteRow(selClassifierSetID)
            RefreshContents()
            lstForestTypes.SelectedIndex = lstForestTypes.Items.Count - 1
        End If
    End Sub
    ''' <summary>
    ''' Works on the list's current selection and runs the same proportion check as add, but leaves
    ''' the edited rule's old proportion out of the sum.
    ''' </summary>
    Private Sub UpdateSelectedTrRule(ByVal ruleIndex As Integer)
        Dim ageRange As Integer
        Dim classifierSetID As Int16
        Dim intialPropVal As Single
        Dim ftName As String
        Dim proportional As Integer
        Dim updateTROptionNumber As Integer
        Dim propVal As Single
        Dim regenDelay As Integer
        Dim otherPropVal, updatePropVal As Single
        Dim myRowUpdateSucceeded As Boolean
        Try
            ftName = ucFTTarget.selFT
            classifierSetID = ClassifierSetsForm.GetClassiferSetID(ftName)
            ' UN_DEFINED is the not-found result from GetClassiferSetID; a new classifier set is created
            ' with the typed name.
            If (classifierSetID = Utilities.UN_DEFINED) Then
                ''classifier set doesn't exist yet, in this case, create a new one
                classifierSetID = ClassifierSetsForm.AddClassifierSet(ftName, False)
            End If
            ' A parse failure in the text boxes jumps to the Catch, which shows the error, so no
            ' lookup row is updated.
            propVal = Single.Parse(txtProp.Text)
            ageRange = Convert.ToInt32(numAgeAfter.Value)
            regenDelay = Integer.Parse(txtRegDelay.Text)
            proportional = 1

            ' Sums the proportions of every rule in the current option, including the one being
            ' edited.
            intialPropVal = 0
            If dvTROptionsLookupByOptionID.Count > 0 Then
                Dim dRowView As DataRowView
                For Each dRowView In dvTROptionsLookupByOptionID
                    intialPropVal = intialPropVal + Single.Parse(CStr(dRowView.Row("Proportion")))
                Next
            End If
            updatePropVal = CSng(dvTROptionsLookupByOptionID(lstTROptionLookups.SelectedIndex).Row("Proportion"))

            ' sum of the proportions of the other rules
            otherPropVal = intialPropVal - updatePropVal

            ' Example: rules 0.5, 0.3 and 0.2, editing the 0.3 rule to 0.4: others = 1.0 - 0.3 =
            ' 0.7, and 0.7 + 0.4 = 1.1 > 1 is refused; 0.34 gives 1.04, which rounds to 1.0 and is
            ' accepted.
            If (Math.Round(propVal + otherPropVal, 1) > 1) Then
                Dim msg As String = GetStringResource("TRESumExceeds")
                Dim msgTitle As String = GetStringResource("TRESetTranSitionOption")
                MessageBox.Show(msg, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return
            End If

            ' The rule is identified by OptionID plus OptionNumber; the new values replace the
            ' target classifier set, proportion, delay and reset age.
            updateTROptionNumber = CInt(dvTROptionsLookupByOptionID(lstTROptionLookups.SelectedIndex).Row("OptionNumber"))
            myRowUpdateSucceeded = TransitionRuleOptionsLookupForm.UpdateRow(selTROptionID, updateTROptionNumber, classifierSetID, proportional, propVal, regenDelay, ageRange)
            ' The filter is reapplied to the current option before the list is rebuilt.
            dvTROptionsLookupByOptionID = GeneratedDataset.TransitionRuleOptionsLookupForm.Table.DefaultView
            dvTROptionsLookupByOptionID.RowFilter = "[OptionID] = " & selTROptionID

            ListDetailedTransitionOptionInformation()
        Catch ex As Exception
            ' Any failure, including a parse error or a missing classifier set, is shown as a
            ' warning and leaves the list unchanged.
            MessageBox.Show(ex.Message, GetStringResource("TRESetTranSitionOption"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes by the OptionNumber of the view row at the list index; the counter and the list
    ''' change only when the delete reports success.
    ''' </summary>
    Private Sub DeleteSelectedTrRule(ByVal ruleIndex As Integer)
        Dim strmsg As String = GetStringResource("TREDeleteTransition")
        Dim strTitle As String = GetStringResource("TREDeleteRec")
        If MessageBox.Show(Me, strmsg, strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Dim toBeDeletedOptionNumber As Integer
            toBeDeletedOptionNumber = CInt(dvTROptionsLookupByOptionID(ruleIndex).Row("OptionNumber"))
            If TransitionRuleOptionsLookupForm.DeleteRow(selTROptionID, toBeDeletedOptionNumber) Then
                ListDetailedTransitionOptionInformation()
                max5rules = max5rules - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does nothing when the private table is empty. The row index is used for both the grid and
    ''' the private table.
    ''' </summary>
    Private Sub DisplayTrOption(ByVal optionIndex As Integer)
        If dtTrOptions.Rows.Count > 0 Then
            dgTrOptions.Select(optionIndex)
            selTROptionID = CInt(dtTrOptions.Rows(optionIndex)("OptionID"))
            If Not btnAddTRRule.Enabled Then
                btnAddTRRule.Enabled = True
            End If

            ' Filters the lookup view to this option, lists its rules and sets the rule counter
            ' from them.
            dvTROptionsLookupByOptionID.RowFilter = "[OptionID] = " & selTROptionID
            ListDetailedTransitionOptionInformation()
            max5rules = dvTROptionsLookupByOptionID.Count
            ' Selecting rule 0 fires the list's SelectedIndexChanged, which loads the fields; on
            ' an empty list this throws, and both callers catch it.
            lstTROptionLookups.SelectedIndex = 0

        End If
    End Sub
    ''' <summary>
    ''' Stops when the list is empty; index -1 loads nothing and leaves Update disabled.
    ''' </summary>
    Private Sub DisplayTrOptionDetails(ByVal optionNumberIndex As Integer)
        If lstTROptionLookups.Items.Count = 0 Then
            Exit Sub
        End If

        DisplayDetailedTransitionOptionInfo(optionNumberIndex)

        If Not optionNumberIndex = -1 Then
            btnUpdateTrRule.Enabled = True
        End If
    End Sub
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Runs the whole chain for a new forest type: collect option IDs, filter options, refill the
    ''' grid, clear the target, show option 0. Any exception stops the chain silently.
    ''' </summary>
    Private Sub lstForestTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstForestTypes.SelectedIndexChanged
        Try
            selClassifierSetID = CInt(lstForestTypes.SelectedValue)
            GetTROptionIDsBySpuTrAndClassifierSetID(selClassifierSetID)
            dvTROptions.RowFilter = Utilities.SetDataviewRowFilterStr("OptionID", aryLstTROptionIDs)
            FillInternalTrOptions()
            RefreshTargetSetting()
            DisplayTrOption(0)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' A cell or row-header click picks that row; a click anywhere else, such as empty grid space,
    ''' falls back to option 0.
    ''' </summary>
    Private Sub dgTrOptions_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTrOptions.MouseUp
        Dim aOptionIndex As Integer
        Dim hti As DataGrid.HitTestInfo
        Try
            Dim pt As Point = New Point(e.X, e.Y)
            hti = dgTrOptions.HitTest(pt)
            aOptionIndex = 0
            If (hti.Type) = DataGrid.HitTestType.Cell Then
                aOptionIndex = hti.Row
                ' Moving the current cell keeps the grid's cursor on the clicked row as well as
                ' the selection highlight.
                dgTrOptions.CurrentCell = New DataGridCell(hti.Row, hti.Column)
                dgTrOptions.Select(hti.Row)
            ElseIf (hti.Type = DataGrid.HitTestType.RowHeader) Then
                aOptionIndex = hti.Row
            End If
            DisplayTrOption(aOptionIndex)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub lstTROptionLookups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTROptionLookups.SelectedIndexChanged
        Dim index As Integer
        index = lstTROptionLookups.SelectedIndex()
        DisplayTrOptionDetails(index)
    End Sub
    ''' <summary>
    ''' The Delete key does the same as the delete-forest-type button.
    ''' </summary>
    Private Sub lstForestTypes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstForestTypes.KeyDown
        If e.KeyCode = Keys.Delete Then
            DeleteForestType()
        End If
    End Sub
    Private Sub lstTROptionLookups_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstTROptionLookups.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Ignored when there is nothing to delete or no rule is selected.
            If lstTROptionLookups.Items.Count = 0 Or lstTROptionLookups.SelectedIndex = -1 Then
                Exit Sub
            End If
            DeleteSelectedTrRule(lstTROptionLookups.SelectedIndex)
        End If
    End Sub
    Private Sub btnBackSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackSearch.Click
        RaiseEvent EventLaunchSerarchFormAgain(sender, e)
    End Sub
    ''' <summary>
    ''' method for handling the update button
    ''' </summary>
    Private Sub btnUpdateTrRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateTrRule.Click

        ' Without a selected rule the update has no row to work on.
        If lstTROptionLookups.Items.Count = 0 Or lstTROptionLookups.SelectedIndex = -1 Then
            Exit Sub
        End If
        UpdateSelectedTrRule(lstTROptionLookups.SelectedIndex)
    End Sub
    ''' <summary>
    ''' method for handling the btnAddTRRule click event.
    ''' </summary>
    Private Sub btnAddTRRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTRRule.Click

        Dim myRowInsertSucceeded As Boolean
        Dim ageRange As Integer
        Dim classifierSetID As Int16
        Dim intialPropVal As Single
        Dim ftName As String
        Dim proportional As Integer
        Dim msg As String
        Dim msgTitle As String = GetStringResource("TRESetTranSitionOption")

        ' In VB an Integer equals Nothing when it is 0, so this stops an add while no option (or
        ' OptionID 0) is displayed.
        If selTROptionID = Nothing Then
            msg = GetStringResource("TREValidAge")
            MessageBox.Show(msg, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        'if there are more than already 5 rules, prompt the user about the rulecount limit
        If max5rules > 4 Then
            msg = GetStringResource("DEEcannotCreateMoreThanFiveTransitionRuleOptions")
            MessageBox.Show(msg, GetStringResource("TRESetTranSitionOption"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' The counter is raised before the insert and lowered again when the add is abandoned,
        ' so it stays equal to the number of rules shown.
        max5rules = max5rules + 1
        ' Store the target forest type as a classifier

        ftName = ucFTTarget.selFT
        ' A name with no classifier set yet gets a new set created under that name.
        classifierSetID = ClassifierSetsForm.GetClassiferSetID(ftName)
        If (classifierSetID = Utilities.UN_DEFINED) Then
            ''classifier set doesn't exist yet, in this case, create a new one
            classifierSetID = ClassifierSetsForm.AddClassifierSet(ftName, False)
        End If
        ' Store the proportion and regeneration delay as lookups
        Dim propVal As Single
        Dim regenDelay As Integer
        ' Parsing fails for empty or non-numeric text, and the counter increment is undone before
        ' leaving.
        If Not Single.TryParse(txtProp.Text, propVal) OrElse Not Integer.TryParse(txtRegDelay.Text, regenDelay) Then
            max5rules = max5rules - 1
            MessageBox.Show(GetStringResource("NumericOnly"), msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ageRange = Convert.ToInt32(numAgeAfter.Value)
        proportional = 1
        intialPropVal = 0
        If dvTROptionsLookupByOptionID.Count > 0 Then
            For Each dRowView As DataRowView In dvTROptionsLookupByOptionID
                intialPropVal = intialPropVal + Single.Parse(CStr(dRowView.Row("Proportion")))
            Next
        End If

        ' Example: rules 0.5 and 0.3 plus a new 0.4 sum to 1.2 > 1, so the user is asked to share
        ' evenly; No undoes the counter increment and cancels the add.
        If (Math.Round(intialPropVal + propVal, 1) > 1) Then

            Dim changeProp As String = GetStringResource("TREProportionPrompt")
            Dim changePropTitle As String = GetStringResource("TRESetTranSitionOption")
            If MessageBox.Show(changeProp, changePropTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                'Reset the proportion value for all existing rows
                Dim newPropVal As Single = CSng(Math.Round(CType(1 / (dvTROptionsLookupByOptionID.Count + 1), Single), 2))
                For Each dRowView As DataRowView In dvTROptionsLookupByOptionID
                    dRowView.Row("Proportion") = newPropVal
                Next
                propVal = newPropVal

            Else
                max5rules = max5rules - 1
                Exit Sub
            End If
        End If

        ' The new rule is inserted under the displayed OptionID; the list is rebuilt and the
        ' filter reapplied.
        myRowInsertSucceeded = TransitionRuleOptionsLookupForm.AddRowForMultipleOptionNumbers(selTROptionID, classifierSetID, proportional, propVal, regenDelay, ageRange)
        ListDetailedTransitionOptionInformation()
        dvTROptionsLookupByOptionID = GeneratedDataset.TransitionRuleOptionsLookupForm.Table.DefaultView
        dvTROptionsLookupByOptionID.RowFilter = "[OptionID] = " & selTROptionID
    End Sub
    ''' <summary>
    ''' Opens the modal age-range dialog for the current scenario and forest type, then reloads and
    ''' reselects that forest type by value; -1 first makes the change event fire.
    ''' </summary>
    Private Sub btnAddAgeRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAgeRange.Click
        Dim dlg As New frmAddEditSourceTRInfo(currentSpuGrpTRID, selClassifierSetID)
        dlg.ShowDialog()
        dlg.Dispose()
        Dim index As Integer = selClassifierSetID
        RefreshContents()
        lstForestTypes.SelectedIndex = -1
        lstForestTypes.SelectedValue = index
    End Sub
    Private Sub btnEditAgeRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditAgeRange.Click
        Dim updateProjectText As String
        Dim dlg As frmAddEditSourceTRInfo
        Dim index As Integer = selClassifierSetID
        ' Passing the current OptionID puts the dialog in edit mode for that age range.
        dlg = New frmAddEditSourceTRInfo(currentSpuGrpTRID, selClassifierSetID, CType(selTROptionID, Short))
        ' The button label comes from the resource with an empty argument, with a fixed "Update"
        ' fallback when the result is Nothing.
        updateProjectText = String.Format(GetStringResource("UpdateProjectTitle"), "")
        If Not IsNothing(updateProjectText) Then
            dlg.btnAdd.Text = updateProjectText
        Else
            dlg.btnAdd.Text = "Update"
        End If
        dlg.ShowDialog()
        dlg.Dispose()
        RefreshContents()
        lstForestTypes.SelectedIndex = -1
        lstForestTypes.SelectedValue = index
    End Sub
    ''' <summary>
    ''' Deletes the displayed option after confirmation, reloads, and selects the last forest type
    ''' when the list has any entries.
    ''' </summary>
    Private Sub btnDelAgeRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelAgeRange.Click
        Dim strmsg As String = GetStringResource("TREWantDelete")
        Dim strTitle As String = GetStringResource("TREDeleteRec")
        If MessageBox.Show(strmsg, strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            TransitionRuleOptionsForm.DeleteRow(selTROptionID)
            Dim index As Integer = selClassifierSetID
            RefreshContents()
            If lstForestTypes.Items.Count >= 1 Then
                lstForestTypes.SelectedIndex = lstForestTypes.Items.Count - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' After the modal dialog closes, reloads and selects the last list entry; -1 first makes the
    ''' change event fire.
    ''' </summary>
    Private Sub btnAddForestType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddForestType.Click
        Dim dlg As New frmAddEditSourceTRInfo(currentSpuGrpTRID)
        dlg.ShowDialog()
        dlg.Dispose()
        RefreshContents()
        lstForestTypes.SelectedIndex = -1
        lstForestTypes.SelectedIndex = lstForestTypes.Items.Count - 1
    End Sub
    Private Sub btnDelForestType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelForestType.Click
        DeleteForestType()
    End Sub
    ''' <summary>
    ''' Only flags the error and never cancels, so focus can still leave; the add and update code
    ''' parse the text again themselves.
    ''' </summary>
    Private Sub txtRegDelay_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRegDelay.Validating
        If Not IsNumeric(txtRegDelay.Text) Then
            Dim strerror As String = GetStringResource("NumericOnly")
            Me.ErrorProvider1.SetError(txtRegDelay, strerror)
        Else
            Me.ErrorProvider1.SetError(txtRegDelay, Nothing)

        End If
    End Sub
    Private Sub txtProp_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtProp.Validating
        ' OrElse means Single.Parse runs only on numeric text; values above 1 are flagged because
        ' a proportion is at most 1.
        If Not IsNumeric(txtProp.Text) OrElse Single.Parse(txtProp.Text) > 1 Then
            Dim strerror As String = GetStringResource("TREProportionValue")
            Me.ErrorProvider1.SetError(txtProp, strerror)
        Else
            Me.ErrorProvider1.SetError(txtProp, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' The context-menu update follows the same guard and path as the update button.
    ''' </summary>
    Private Sub mnuUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdate.Click
        If lstTROptionLookups.Items.Count = 0 Or lstTROptionLookups.SelectedIndex = -1 Then
            Exit Sub
        End If
        UpdateSelectedTrRule(lstTROptionLookups.SelectedIndex)
    End Sub
    Private Sub menDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menDelete.Click
        If lstTROptionLookups.Items.Count = 0 Or lstTROptionLookups.SelectedIndex = -1 Then
            Exit Sub
        End If
        DeleteSelectedTrRule(lstTROptionLookups.SelectedIndex)
        ' Update is turned off after a delete until another rule is selected.
        btnUpdateTrRule.Enabled = False
    End Sub
#End Region

End Class
