' Lists disturbance events in a grid, limited to the disturbance group scenario IDs held by
' ctrGraphSummary and sorted by time step, and shows the chosen event's eligibility criteria and
' transition rule options beside it. A mouse click on the grid selects a row, and its criteria and
' option IDs drive the two side panels. The buttons open forms for adding or editing events, and
' delete removes the selected events from the dataset and saves. The shared view field maps grid
' row indexes to data rows, so it is built at construction and rebuilt by UpdateDistEventView.
' When the event editor raises DistEventChanged, the grid is rebuilt and DistEventChangedDone is
' raised.
Option Explicit On
Option Strict On
Imports StringUtilities
Imports Logger
Imports System.text
Imports System.Data

Public Class ucDEventsSummary

	''' <summary>
	''' Grid row indexes are positions in this view, so every handler reads the selected row through
	''' it; DisplaySummary replaces it on each refresh.
	''' </summary>
	Private dvDistEventSummaryByDistGrpAssumptionID As DataView
	''' <summary>
	''' Declared WithEvents so the editor's DistEventChanged reaches
	''' UpdateDistEventViewForAddingOrEditing; it holds only the most recently opened editor.
	''' </summary>
	Friend WithEvents frmDistEditor As frmIndividualDistEventEditor
	''' <summary>
	''' Raised with True after the grid has been rebuilt following an editor change.
	''' </summary>
	Event DistEventChangedDone(ByVal changed As Boolean)

	Sub New()
		MyBase.New()

		' Initializes the current UI culture in this thread to the 
		' specific culture for the main form.
		System.Threading.Thread.CurrentThread.CurrentUICulture = ci

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

		UpdateDistEventView()

	End Sub


	Private Sub dgdisturbanceeventssummary_mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDisturbanceEventsSummary.MouseUp
		Try
			Dim intCriteriaID As Integer
			Dim intOptionID As Integer
			Dim hti As System.Windows.Forms.DataGrid.HitTestInfo

			' A click on a cell or row header selects that row, while a click elsewhere keeps the
			' existing selection, and the code below reads CurrentRowIndex in either case.
			hti = dgDisturbanceEventsSummary.HitTest(e.X, e.Y)

			If hti.Type = DataGrid.HitTestType.Cell OrElse hti.Type = DataGrid.HitTestType.RowHeader Then
				dgDisturbanceEventsSummary.Select(hti.Row)
			End If

			' If CurrentRowIndex is -1 or past the end of the view, this read throws, the catch
			' only logs, and both side panels keep their old contents.
			Dim DistEventID As Integer = CInt(dvDistEventSummaryByDistGrpAssumptionID(dgDisturbanceEventsSummary.CurrentRowIndex).Row.Item("disturbanceeventid"))
			intCriteriaID = CInt(dvDistEventSummaryByDistGrpAssumptionID(dgDisturbanceEventsSummary.CurrentRowIndex).Row.Item("criteriaid"))
			intOptionID = CInt(dvDistEventSummaryByDistGrpAssumptionID(dgDisturbanceEventsSummary.CurrentRowIndex).Row.Item("optionid"))
			UpdateDisplayedEligibilityCriteria(intCriteriaID)
			UpdateDisplayedTransitionRules(intOptionID)

		Catch ex As Exception
			Log.WriteLine(ex.ToString, EnumModule.LogIcons.Err)
		End Try

	End Sub
	Private Sub btnAddNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
		AddNewDisturbanceEvent()
	End Sub

	Private Sub btnEditSelectedEvent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditSelectedEvent.Click
		EditSelectedEvent()
	End Sub
	Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
		DeleteSelectedEvent()
	End Sub

	Private Sub dgDisturbanceEventsSummary_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDisturbanceEventsSummary.KeyDown
		' The Delete key uses the same confirmation prompt as the delete button.
		If e.KeyCode = Keys.Delete Then DeleteSelectedEvent()
	End Sub

	Private Sub DisplaySummary()
		Try

            ' The new view shows only current rows, sorted ascending on the "Time Step" column.
            ' The ID columns are marked Hidden but stay in the table, so the handlers can still
            ' read them.
            dvDistEventSummaryByDistGrpAssumptionID = New DataView(GeneratedDataset.QryDisturbanceEventsEditorSummaryForm.Table, _
                     "", "Time Step ASC", DataViewRowState.CurrentRows)
			dvDistEventSummaryByDistGrpAssumptionID.Table.Columns("DisturbanceEventID").ColumnMapping = Data.MappingType.Hidden
            dvDistEventSummaryByDistGrpAssumptionID.Table.Columns("DisturbanceGroupScenarioID").ColumnMapping = Data.MappingType.Hidden
			dvDistEventSummaryByDistGrpAssumptionID.Table.Columns("CriteriaID").ColumnMapping = Data.MappingType.Hidden
			dvDistEventSummaryByDistGrpAssumptionID.Table.Columns("OptionID").ColumnMapping = Data.MappingType.Hidden
            ' The filter string is built from the scenario IDs in ctrGraphSummary, so the grid
            ' shows events of those scenarios only.
            dvDistEventSummaryByDistGrpAssumptionID.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("DisturbanceGroupScenarioID", ctrGraphSummary.DisturbanceGroupScenarioIDs)
			dgDisturbanceEventsSummary.DataSource = dvDistEventSummaryByDistGrpAssumptionID
			SetTableStyleForOptionClassifiers()

		Catch ex As Exception
			Log.WriteLine(ex.ToString, EnumModule.LogIcons.Err)
		End Try
	End Sub

	Private Sub SetTableStyleForOptionClassifiers()
		Try
			' Clearing first stops repeated refreshes from adding a second style with the same
			' mapping name.
			dgDisturbanceEventsSummary.TableStyles.Clear()
			Dim gridTableStyles As New DataGridTableStyle
			With gridTableStyles
				.AlternatingBackColor = Color.GhostWhite
				.GridLineColor = Color.LightBlue
				.HeaderFont = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
				.SelectionBackColor = Color.Teal
				.SelectionForeColor = Color.PaleGreen
				' The style applies only when this matches the name of the bound table.
				.MappingName = GeneratedDataset.QryDisturbanceEventsEditorSummaryForm.Table.TableName
				.PreferredColumnWidth = 150
			End With

            Dim noteStyle As New DataGridTextBoxColumn
			With noteStyle
                .HeaderText = GetStringResource("ucDEENameColumnHeader")
                ' Each column style binds by MappingName to a summary-table column name, spaces
                ' included, and only these six columns appear, in the order given to AddRange.
                .MappingName = "Area to Disturb"
			End With

			Dim distNameStyle As New DataGridTextBoxColumn
			With distNameStyle
				.HeaderText = GetStringResource("ucDEEDisturbanceGroupColumnHeader")
				.MappingName = "Disturbance Group Assumption"

			End With

			Dim distTypeStyle As New DataGridTextBoxColumn
			With distTypeStyle
				.HeaderText = GetStringResource("ucDEEDisturbanceTypeColumnHeader")
				.MappingName = "Disturbance Type Name"
			End With

			Dim forestTStyle As New DataGridTextBoxColumn
			With forestTStyle
				.HeaderText = GetStringResource("ucDEEForestTypeColumnHeader")
				.MappingName = "Forest Type"

			End With
			Dim locationStyle As New DataGridTextBoxColumn
			With locationStyle
				.HeaderText = GetStringResource("ucDEELocationColumnHeader")
				.MappingName = "Location"
			End With
			Dim timeStepStyle As New DataGridTextBoxColumn
            With timeStepStyle
                .HeaderText = GetStringResource("ucDEETimeStepColumnHeader")
                .MappingName = "Time Step"
            End With

            gridTableStyles.GridColumnStyles.AddRange(New DataGridColumnStyle() {noteStyle, distNameStyle, distTypeStyle, forestTStyle, locationStyle, timeStepStyle})
			dgDisturbanceEventsSummary.TableStyles.Add(gridTableStyles)
		Catch ex As Exception
		End Try

	End Sub

	Sub AddNewDisturbanceEvent()
		Try
			Dim shtDistGrpSID As Short

			' With no valid current row (-1, or an index beyond the view), the rules form opens
			' for the first scenario ID in ctrGraphSummary. An empty ID list makes index 0 throw,
			' and that is logged.
			If dgDisturbanceEventsSummary.CurrentRowIndex = -1 OrElse dgDisturbanceEventsSummary.CurrentRowIndex >= dvDistEventSummaryByDistGrpAssumptionID.Count Then

				shtDistGrpSID = CShort(ctrGraphSummary.DisturbanceGroupScenarioIDs(0))
				Dim frmDistRules As New frmDisturbanceRules(shtDistGrpSID)
				frmDistRules.Show()
			Else

				' CShort throws for IDs outside -32768 to 32767, and the catch logs it, so no form
				' opens.
				shtDistGrpSID = CShort(dvDistEventSummaryByDistGrpAssumptionID(dgDisturbanceEventsSummary.CurrentRowIndex)("DisturbanceGroupScenarioID"))
				frmDistEditor = New frmIndividualDistEventEditor(shtDistGrpSID)
				frmDistEditor.Show()

			End If

		Catch ex As Exception
			Log.WriteLine(ex.ToString, EnumModule.LogIcons.Err)
		End Try

	End Sub

	Sub EditSelectedEvent()
		Try
			Dim shtDistGrpSID As Short

			' The fallback is the same as for adding, but with a valid row the editor is built
			' from the event ID rather than the scenario ID.
			If dgDisturbanceEventsSummary.CurrentRowIndex = -1 OrElse dgDisturbanceEventsSummary.CurrentRowIndex >= dvDistEventSummaryByDistGrpAssumptionID.Count Then

                shtDistGrpSID = CShort(ctrGraphSummary.DisturbanceGroupScenarioIDs(0))
				Dim frmDistRules As New frmDisturbanceRules(shtDistGrpSID)
				frmDistRules.Show()
			Else
				Dim intDistEventID As Integer = CInt(dvDistEventSummaryByDistGrpAssumptionID(dgDisturbanceEventsSummary.CurrentRowIndex)("DisturbanceEventID"))
				frmDistEditor = New frmIndividualDistEventEditor(intDistEventID)
				frmDistEditor.Show()
			End If

		Catch ex As Exception
			Log.WriteLine(ex.ToString, EnumModule.LogIcons.Err)
		End Try

	End Sub

	Private Sub UpdateDistEventViewForAddingOrEditing() Handles frmDistEditor.DistEventChanged
		' The refresh comes before the event, so listeners see the rebuilt grid.
		UpdateDistEventView()
		RaiseEvent DistEventChangedDone(True)

	End Sub
#Region " DisturbanceEvents "

	Private Sub UpdateDisplayedEligibilityCriteria(ByVal criteriaID As Integer)
		Try
			'update criteria id
			Dim dvDisturbanceEventsAndCriteria As DataView
			' Each lookup row for this criteria set has a type ID that picks which text box shows
			' its CRValue.
			dvDisturbanceEventsAndCriteria = New DataView(GeneratedDataset.DisturbanceEventCriteriaLookupForm.Table)
			dvDisturbanceEventsAndCriteria.RowFilter = "CriteriaID = " & criteriaID

			' If FindByCriteriaID finds nothing, .Description throws before the boxes are cleared,
			' so they keep the previous event's values.
			Me.lblCriteriaID.Text = GetStringResource("ucDEECriteria") & " " + GeneratedDataset.DisturbanceEventCriteriaForm.Table.FindByCriteriaID(criteriaID).Description
			'update values
			Me.txtMinTotalBiomassCarbon.Text = String.Empty
			' Clearing before the loop makes a bound that is missing from the lookup show blank
			' instead of a stale value.
			Me.txtMaxTotalBiomassCarbon.Text = String.Empty
			Me.txtMinMerchSWCarbon.Text = String.Empty
			Me.txtMaxMerchSWCarbon.Text = String.Empty
			Me.txtMinMerchHWCarbon.Text = String.Empty
			Me.txtMaxMerchHWCarbon.Text = String.Empty
			Me.txtMinAgeClass.Text = String.Empty
			Me.txtMaxAgeClass.Text = String.Empty
			Dim drv As DataRowView
			For Each drv In dvDisturbanceEventsAndCriteria
				' Types 1 to 6 are min/max pairs for three carbon measures, and 17 and 18 are the
				' age class range. Other type IDs are ignored, and if two rows share a type the
				' later row wins.
				Select Case CInt(drv.Row("CriteriaTypeID"))
					Case Is = 1
						Me.txtMinTotalBiomassCarbon.Text = CStr(drv.Row.Item("CRValue"))
					Case Is = 2
						Me.txtMaxTotalBiomassCarbon.Text = CStr(drv.Row.Item("CRValue"))
					Case Is = 3
						Me.txtMinMerchSWCarbon.Text = CStr(drv.Row.Item("CRValue"))
					Case Is = 4
						Me.txtMaxMerchSWCarbon.Text = CStr(drv.Row.Item("CRValue"))
					Case Is = 5
						Me.txtMinMerchHWCarbon.Text = CStr(drv.Row.Item("CRValue"))
					Case Is = 6
						Me.txtMaxMerchHWCarbon.Text = CStr(drv.Row.Item("CRValue"))
					Case Is = 17
						Me.txtMinAgeClass.Text = CStr(drv.Row.Item("CRValue"))
					Case Is = 18
						Me.txtMaxAgeClass.Text = CStr(drv.Row.Item("CRValue"))
				End Select
			Next

		Catch ex As Exception
			Log.WriteLine(ex.ToString, EnumModule.LogIcons.Err)
		End Try
	End Sub

	Private Sub UpdateDisplayedTransitionRules(ByVal optionID As Integer)
		'set option values

		Me.lstTROptions.Items.Clear()
		' The list is cleared outside the Try. The override box is checked for any ID except -1,
		' whether or not matching option rows exist.
		If optionID = -1 Then
			Me.chkOverride.Checked = False 'disable override rule if no eligible options
		Else
			Me.chkOverride.Checked = True
		End If
		Dim dvTROptionsByOptionID As DataView
		Dim drv As DataRowView
		Dim strClassifierSet As String
		Dim strOptions As StringBuilder
		Try
			dvTROptionsByOptionID = New DataView(GeneratedDataset.TransitionRuleOptionsLookupForm.Table)
			dvTROptionsByOptionID.RowFilter = "OptionID = " & optionID
			For Each drv In dvTROptionsByOptionID
				strOptions = New StringBuilder
				strClassifierSet = GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(CInt(drv.Row.Item("ClassifierSetID"))).Name
				' Proportion is held as a fraction, so 0.25 with a set named X is listed as "25 %
				' to X".
				strOptions.AppendFormat("{0} % to {1}", CDbl(drv.Row.Item("Proportion")) * 100, strClassifierSet)
				Me.lstTROptions.Items.Add(strOptions.ToString)
			Next
		Catch ex As Exception
			Log.WriteLine(ex.ToString, EnumModule.LogIcons.Err)
		End Try

	End Sub
	Private Sub DeleteSelectedEvent()
		Dim promptDelete As String = GetStringResource("frmDEE_DelClick_Q")
		Dim promptCaption As String = GetStringResource("frmDEvents_Del_tt")
		' Button2 is the default button, so pressing Enter answers No.
		If MessageBox.Show(promptDelete, promptCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
		MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
			Try

				Dim alEventIDsToDelete As New ArrayList
				Dim intCounter As Integer
				' The IDs of every selected row are gathered before anything is deleted, so view
				' positions are read while the view is still unchanged.
				For intCounter = 0 To (dvDistEventSummaryByDistGrpAssumptionID.Count - 1) Step 1
					If Me.dgDisturbanceEventsSummary.IsSelected(intCounter) = True Then
						alEventIDsToDelete.Add(Me.dvDistEventSummaryByDistGrpAssumptionID.Item(intCounter)("DisturbanceEventID"))
					End If
				Next

				Dim DisturbanceEventID As Integer

				For Each DisturbanceEventID In alEventIDsToDelete
					' All rows are deleted first, then UpdateDataSet saves the changes in a single
					' call.
					GeneratedDataset.DisturbanceEventForm.DeleteRow(DisturbanceEventID, False)
				Next
				GeneratedDataset.DisturbanceEventForm.GetInstance.UpdateDataSet()

				UpdateUtils.UpdateDistEventView()
			Catch ex As Exception
				Log.WriteLine(ex.ToString, EnumModule.LogIcons.Err)
			End Try
		End If
	End Sub

	Public Sub UpdateDistEventView()
        ' The grid is unbound before DisposeFrm runs, and DisplaySummary then binds a freshly
        ' built view.
        Me.dgDisturbanceEventsSummary.DataSource = Nothing

		GeneratedDataset.QryDisturbanceEventsEditorSummaryForm.DisposeFrm()
		DisplaySummary()
	End Sub


#End Region

End Class
