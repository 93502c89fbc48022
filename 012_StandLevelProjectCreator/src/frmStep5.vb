Option Strict Off
Option Explicit On
Imports System.ComponentModel

Public Class frmStep5
	' form level variables...
	Private ucForestType As ucFTC.clucFTC

	''' <summary>
	''' Layout by position: column 0 DisturbanceTypeID, column 1 Disturbance Type, then one column
	''' per classifier, then Time Step, ForestTypeID, DisturbanceEventID, defaultDistTypeName and
	''' OptionID. Row fill code writes classifier parts at index 2 onward and relies on this order.
	''' </summary>
	Private dtStandFrom As DataTable
	''' <summary>
	''' View bound to dgStandFrom. Its row indexes, not the table's, are what CurrentRowIndex,
	''' IsSelected and DeleteDistEvent work with. It is recreated in several places, so always read
	''' it through this field.
	''' </summary>
	Private dvStand As DataView

	'Variables for the Create DE dialog
	Private startStep, iterations, interval As Short
	''' <summary>
	''' OptionID is taken from the next free TransitionRuleOptions index for each stand and is
	''' written unchanged into the option, both lookups, the disturbance event and every grid row of
	''' that batch.
	''' </summary>
	Private distTypeID, OptionID As Short ' AddSPUTransitionRule
	''' <summary>
	''' Passed to DisturbanceEventForm.AddRow and stamped on the grid rows of the batch, then
	''' lowered by one per repetition in FillInternalTableAccordingtoSelectedStand.
	''' </summary>
	Private DisturbanceEventID As Integer
	Private distArea As Double
	Private standAge As Short
	''' <summary>
	''' FROM set name and ID come from the grid row being disturbed. The TO pair comes from the
	''' chooser, with its first part replaced by the stand.
	''' </summary>
	Private classifierSetStringFROM As String
	Private fromForestTypeID As Integer
	Private classifierSetStringTO As String
	Private toForestTypeID As Integer
	Private SPUGroupTRScenarioID As Integer
	Public Shared step6Done As Boolean
	''' <summary>
	''' Set after a successful Add. When it is still False, Next asks the user to confirm continuing
	''' without any events.
	''' </summary>
	Private distEventGenerated As Boolean
	'Saves StandClassifierValue "All Stands" string for comparison in StepBack event
	Private allStandStr As String

	''' <summary>
	''' Shared flags: Back clears step5Done and sets stepInBackStatus, Next sets step5Done, and the
	''' next Add clears stepInBackStatus.
	''' </summary>
	Public Shared step5Done As Boolean
	Public Shared stepInBackStatus As Boolean

	''' <summary>
	''' When True, UpdateInternalTabel rebuilds the chooser and the internal table from scratch and
	''' then resets this flag to False. Otherwise it only prunes stale rows.
	''' </summary>
	Public DisposeAllOldToCreateNew As Boolean

	''' <summary>
	''' Only txtStartTiemStep_TextChanged checks it. It becomes True at the end of construction, so
	''' text changes made by InitializeComponent raise no error.
	''' </summary>
	Dim okToHandleIndexChanges As Boolean

	''' <summary>
	''' Raised by the Back, Next and Cancel buttons so the host form can move between steps.
	''' </summary>
	Public Event EventBackClicked(ByVal sender As Object, ByVal e As System.EventArgs)
	Public Event EventNextClicked(ByVal sender As Object, ByVal e As System.EventArgs)
	Public Event EventCancelClicked(ByVal sender As Object, ByVal e As System.EventArgs)

	''' <summary>
	''' The UI culture is set before InitializeComponent so that localized resources load in that
	''' culture. The table schema and rows are built only after the combo boxes and the chooser
	''' exist.
	''' </summary>
	Sub New()
		''-----------------------------------------------------------------------------
		''Code to set user interface culture
		''-----------------------------------------------------------------------------
		System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

		InitializeComponent()
		' Reading Handle forces the grid's window handle to be created before any data is bound to
		' it.
		Dim gridHandle As IntPtr = dgStandFrom.Handle
		''Retrieves the localized string for all stand from .resx file
		allStandStr = GetStringResource("AllStands") ' "All Stands"

		' Setting cbStand.SelectedIndex inside this call fires cbStand_SelectedIndexChanged before
		' dtStandFrom is built.
		InitBindingAll()

		'Initializes the internal table with stand level contents
		BuildInternalStandFromTableSchema()
		' Inventory IDs run from 1 to standNumbers, one row per stand.
		InitFillInternalStandFromTable(1, ProjectRecords.standNumbers)

		SetToolTips()
		okToHandleIndexChanges = True
	End Sub

	''' <summary>
	''' Rebuilds the internal table and the grid binding from the inventory, but leaves the cbStand
	''' items and the chooser untouched. Any rows scheduled earlier are dropped from the grid.
	''' </summary>
	Public Sub RefreshDataBindings()
		BuildInternalStandFromTableSchema()
		InitFillInternalStandFromTable(1, ProjectRecords.standNumbers)

		SetToolTips()
		okToHandleIndexChanges = True
	End Sub

#Region "Initialization and GUI Table Setups"

	Private Sub InitBindingAll()
		Dim standName As String = Nothing
		Dim stdClfrVal As String = GetStringResource("SLPCStandClassifierValue")
		Dim idCounter As Integer

		' Each item is "<stand classifier value> N". RowFilter compares these items with the stand
		' classifier column, so the inventory's classifier set names must use the same values.
		For idCounter = 1 To ProjectRecords.standNumbers
			standName = GetStringResource("SLPCStandClassifierValue") & " " & idCounter
			cbStand.Items.Add(standName)
		Next

		' "All Stands" is always appended last, so its index is Items.Count - 1, which
		' btnAdd_Click relies on.
		cbStand.Items.Add(allStandStr)

		'----------------------------------------------------------
		'Initializes the distType combo box
		'----------------------------------------------------------
        cbDistTYpe.DataSource = GeneratedDataset.DisturbanceTypeForm.Table
        ' SetVariables reads SelectedValue, which gives the DistTypeID of the chosen row through
        ' this ValueMember.
        cbDistTYpe.DisplayMember = "DistTypeName"
        cbDistTYpe.ValueMember = "DistTypeID"

		'----------------------------------------------------------
		'Initializes form level vars such as tree, run times, etc
		'----------------------------------------------------------
		lblTotalSteps.Text = CStr(ProjectRecords.runTimeSteps)

		'-------------------------------------------
		'Initializes tree based forest type chooser...add control
		'-------------------------------------------
		ucForestType = New ucFTC.clucFTC
		' The chooser fills the panel. UpdateInternalTabel later swaps it out with
		' Controls.RemoveAt(0).
		ucForestType.SetGridCaptionText(GetStringResource("PostDistForestType"))
		pnlToForestType.Controls.Add(ucForestType)
		ucForestType.Dock = DockStyle.Fill

		'-------------------------------------------
		'Initializes the first item in the lookup table already
		'-------------------------------------------
		cbStand.SelectedIndex = 0
	End Sub

	''' <summary>
	''' Recreates dtStandFrom, discarding all rows it held, including scheduled ones. Classifier
	''' columns follow ProjectRecords.ClassifierNames in order.
	''' </summary>
	Private Sub BuildInternalStandFromTableSchema()
		dtStandFrom = New DataTable("dtStandFrom")
		dtStandFrom.Columns.Add("DisturbanceTypeID", Type.GetType("System.Int16"))
		dtStandFrom.Columns.Add("Disturbance Type", Type.GetType("System.String"))

		Dim iterator As String
		Dim cn As String

		' Classifier columns take indexes 2 onward, in the same order as the comma-separated parts
		' of classifier set names.
		For Each iterator In ProjectRecords.ClassifierNames
			cn = iterator
			dtStandFrom.Columns.Add(cn, Type.GetType("System.String"))
			dtStandFrom.Columns(cn).DefaultValue = ""
		Next

		dtStandFrom.Columns.Add("Time Step", Type.GetType("System.Int16"))
		dtStandFrom.Columns.Add("ForestTypeID", Type.GetType("System.Int16"))
		dtStandFrom.Columns.Add("DisturbanceEventID", Type.GetType("System.Int16"))
		dtStandFrom.Columns.Add("defaultDistTypeName", Type.GetType("System.String"))
		dtStandFrom.Columns.Add("OptionID", Type.GetType("System.Int16"))

		'----------------------------------------------------------
		'Setup defaults
		'---------------------------------------------------------- 
		dtStandFrom.Columns("DisturbanceTypeID").DefaultValue = -1
		' Stand inventory rows keep this default name. PartialUpdateInternalTable does not prune
		' them by name, since their DisturbanceEventID stays -1.
		dtStandFrom.Columns("defaultDistTypeName").DefaultValue = "Wild Fire"
		' With these defaults, inventory rows show "N/A" at time step 1 and keep
		' DisturbanceEventID and OptionID at -1. PartialUpdateInternalTable and DeleteDistEvent
		' treat -1 as "not scheduled".
		dtStandFrom.Columns("Disturbance Type").DefaultValue = "N/A"
		dtStandFrom.Columns("Time Step").DefaultValue = 1
		dtStandFrom.Columns("ForestTypeID").DefaultValue = 1
		dtStandFrom.Columns("DisturbanceEventID").DefaultValue = -1
		dtStandFrom.Columns("OptionID").DefaultValue = -1

		' Hidden columns stay in the table for lookups but do not appear in dgStandFrom.
		dtStandFrom.Columns("DisturbanceTypeID").ColumnMapping = MappingType.Hidden
		dtStandFrom.Columns("defaultDistTypeName").ColumnMapping = MappingType.Hidden
		dtStandFrom.Columns("ForestTypeID").ColumnMapping = MappingType.Hidden
		Dim stdClsName As String = GetStringResource("SLPCStandClassifierName")
		' The stand classifier column is hidden because cbStand already selects the stand. Its
		' name must be one of ClassifierNames.
		dtStandFrom.Columns(stdClsName).ColumnMapping = MappingType.Hidden
		'----------------------------------------------------------
		'Formats columns so users don't see underlying ids
		'----------------------------------------------------------
		dtStandFrom.Columns("OptionID").ColumnMapping = MappingType.Hidden

	End Sub

	''' <summary>
	''' Appends one row per inventory ID in the given range, splits each inventory's classifier set
	''' name into the classifier columns, then binds a view filtered to stand 1 and selects its last
	''' row.
	''' </summary>
	Private Sub InitFillInternalStandFromTable(ByVal startInventoryID As Integer, ByVal maximumInventoryId As Integer)
		Dim classifierSetID As Short = 0
		Dim classifierSetName As String = Nothing
		Dim parts() As String = Nothing
		Dim rowDataString As System.Data.DataRow = Nothing
		Dim i, cCnt As Integer
		For i = startInventoryID To maximumInventoryId

            ' The inventory row gives the classifier set ID, and that set's Name holds the
            ' comma-separated classifier values.
            classifierSetID = CShort(GeneratedDataset.InventoryForm.Table.FindByInventoryID(i).ClassifierSetID)
            classifierSetName = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(classifierSetID).Name

			'-------------------------------------
			'Splits the string into list of categories
			'-------------------------------------
			parts = classifierSetName.Split(CType(",", Char()))

			'-------------------------------------
			'Adds a new row to the internal table
			'------------------------------------
            rowDataString = dtStandFrom.NewRow

			' Parts are matched to classifier columns by position. For example, the name "a,b,c"
			' fills columns 2, 3 and 4.
			For cCnt = 0 To parts.Length - 1
				rowDataString.Item(cCnt + 2) = parts(cCnt)

			Next

            ' For inventory rows, ForestTypeID is the inventory's classifier set ID. btnAdd_Click
            ' reads it back as the FROM forest type.
            rowDataString.Item("ForestTypeID") = classifierSetID
			dtStandFrom.Rows.Add(rowDataString)

		Next
		'------------------------------------------
		'Fills the grid for the new table using dataview
		'------------------------------------------
		dvStand = New DataView(dtStandFrom)
		Dim stdClfrName As String = GetStringResource("SLPCStandClassifierName")
		' The view starts on stand 1, which matches cbStand.SelectedIndex = 0.
		dvStand.RowFilter = "[" & stdClfrName & "] = '" & GetStringResource("SLPCStandClassifierValue") & " 1'"
		dgStandFrom.DataSource = dvStand

		' The header renames below look up column styles by the table's column names.
		dgStandFrom.TableStyles.Clear()
        Dim standFromStyle As System.Windows.Forms.DataGridTableStyle
		standFromStyle = New System.Windows.Forms.DataGridTableStyle

		dgStandFrom.TableStyles.Add(standFromStyle)
		'formats the grid columns
		standFromStyle.MappingName = dvStand.Table.TableName

        standFromStyle.GridColumnStyles("Disturbance Type").HeaderText = GetStringResource("SLPCDisturbanceTypeColumnHeader")
        standFromStyle.GridColumnStyles("Time Step").HeaderText = GetStringResource("SLPCTimeStepColumnHeader")
        standFromStyle.GridColumnStyles("DisturbanceEventID").HeaderText = GetStringResource("SLPCDisturbanceEventIDColumnHeader")

        'Forces default selection to last row.
        DefaultSelectLastRow()
	End Sub

    ''' <summary>
    ''' Removes rows whose data no longer exists after earlier steps changed: scheduled rows whose
    ''' disturbance type name was dropped from step 4's selection, and any row whose ForestTypeID
    ''' has no classifier set left.
    ''' </summary>
    Private Sub PartialUpdateInternalTable()
        Dim defaultDistType As String
        ' Disturbance type names currently selected in step 4, compared by name with each row's
        ' defaultDistTypeName.
        Dim aryLstSelectedDefaultDistTypes As ArrayList = frmStep4.aryLstSelectedDefaultDistTypes
        Dim forestTypeID As Short
        Dim i As Integer
        Dim j As Integer
        Dim aryLstDeleteStandored As New ArrayList
        For i = 0 To dtStandFrom.Rows.Count - 1 Step 1
            ' actual DISTURBANCE object type name
            defaultDistType = CType(dtStandFrom.Rows(i).Item("defaultDistTypeName"), String)
            forestTypeID = CType(dtStandFrom.Rows(i).Item("ForestTypeID"), Short)
            ' A scheduled row is dropped when its disturbance type name is no longer in step 4's selection;
            ' any row is dropped when its forest type ID no longer exists in the classifier sets table.
            If (Not (aryLstSelectedDefaultDistTypes.Contains(defaultDistType)) And CInt(dtStandFrom.Rows(i).Item("DisturbanceEventID")) <> -1) Or IsNothing(GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(forestTypeID)) Then
                ' type object was deleted from internal selection or at the table level
                ' add its index to arry store list for further deletion
                aryLstDeleteStandored.Add(i)
            End If
        Next
        ' Indexes are collected in ascending order. Sorting keeps that guarantee, so the offset by
        ' j below stays correct.
        aryLstDeleteStandored.Sort()
        Dim iDeleted As Integer
        For j = 0 To aryLstDeleteStandored.Count - 1 Step 1
            ' For example, with stored indexes 2 and 5, row 2 is deleted first, then 5 - 1 = 4,
            ' which is where the original row 5 has moved.
            iDeleted = CInt(aryLstDeleteStandored.Item(j) - j)
            ' the index to delete must be subtracted by j
            ' cuz every time a row is deleted each of the rows after it 
            ' shift up (decrease) by one.  the real index to delete is really
            ' decreased by j
            dtStandFrom.Rows(iDeleted).Delete()
        Next
    End Sub

    ''' <summary>
    ''' Builds the same rows as the ranged overload, but its upper bound is cbStand.Items.Count,
    ''' which includes the "All Stands" entry.
    ''' </summary>
    Private Sub InitFillInternalStandFromTable()
		Dim classifierSetID As Short = 0
		Dim classifierSetName As String = Nothing
		Dim parts() As String = Nothing
		Dim rowDataString As System.Data.DataRow = Nothing
		Dim i, j As Integer
		For i = 1 To cbStand.Items.Count
            classifierSetID = CShort(GeneratedDataset.InventoryForm.Table.FindByInventoryID(i).ClassifierSetID)
            classifierSetName = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(classifierSetID).Name

			'-------------------------------------
			'Splits the string into list of categories
			'-------------------------------------
			parts = classifierSetName.Split(CType(",", Char()))

			'-------------------------------------
			'Adds a new row to the internal table
			'------------------------------------
            rowDataString = dtStandFrom.NewRow
			For j = 0 To parts.Length - 1
				rowDataString.Item(j + 2) = parts(j)
			Next
			rowDataString.Item("ForestTypeID") = classifierSetID
			dtStandFrom.Rows.Add(rowDataString)

		Next
		'------------------------------------------
		'Fills the grid for the new table using dataview
		'------------------------------------------
		dvStand = New DataView(dtStandFrom)

        Dim standFromStyle As System.Windows.Forms.DataGridTableStyle
		Dim stdClfrName As String = GetStringResource("SLPCStandClassifierName")
		dvStand.RowFilter = "[" & stdClfrName & "] = '" & GetStringResource("SLPCStandClassifierValue") & " 1'"
        dgStandFrom.DataSource = dvStand

		dgStandFrom.TableStyles.Clear()
		standFromStyle = New System.Windows.Forms.DataGridTableStyle

		'formats the grid columns
		standFromStyle.MappingName = dtStandFrom.TableName

        standFromStyle.GridColumnStyles("Disturbance Type").HeaderText = GetStringResource("SLPCDisturbanceTypeColumnHeader")
        standFromStyle.GridColumnStyles("Time Step").HeaderText = GetStringResource("SLPCTimeStepColumnHeader")
        standFromStyle.GridColumnStyles("DisturbanceEventID").HeaderText = GetStringResource("SLPCDisturbanceEventIDColumnHeader")

        'Forces default selection to last row.
        DefaultSelectLastRow()
	End Sub
#End Region

	''' <summary>
	''' Looks up a classifier set by its exact Name and returns its ClassifierSetID. With no match,
	''' it asks ProjectRecords to add the set, passing forestTypeID, and returns whatever that
	''' variable holds afterwards. With more than one match, it returns 0.
	''' </summary>
	Private Function UpdateClassifierSets(ByVal classifierSetString As String) As Integer
		Dim forestTypeID As Integer = 0
		Dim rs As DataRow()
		Dim strHandle As String = classifierSetString
		' Single quotes are doubled so the name can sit inside the quoted Select filter; a name
		' like a'b becomes a''b.
		If classifierSetString.Contains("'") Then
			strHandle = strHandle.Replace("'", "''")
		End If
		rs = GeneratedDataset.ClassifierSetsForm.Table.Select("Name = '" & strHandle & "'")
		If rs.Length = 0 Then
			ProjectRecords.AddNewForestTypeNameRelated(classifierSetString, forestTypeID)
		ElseIf rs.Length = 1 Then
			forestTypeID = CType(rs(0).Item("ClassifierSetID"), Integer)
		End If
		UpdateClassifierSets = forestTypeID
	End Function

#Region " Event Handling "
	''' <summary>
	''' Appends one grid row per repetition, carrying the TO classifier parts, the TO forest type,
	''' the batch's event ID and OptionID. Time steps start at startStep and grow by interval each
	''' time.
	''' </summary>
	Private Sub FillInternalTableAccordingtoSelectedStand()
		'Puts toForestType into parts array...parse out from name
		Dim parts() As String = classifierSetStringTO.Split(CType(",", Char()))
		Dim newRow As System.Data.DataRow = Nothing
		' Captured before the loop so that every row of the batch shows the same event ID, even
		' though the field is lowered per repetition.
		Dim batchEventID As Integer = DisturbanceEventID

		'-----------------------------------------------------------------------
		'Adds a new row entr for each iteration of the distrubance event
		'-----------------------------------------------------------------------
		While iterations > 0

            ' Disturbance type and default name come from the same DistTypeID row.
            ' PartialUpdateInternalTable later matches defaultDistTypeName against step 4's
            ' selection.
            newRow = dtStandFrom.NewRow
            newRow.Item("DisturbanceTypeID") = distTypeID
            newRow.Item("Disturbance Type") = GeneratedDataset.DisturbanceTypeForm.Table.FindByDistTypeID(distTypeID).DistTypeName
            newRow.Item("defaultDistTypeName") = GeneratedDataset.DisturbanceTypeForm.Table.FindByDistTypeID(distTypeID).DistTypeName

			Dim j As Integer
			'-----------------------------------------------------------------------
			'Fills classifier set array into the row
			'-----------------------------------------------------------------------
			For j = 0 To parts.Length - 1
				newRow.Item(j + 2) = parts(j)
			Next
			newRow.Item("ForestTypeID") = toForestTypeID
            newRow.Item("Time Step") = startStep
			'----------------------------------------------------------------------
			'Updates global dist event ID
			'----------------------------------------------------------------------
            newRow.Item("DisturbanceEventID") = batchEventID
			' Every row of one batch carries the batch's event ID. The counter itself still counts
			' down once per repetition.
			DisturbanceEventID = DisturbanceEventID - 1

			'----------------------------------------------------------------------
			'Updates the global OptionID
			'Set them to the global value, not the iterative value
			'----------------------------------------------------------------------
            newRow.Item("OptionID") = OptionID
			'--------------------------------------------
			'Adds the created row into the table
			'------------------------------------------
            dtStandFrom.Rows.Add(newRow)

			' Example: startStep 10, interval 5 and iterations 3 give rows at steps 10, 15 and 20,
			' leaving startStep at 25 and iterations at 0.
			startStep = CType(startStep + interval, Short)
			iterations = CType(iterations - 1, Short)
		End While
	End Sub

	''' <summary>
	''' Copies the dialog inputs into form fields. Call it only after CheckInput succeeds, because
	''' the conversions assume numeric text.
	''' </summary>
	Private Sub SetVariables()
		startStep = CType(Me.txtStartTiemStep.Text, Short)
		iterations = CType(Me.txtIterations.Text, Short)
		interval = CType(Me.txtInterval.Text, Short)
		distTypeID = CType(Me.cbDistTYpe.SelectedValue, Short)
	End Sub

    ''' <summary>
    ''' Checks that all three fields are numeric, then applies the range rules in TimeStepOK. It
    ''' shows one message box on the first failing group.
    ''' </summary>
    Private Function CheckInput() As Boolean
        If Not (IsNumeric(txtStartTiemStep.Text.Trim) And IsNumeric(txtIterations.Text.Trim) And IsNumeric(txtInterval.Text.Trim)) Then
            MessageBox.Show(GetStringResource("SimpleDEEIsNumericError"), GetStringResource("GenerateDistEvent"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        ElseIf Not TimeStepOK() Then
            Return False
        Else
            Return True
        End If


    End Function

    ''' <summary>
    ''' Requires interval &gt; 0, start step &gt;= 0 and iterations &gt; 0. Start step 0 passes. On
    ''' failure it returns False through the function name after showing the error.
    ''' </summary>
    Private Function TimeStepOK() As Boolean
        If (CType(Me.txtInterval.Text, Short) <= 0) Or (CType(Me.txtStartTiemStep.Text, Short) < 0) Or (CType(Me.txtIterations.Text, Short) <= 0) Then
            TimeStepOK = False
            MessageBox.Show(GetStringResource("SimpleDEETimeStepZeroError"), GetStringResource("GenerateDistEvent"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Return True
        End If
    End Function

	''' <summary>
	''' Writes the transition rule option for OptionID, named after the FROM set and covering ages 1
	''' to the largest EndingAge in the age class table. It also links that option to the
	''' disturbance type's SPU group scenario and the FROM forest type.
	''' </summary>
	Private Sub CreateTROptionsAndSPUGrpTRLookup()
        SPUGroupTRScenarioID = GeneratedDataset.SPUGroupTRScenarioForm.GetSPUGrpTRIDByDistType(distTypeID)
        Dim ageMin As Short = 1
        ' Example: if age classes end at 20, 40 and 100, the age window is 1 to 100 for both pairs
        ' of limits.
        Dim ageMax As Short = GeneratedDataset.Utilities.GetColumnMaxValue(GeneratedDataset.AgeClassForm.Table, "EndingAge")
        Dim distOptionName As String = "Disturbance on " & classifierSetStringFROM
        ' will add one row to the table TransitionRuleOptions
        GeneratedDataSetWrapper.TransitionRuleOptionsForm.AddRow(OptionID, distOptionName, ageMin, ageMax, ageMin, ageMax)

        ' to add transition rules, rows in SPUGroupTransitionRuleLookup need to be written using:
        GeneratedDataSetWrapper.SPUGroupTRScenarioLookupForm.AddRow(SPUGroupTRScenarioID, fromForestTypeID, OptionID, _
                          ageMin, ageMax, ageMin, ageMax)
	End Sub


	''' <summary>
	''' Links OptionID to the TO forest type with probability 1, regeneration delay 1 and age class
	''' 1, so the disturbed stand moves fully to the chosen type.
	''' </summary>
	Private Sub CreateTransitionRuleOptionsLookup()
		Dim dummyregenDelayMin, dummyAgeClassID As Integer
		Dim mdlID As Boolean
		Dim dummyTransitionProbability As Double = 1
		Dim dummyDefaultYield As Integer = 0
		Dim dummyMaximumEstablishment As Integer = -1

		dummyregenDelayMin = 1
		dummyAgeClassID = 1

        mdlID = GeneratedDataSetWrapper.TransitionRuleOptionsLookupForm.AddRow(OptionID, dummyregenDelayMin, toForestTypeID, dummyAgeClassID, dummyTransitionProbability, dummyDefaultYield, dummyMaximumEstablishment _
                                                    )
    End Sub

    ''' <summary>
    ''' Writes one disturbance event for the current stand and batch, then makes sure a run
    ''' disturbance scenario lookup row exists for the default key, this disturbance type and the
    ''' new SPU.
    ''' </summary>
    Private Sub CreateDisturbanceEvents()
        Dim dummyDisturbanceDetectionRate As Single = 100
        Dim dummyGHGVolumeScenarioID As Integer = 1
        Dim dummyReforestationClassID As Integer = 1
        Dim dummyMgmtReforestID As Integer = 1
        Dim dummySalvageVolume As Single = 0
        Dim dummySalvageArea As Single = 0
        Dim dummyRunStntDstTypeScnID As Integer = -1
        Dim dummyIsDistURB As Boolean
        ' The disturbance group is resolved from the disturbance type and passed into the event
        ' row.
        Dim distGrpID As Short = GeneratedDataset.DisturbanceGroupScenarioForm.GetDisturbanceGroupAssumptionIDByDistType(distTypeID)

        dummyIsDistURB = False

        Dim distGrp As GeneratedDataset.DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow = _
                GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(distGrpID)

        ' These are reloaded from the text boxes because an earlier
        ' FillInternalTableAccordingtoSelectedStand call in the all-stands loop leaves iterations
        ' at 0 and startStep advanced.
        iterations = CType(Me.txtIterations.Text, Short)
        startStep = CType(Me.txtStartTiemStep.Text, Short)

        GeneratedDataSetWrapper.DisturbanceEventForm.AddRow(DisturbanceEventID, distGrpID, distArea, startStep, _
                        interval, iterations, dummyGHGVolumeScenarioID, dummyDisturbanceDetectionRate, _
                        dummyReforestationClassID, dummyMgmtReforestID, dummySalvageVolume, dummySalvageArea, _
                        fromForestTypeID, dummyRunStntDstTypeScnID, OptionID, dummyIsDistURB)

        ' write a row in runDistScenarioLookupTable, iff this is a pair NOT EXIST ALAREADY
        ' the key pair is SPUID and DistTypeID
        Dim rs As DataRow() = GeneratedDataset.RunDisturbanceScenarioLookupForm.Table.Select _
         ("RunDisturbanceScenarioID = " & CInt(Util.DEFAULT_KEY) & "AND DistTypeID = " & distTypeID.ToString & " AND SPUID = " & ProjectRecords.newSPUID)
        ' Only the first event for a type and SPU adds the lookup row. Later events find it and
        ' skip the add.
        If rs.Length = 0 Then
            ' does not exist, add enry to 
            ' add only ONE row even because current DEFAULT_KEY would the SAME
            GeneratedDataSetWrapper.RunDisturbanceScenarioLookupForm.AddRow(distTypeID, distGrpID, CInt(Util.DEFAULT_KEY), ProjectRecords.newSPUID, True, True)
        End If
    End Sub

	''' <summary>
	''' Reloads the summary query and rebinds dgReview with localized headers. It runs each time the
	''' preview tab opens and after UpdateInternalTabel.
	''' </summary>
	Private Sub InitPreviewNew()
        GeneratedDataset.QryDistEventsAndTransitionsSummaryForm.GetInstance.LoadDataSet()
        dgReview.DataSource = GeneratedDataset.QryDistEventsAndTransitionsSummaryForm.Table
		dgReview.TableStyles.Clear()
		Dim dgReviewStyle As New System.Windows.Forms.DataGridTableStyle
		dgReviewStyle.DataGrid = dgReview
		dgReview.TableStyles.Add(dgReviewStyle)
        dgReviewStyle.MappingName = GeneratedDataset.QryDistEventsAndTransitionsSummaryForm.Table.TableName

        ' Renamed columns in the queries and the dgreview
        dgReviewStyle.GridColumnStyles("DisturbanceEventID").HeaderText = GetStringResource("SLPCdgReviewDistEventIDColumnHeader")
        dgReviewStyle.GridColumnStyles("TimeStep").HeaderText = GetStringResource("SLPCdgReviewTimeStepColumnHeader")
        dgReviewStyle.GridColumnStyles("Disturbance Type").HeaderText = GetStringResource("SLPCdgReviewDistTypeColumnHeader")
        dgReviewStyle.GridColumnStyles("Area to Disturb").HeaderText = GetStringResource("SLPCdgReviewAreaColumnHeader")
        dgReviewStyle.GridColumnStyles("FROM").HeaderText = GetStringResource("SLPCdgReviewFromColumnHeader")
        dgReviewStyle.GridColumnStyles("TO").HeaderText = GetStringResource("SLPCdgReviewToColumnHeader")

    End Sub

    ''' <summary>
    ''' Deletes every selected grid row that is a scheduled event, both from the view and from the
    ''' disturbance event data, then saves and refreshes once for the whole batch.
    ''' </summary>
    Private Sub DeleteDistEvent()
        Dim selRowIdx As Integer = dgStandFrom.CurrentRowIndex
        ' Row 0 of a stand's view is its inventory row, which cannot be deleted, so the method
        ' stops when it is current.
        If selRowIdx = 0 Then
            MessageBox.Show(GetStringResource("NoDistForInitialStand"), GetStringResource("DeleteDistEvent"), MessageBoxButtons.OK, _
             MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' load the selected row index into array
        Dim aryLst As New ArrayList
        Dim selDistEventID As Integer

        If MessageBox.Show(GetStringResource("ConfirmToDeleteDist"), GetStringResource("DeleteDistEvent"), MessageBoxButtons.YesNo, _
                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            selDistEventID = 0

            ' allow multiple row deleting
            Dim i As Integer
            ' Starts at 1 to skip the inventory row, and keeps only rows whose DisturbanceEventID
            ' is not -1.
            For i = 1 To dvStand.Count - 1
                If dgStandFrom.IsSelected(i) AndAlso CInt(dvStand(i).Row.Item("DisturbanceEventID")) <> -1 Then
                    aryLst.Add(i)

                End If
            Next

            Dim cnt As Integer
            Dim actualRowIdx As Integer
            For cnt = 0 To aryLst.Count - 1 Step 1
                ' Indexes stay in ascending order, so each index still points at the intended row
                ' after the earlier deletions.
                actualRowIdx = CInt(aryLst(cnt))
                selDistEventID = CInt(dvStand(actualRowIdx).Row.Item("DisturbanceEventID"))
                dvStand.Delete(actualRowIdx)
                GeneratedDataSetWrapper.DisturbanceEventForm.DeleteRow(selDistEventID, False)

                ' all the remaining rows move up by one after deletion
                Dim j As Integer
                For j = 0 To aryLst.Count - 1 Step 1
                    ' Example: selected rows 2 and 4. After row 2 is deleted, the list becomes 1
                    ' and 3, and index 3 is the original row 4.
                    aryLst(j) = aryLst(j) - 1
                Next


            Next
            ' update it with entire table now to do a BATCH update
            GeneratedDataset.DisturbanceEventForm.GetInstance.UpdateDataSet()
            ' Saved in one UpdateDataSet call after the loop, not once per row.
            GeneratedDataset.RefreshAll.RefreshViews()
        End If
    End Sub

#End Region

    Private Sub SetToolTips()
        SetToolTip(tips, cbStand, GetStringResource("tipSelectTarget"))
        SetToolTip(tips, btnAdd, GetStringResource("tipGenerateDistEvents"))
        SetToolTip(tips, btnDeleteEvent, GetStringResource("tipDeleteDistEvents"))
        SetToolTip(tips, txtStartTiemStep, GetStringResource("tipStartTimeStep"))
        SetToolTip(tips, txtInterval, GetStringResource("tipInterval"))
        SetToolTip(tips, txtIterations, GetStringResource("tipIterations"))
        SetToolTip(tips, btnNextStep5, GetStringResource("tipNextStep"))
        SetToolTip(tips, btnCancel, GetStringResource("tipCancelStep"))
    End Sub

    ''' <summary>
    ''' Making the last row current and selected is what btnAdd_Click uses as the default FROM row,
    ''' which is the stand's latest scheduled state.
    ''' </summary>
    Private Sub DefaultSelectLastRow()
        If dvStand.Count > 0 Then
            dgStandFrom.CurrentRowIndex = dvStand.Count - 1
            dgStandFrom.Select(dgStandFrom.CurrentRowIndex)
        End If
    End Sub

#Region "Control Event Handlers"

	''' <summary>
	''' Filters the view to the chosen stand, or shows every row for "All Stands".
	''' UpdateInternalTabel and btnAdd_Click set SelectedIndex to -1 and back to force this handler
	''' to run again.
	''' </summary>
	Private Sub cbStand_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbStand.SelectedIndexChanged

        If (IsNothing(dvStand)) Then
            dvStand = New DataView(dtStandFrom)
        End If

        'Controls to avoid problem of calling back when populating cbStand
        If cbStand.Text <> allStandStr Then
            Dim stdClfrName As String = GetStringResource("SLPCStandClassifierName")
            ' Changing RowFilter on the already bound view updates the grid without rebinding it.
            dvStand.RowFilter = "[" & stdClfrName & "] = '" & cbStand.Text & "'"
            DefaultSelectLastRow()
        Else
            ' A new unfiltered view is bound, because the existing view may still carry a stand
            ' filter.
            dvStand = New DataView(dtStandFrom)
            dgStandFrom.DataSource = dvStand
        End If

	End Sub

	Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
		' Tab 1 is the review tab. Its data is reloaded on each visit so it reflects the latest
		' events.
		If TabControl1.SelectedIndex = 1 Then
			InitPreviewNew()
		End If
	End Sub

	Private Sub dgStandFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgStandFrom.KeyDown
		If e.KeyCode = Keys.Delete Then
			DeleteDistEvent()
		End If
	End Sub

	''' <summary>
	''' Clicking a cell selects its whole row, so a row can be picked with one click.
	''' </summary>
	Private Sub dgReview_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgReview.MouseUp
		Dim hit As System.Windows.Forms.DataGrid.HitTestInfo
		Dim p As New Point(e.X, e.Y)
		hit = dgReview.HitTest(p)
		If hit.Type = DataGrid.HitTestType.Cell Then
			dgReview.CurrentCell = New DataGridCell(hit.Row, hit.Column)
			dgReview.Select(hit.Row)
		End If

	End Sub

	''' <summary>
	''' Selecting the whole row on click is what DeleteDistEvent checks with IsSelected.
	''' </summary>
	Private Sub dgStandFrom_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgStandFrom.MouseUp
		Dim hit As System.Windows.Forms.DataGrid.HitTestInfo
		Dim p As New Point(e.X, e.Y)
		hit = dgStandFrom.HitTest(p)
		If hit.Type = DataGrid.HitTestType.Cell Then
			dgStandFrom.CurrentCell = New DataGridCell(hit.Row, hit.Column)
			dgStandFrom.Select(hit.Row)
		End If

	End Sub

    ''' <summary>
    ''' Schedules the dialog's disturbance on the chosen stand, or on every stand in turn. For each
    ''' stand it writes dataset rows, then appends the matching grid rows.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If cbStand.Text = allStandStr Then
            If MessageBox.Show(GetStringResource("ConfirmScheduleAllStands"), GetStringResource("ScheduleDistEvent"), MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.No Then

                Exit Sub
            End If
        End If

        If stepInBackStatus Then
            stepInBackStatus = False
        End If

        ' Row 0 is the original inventory state. When later states exist, disturbing row 0 again
        ' needs confirmation.
        If cbStand.Text <> allStandStr And dgStandFrom.CurrentRowIndex = 0 And dvStand.Count > 1 Then
            If MessageBox.Show(GetStringResource("ConfirmToDistOriginalStand"), GetStringResource("ScheduleDistEvent"), MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Me.Cursor = Cursors.WaitCursor

        If CheckInput() = True Then
            ' A result of 0 stops the add and restores the cursor before anything is written.
            If IsForestTypeValid(ucForestType.selFT) = 0 Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            SetVariables()
            Dim classifierSetString As String() = Nothing
            Dim invntryRowIndex As Integer
            Dim toStndIndex As Integer

            ' Single-stand path: the inventory ID is the combo index + 1, so "Stand 3" at index 2
            ' is ID 3. The FROM type is read from the current grid row. The TO string is the
            ' chooser's value with its first part replaced by the stand name, so "x,b,c" becomes
            ' "<stand value> 3,b,c".
            If cbStand.Text <> allStandStr Then
                ' A new option ID per stand keeps every batch's transition rule separate.
                OptionID = CShort(GeneratedDataset.Utilities.GetNextIndex(GeneratedDataset.TransitionRuleOptionsForm.Table))
                ' index starts with 0 but row number starts normally with 1
                invntryRowIndex = cbStand.SelectedIndex + 1
                distArea = GeneratedDataset.InventoryForm.Table.FindByInventoryID(invntryRowIndex).Area
                standAge = GeneratedDataset.InventoryForm.Table.FindByInventoryID(invntryRowIndex).Age

                'Gets the classifier set column
                If Me.dgStandFrom.CurrentRowIndex = -1 Then
                    Me.dgStandFrom.CurrentRowIndex = 0
                    Me.dgStandFrom.Select(0)
                End If
                ' Disturbing a later row, rather than row 0, chains events: the FROM type becomes
                ' the TO type of an earlier batch.
                fromForestTypeID = CInt(dvStand(dgStandFrom.CurrentRowIndex)("ForestTypeID"))
                ' searching the classifierSetString and select its id in classifierSets master table from datasets
                classifierSetStringFROM = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(fromForestTypeID).Name
                ' FROMstring + TO stand String
                classifierSetString = ucForestType.selFT.Trim.Split(CType(",", Char()))
                'Replaces original string with current in view grid only...better
                classifierSetString(0) = cbStand.Text

                'Puts toForestType into parts array...parse out from name
                classifierSetStringTO = String.Join(",", classifierSetString)

                'Updates the Class Sets table and gets adjustment for forestTypeID
                toForestTypeID = UpdateClassifierSets(classifierSetStringTO)

                'writes transition option
                CreateTROptionsAndSPUGrpTRLookup()
                'write TransitionRuleOptionsLookup
                CreateTransitionRuleOptionsLookup()

                'writes the disturbance events
                CreateDisturbanceEvents()

                ' Must run after CreateDisturbanceEvents, which reloads iterations and startStep
                ' that this call then uses up.
                FillInternalTableAccordingtoSelectedStand()
            Else
                ' Each stand gets its own option, TO set, lookups, event and grid rows, built the
                ' same way as the single-stand path.
                For toStndIndex = 1 To ProjectRecords.standNumbers
                    OptionID = CShort(GeneratedDataset.Utilities.GetNextIndex(GeneratedDataset.TransitionRuleOptionsForm.Table))
                    invntryRowIndex = toStndIndex
                    distArea = GeneratedDataset.InventoryForm.Table.FindByInventoryID(invntryRowIndex).Area
                    standAge = GeneratedDataset.InventoryForm.Table.FindByInventoryID(invntryRowIndex).Age

                    ' filter the view on the current stand
                    Dim toStdRowStr As String = GetStringResource("SLPCStandClassifierName")
                    ' The view is filtered to this stand so that its last row, the stand's latest
                    ' state, serves as the FROM row.
                    dvStand.RowFilter = "[" & toStdRowStr & "] = '" & GetStringResource("SLPCStandClassifierValue") & " " & toStndIndex & "'"

                    'Gets the classifier set column
                    ' for multiple, all should write a from the last one...
                    ' so use something else to index it, such as toStndIndex
                    Dim rowIdx As Integer = dvStand.Count - 1
                    ' The guard keeps the index at 0 when the filter matches no rows.
                    If rowIdx = -1 Then
                        rowIdx = 0
                    End If
                    fromForestTypeID = CInt(dvStand(rowIdx)("ForestTypeID"))
                    ' searching the classifierSetString and select its id in classifierSets master table from datasets
                    classifierSetStringFROM = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(fromForestTypeID).Name

                    ' FROMstring + TO stand String
                    classifierSetString = ucForestType.selFT.Trim.Split(CType(",", Char()))
                    'Replaces original string with current in view grid only...better
                    classifierSetString(0) = GetStringResource("SLPCStandClassifierValue") & " " & toStndIndex

                    'Puts toForestType into parts array...parse out from name
                    classifierSetStringTO = String.Join(",", classifierSetString)

                    'Updates the Class Sets table and gets adjustment for forestTypeID
                    toForestTypeID = UpdateClassifierSets(classifierSetStringTO)

                    'writes transition option
                    CreateTROptionsAndSPUGrpTRLookup()

                    'write TransitionRuleOptionsLookup
                    CreateTransitionRuleOptionsLookup()

                    'writes the disturbance events
                    CreateDisturbanceEvents()

                    FillInternalTableAccordingtoSelectedStand()
                Next toStndIndex
                ' Disposed only after the whole loop, once every stand's lookup row has been
                ' written.
                GeneratedDataset.RunDisturbanceScenarioLookupForm.DisposeFrm()
            End If
            GeneratedDataset.RefreshAll.RefreshViews()
            ' From here on, Next no longer asks for confirmation.
            distEventGenerated = True
            DefaultSelectLastRow()
            If cbStand.Text = allStandStr Then
                ' The loop left a single-stand filter on dvStand. Moving to -1 and back to "All
                ' Stands" refires the handler, which rebinds an unfiltered view.
                cbStand.SelectedIndex = -1
                cbStand.SelectedIndex = cbStand.Items.Count - 1
            End If
        End If
        Me.Cursor = Cursors.Default

	End Sub

	Private Sub btnDeleteEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteEvent.Click
		DeleteDistEvent()
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		RaiseEvent EventCancelClicked(sender, e)

	End Sub

	''' <summary>
	''' Marks the step as not done and as stepped back, hides the form and clears the review binding
	''' before notifying the host.
	''' </summary>
	Private Sub btnBackStep5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBackStep5.Click
		'-----------------------------------------------------------------------
		'If lost all info on backward, set step5Done to false....done in frmMain
		'-----------------------------------------------------------------------
		step5Done = False

		Me.Visible = False

		stepInBackStatus = True

		dgReview.DataSource = Nothing

		RaiseEvent EventBackClicked(sender, e)

	End Sub

	Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNextStep5.Click
		If Not distEventGenerated Then
			If MessageBox.Show(GetStringResource("NoDistEventScheduled"), GetStringResource("ScheduleDistEvent"), MessageBoxButtons.YesNo, _
				MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.No Then
				Exit Sub
			Else
				' Without scheduled events, a run disturbance scenario lookup row with fixed IDs
				' of 1 is still added before moving on.
				GeneratedDataSetWrapper.RunDisturbanceScenarioLookupForm.AddRow(1, 1, 1, 1, True, True)
			End If
		End If

		step5Done = True
		Me.Visible = False

		RaiseEvent EventNextClicked(sender, e)
	End Sub

#End Region

    ''' <summary>
    ''' Runs when the wizard reaches this step with a fresh dataset. It rebinds the disturbance
    ''' types, then rebuilds or prunes the internal table and resets the grid, the stand selection
    ''' and the preview.
    ''' </summary>
    Public Sub UpdateInternalTabel()
        ' do initial update after dataset is available
        ' --------------------------------------------
        cbDistTYpe.DataSource = GeneratedDataset.DisturbanceTypeForm.Table
        cbDistTYpe.DisplayMember = "DistTypeName"
        cbDistTYpe.ValueMember = "DistTypeID"

        If DisposeAllOldToCreateNew = True Then
            ucForestType = New ucFTC.clucFTC
            ucForestType.SetGridCaptionText(GetStringResource("PostDistForestType"))
            ' The first control in the panel is taken to be the old chooser; it is removed before
            ' the new one is added.
            pnlToForestType.Controls.RemoveAt(0)
            pnlToForestType.Controls.Add(ucForestType)
            ucForestType.Dock = DockStyle.Fill

            'Initializes the internal table with stand level contents
            BuildInternalStandFromTableSchema()
            InitFillInternalStandFromTable(1, ProjectRecords.standNumbers)

            DisposeAllOldToCreateNew = False
        Else
            ' Keeps scheduled rows that are still valid, dropping only those step 4 or the
            ' classifier sets no longer support.
            PartialUpdateInternalTable()
        End If
        ' Unbinding first lets the grid take the new view cleanly.
        dgStandFrom.DataSource = Nothing
        dvStand = New DataView(dtStandFrom)
        dgStandFrom.DataSource = dvStand
        ' Setting -1 then 0 forces cbStand_SelectedIndexChanged to fire, even when stand 1 was
        ' already selected, so the new view gets its stand filter.
        cbStand.SelectedIndex = -1
        cbStand.SelectedIndex = 0
        InitPreviewNew()
    End Sub

    ''' <summary>
    ''' Rebuilds the stand list after the stand count changes. It keeps "All Stands" last and
    ''' refreshes the total steps label.
    ''' </summary>
    Public Sub UpdateStandNumbers()
        If cbStand.Items.Count > 0 Then
            cbStand.Items.Clear()

        End If

        Dim standName As String
        For idCounter As Integer = 1 To ProjectRecords.standNumbers
            standName = GetStringResource("SLPCStandClassifierValue") & " " & idCounter
            cbStand.Items.Add(standName)
        Next
        cbStand.Items.Add(allStandStr)

        lblTotalSteps.Text = CStr(ProjectRecords.runTimeSteps)
    End Sub

#Region "Validation Events"

    ''' <summary>
    ''' Flags a start step above the run's total steps. For example, with 100 total steps, "120"
    ''' shows the error. Non-numeric text leaves startStepNum at 0, so no error is shown.
    ''' </summary>
    Private Sub txtStartTiemStep_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartTiemStep.TextChanged
        Dim startStepNum As Int16
        If okToHandleIndexChanges Then 'means initialization complete and ok to handle events
            If Not IsNothing(txtStartTiemStep.Text) AndAlso IsNumeric(txtStartTiemStep.Text) Then
                startStepNum = CShort(txtStartTiemStep.Text)
            End If
            If startStepNum > ProjectRecords.runTimeSteps Then
                err.SetError(txtStartTiemStep, "Start step should be within total steps of " & CStr(ProjectRecords.runTimeSteps))
            Else : err.SetError(txtStartTiemStep, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks non-numeric or negative text, and clears the mark for empty text. e.Cancel is never
    ''' set, so focus can still leave; CheckInput enforces the rules when Add is pressed.
    ''' </summary>
    Private Sub txtIterations_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtIterations.Validating
        Dim output As String = txtIterations.Text.Trim
        If Len(output) > 0 Then

            If Not IsNumeric(output) Then
                err.SetError(txtIterations, GetStringResource("NumericOnly"))
            ElseIf CDbl(output) < 0 Then
                err.SetError(txtIterations, GetStringResource("IDPositive"))
            Else
                err.SetError(txtIterations, "")
            End If
        Else
            err.SetError(txtIterations, "")
        End If

    End Sub

    ''' <summary>
    ''' Same checks as for iterations. Start step 0 passes here and in TimeStepOK.
    ''' </summary>
    Private Sub txtStartTiemStep_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtStartTiemStep.Validating
        Dim output As String = txtStartTiemStep.Text.Trim
        If Len(output) > 0 Then

            If Not IsNumeric(output) Then
                err.SetError(txtStartTiemStep, GetStringResource("NumericOnly"))
            ElseIf CDbl(output) < 0 Then
                err.SetError(txtStartTiemStep, GetStringResource("IDPositive"))
            Else
                err.SetError(txtStartTiemStep, "")
            End If
        Else
            err.SetError(txtStartTiemStep, "")
        End If
    End Sub

    ''' <summary>
    ''' Only negative values are flagged here. An interval of 0 is rejected later by TimeStepOK.
    ''' </summary>
    Private Sub txtInterval_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtInterval.Validating
        Dim output As String = txtInterval.Text.Trim
        If Len(output) > 0 Then

            If Not IsNumeric(output) Then
                err.SetError(txtInterval, GetStringResource("NumericOnly"))
            ElseIf CDbl(output) < 0 Then
                err.SetError(txtInterval, GetStringResource("IDPositive"))
            Else
                err.SetError(txtInterval, "")
            End If
        Else
            err.SetError(txtInterval, "")
        End If

    End Sub

    Private Sub pnlReview_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlReview.Paint

    End Sub
#End Region

End Class
