' Edits climate assumptions in two linked levels: run climate scenarios, shown as top-level tree
' nodes, and group climate scenarios, shown as their children and also edited on a second tab. A
' shared singleton holds the selected ids and the mode flags (add, edit, copy), and each handler
' reads or sets them before calling the record and refresh helpers. Saving writes rows through
' GeneratedDataset, rebuilds the tree and, for run scenarios, records the id in Options. Two
' filtered views of the same table show which group scenarios are applied to the selected run
' scenario and which are not, and the add and remove buttons move lookups between them through
' ClimateProcessor.
Imports System.ComponentModel
Imports [Global]
Imports ProjectStatus.ProjectStatus
Imports DbXmlUtilities
Imports Logger
Imports Logger.EnumModule
Public Class FrmClimateAssumptionComposer
	Inherits UserControl

#Region " Public Functions "
	''' <summary>
	''' Raised when the climate editor button is pressed, carrying the id of the group scenario
	''' selected in lstSpuGrpClms; that handler then raises CloseClimateAssumptionComposer.
	''' </summary>
	Public Event launchCeEvent(ByVal sender As Object, ByVal e As CeEvent)
	''' <summary>
	''' Raised by either cancel button when no add or edit is in progress, and after launching the
	''' climate editor.
	''' </summary>
	Public Event CloseClimateAssumptionComposer()
	''' <summary>
	''' Raised when the user agrees to edit a scenario that ProjectStatus reports as not editable,
	''' before edit mode is entered.
	''' </summary>
	Public Event EventResetSimulation()

	''' <summary>
	''' Lazily creates the single instance, since the constructor is private. The Disposed handler
	''' clears _theInstance, so a call after disposal builds a new control and rebinds it.
	''' </summary>
	Public Shared Function getInstance() As FrmClimateAssumptionComposer
		If _theInstance Is Nothing
			_theInstance = New FrmClimateAssumptionComposer
		End If
		Return _theInstance
	End Function
#End Region

#Region " Private Variables "
	Private Shared _theInstance As FrmClimateAssumptionComposer
	''' <summary>
	''' Processor for the run-to-group lookup rows: it reads the applied ids and adds or removes
	''' lookups.
	''' </summary>
	Private clmPro As ClimateProcessor
	''' <summary>
	''' Run scenario ids in the order their top-level nodes were added, so a position in this list
	''' is a node index. Refreshed on every buildTreeView.
	''' </summary>
	Private runClmIds As ArrayList
	''' <summary>
	''' Id of the selected run scenario. It is set only when a top-level node is selected, so
	''' picking a child node leaves it pointing at the last run scenario chosen.
	''' </summary>
	Private selRunClmId As Int16
	''' <summary>
	''' Id of the selected group scenario, set from a child tree node, from lstSpuGrpClms or by the
	''' tab handler. Copy handlers read the source scenario from here.
	''' </summary>
	Private selSpuGrpClmId As Int16
	''' <summary>
	''' Group used to filter the applied list; -1 whenever the group combo box is disabled.
	''' </summary>
	Private selSpuGrpId As Int16
	''' <summary>
	''' True from the Add click until the save or cancel that ends it. Read by updateRunClmRecord
	''' and by updateTrvClm to pick add over update and to select the new node.
	''' </summary>
	Private addNewRunClm As Boolean
	''' <summary>
	''' Add mode for group scenarios; makes updateSPURcRecord add a row and create its effects row.
	''' </summary>
	Private addNewSpuRc As Boolean
	''' <summary>
	''' Remembers the Expand All menu choice so updateTrvClm can re-expand the tree after a rebuild
	''' collapses it.
	''' </summary>
	Private expandAll As Boolean
	''' <summary>
	''' Run scenario being edited, kept so updateTrvClm can reselect it after the tree is rebuilt.
	''' </summary>
	Private lastEditRunClm As Int16
	Private okToClose As Boolean
	''' <summary>
	''' Set only for the span of a copy click. It prefixes names with the localized copy text and
	''' switches the effects and climate helpers from defaults to copying the source rows.
	''' </summary>
	Private doingCopy As Boolean
	Private doingEdit As Boolean
	''' <summary>
	''' Views over the group scenario table with separate row filters. Each list box gets its own
	''' view, and the two lists show different subsets of the same rows.
	''' </summary>
	Private dvAppSpuClm As DataView
	Private dvAvaSpuClm As DataView
	''' <summary>
	''' Gates the list and combo selection handlers. It stays false while the constructor binds
	''' controls, so binding does not run them, and it turns off while the control is hidden.
	''' </summary>
	Private okToHandleIndexChanges As Boolean

#End Region

#Region " Private Functions "
	''' <summary>
	''' Order matters: updateAppAndAvaSpuGrpClms needs clmPro and the two views, and buildTreeView
	''' selects the first node, which raises AfterSelect and calls it. So the processor and the
	''' bindings must exist before the tree is built.
	''' </summary>
	Private Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
           System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
           InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		clmPro = New ClimateProcessor
		' Runs with okToHandleIndexChanges still false, so the selection changes raised by setting
		' DataSource do not reach the handlers.
		BindingControls()
    	buildTreeView()
		okToHandleIndexChanges = true
           setToolTips()
	End Sub

	''' <summary>
	''' Binds the two group combo boxes and the three scenario lists. Any exception is logged, not
	''' rethrown, leaving the controls partly bound.
	''' </summary>
	Private Sub BindingControls()
		Try
			cbSpuGrp.DataSource = GeneratedDataset.SPUGroupForm.Table
			cbSpuGrp.DisplayMember = "Description"
			cbSpuGrp.ValueMember = "SPUGroupID"

               ' cbSpuGrp and cbRcSpuGrp share a data source. With a shared BindingContext they
               ' would share one CurrencyManager, and choosing a group in one combo would move the
               ' other. A separate context keeps the run tab's filter combo apart from the group
               ' tab's editor combo.
               cbRcSpuGrp.BindingContext = New System.Windows.Forms.BindingContext()
			cbRcSpuGrp.DataSource = GeneratedDataset.SPUGroupForm.Table
			cbRcSpuGrp.DisplayMember = "Description"
			cbRcSpuGrp.ValueMember = "SPUGroupID"

			lstSpuGrpClms.DataSource = GeneratedDataset.SPUGroupClimateScenarioForm.Table
			lstSpuGrpClms.DisplayMember = "Name"
			lstSpuGrpClms.ValueMember = "SPUGroupClimateScenarioID"

			' A new DataView over the table, not the table itself, gives this list a position and
			' a RowFilter of its own.
			dvAppSpuClm = New DataView(GeneratedDataset.SPUGroupClimateScenarioForm.Table)
			lstAppSpuGrpClms.DataSource = dvAppSpuClm
			lstAppSpuGrpClms.DisplayMember = "Name"
			lstAppSpuGrpClms.ValueMember = "SPUGroupClimateScenarioID"

			dvAvaSpuClm = New DataView(GeneratedDataset.SPUGroupClimateScenarioForm.Table)
			lstAvaSpuGrpClms.DataSource = dvAvaSpuClm
			lstAvaSpuGrpClms.DisplayMember = "Name"
			lstAvaSpuGrpClms.ValueMember = "SPUGroupClimateScenarioID"
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try
	End Sub

	''' <summary>
	''' Rebinds the lists after a group scenario is deleted and the climate dataset refreshed. The
	''' new views carry no RowFilter, so callers run updateAppAndAvaSpuGrpClms right after to
	''' restore the applied and available subsets.
	''' </summary>
	Private Sub UpdateBindingAfterDeleting()
		Try
			lstSpuGrpClms.DataSource = GeneratedDataset.SPUGroupClimateScenarioForm.Table
			lstSpuGrpClms.DisplayMember = "Name"
			lstSpuGrpClms.ValueMember = "SPUGroupClimateScenarioID"

			dvAppSpuClm = New DataView(GeneratedDataset.SPUGroupClimateScenarioForm.Table)
			lstAppSpuGrpClms.DataSource = dvAppSpuClm
			lstAppSpuGrpClms.DisplayMember = "Name"
			lstAppSpuGrpClms.ValueMember = "SPUGroupClimateScenarioID"

			dvAvaSpuClm = New DataView(GeneratedDataset.SPUGroupClimateScenarioForm.Table)
			lstAvaSpuGrpClms.DataSource = dvAvaSpuClm
			lstAvaSpuGrpClms.DisplayMember = "Name"
			lstAvaSpuGrpClms.ValueMember = "SPUGroupClimateScenarioID"
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try
	End Sub

	''' <summary>
	''' Rebuilds the two-level tree. Top-level nodes are run scenarios in runClmIds order, each with
	''' child nodes for the group scenarios that its lookup rows reference. Each node's Tag holds
	''' its Int16 id for processTrvSelection.
	''' </summary>
	Private Sub buildTreeView()
		Try
			Dim currRunClmId As Int16
			Dim currRunClm As TreeNode
			Dim currSpuGrpClmId As Int16
			Dim currSpuGrpClm As TreeNode
			Dim spuClmIds As ArrayList

			runClmIds = AssumptionUtils.getTblKeyIds(GeneratedDataset.RunClimateScenarioForm.Table)
			' BeginUpdate and EndUpdate hold back repainting while the nodes are cleared and
			' re-added.
			trvClm.BeginUpdate()
			trvClm.Nodes.Clear()

			currRunClmId = 0
			currRunClm = Nothing
			currSpuGrpClmId = 0
			currSpuGrpClm = Nothing

			For Each currRunClmId In runClmIds
				currRunClm = New TreeNode(GeneratedDataset.RunClimateScenarioForm.Table.FindByRunClimateScenarioID(currRunClmId).Name)
				currRunClm.Tag = currRunClmId
				trvClm.Nodes.Add(currRunClm)
				spuClmIds = GeneratedDataset.RunClimateScenarioLookupForm.getSpuGroupClimateScenarioIDsByLookupRunClimate(currRunClmId)
				For Each currSpuGrpClmId In spuClmIds
					currSpuGrpClm = New TreeNode(GeneratedDataset.SPUGroupClimateScenarioForm.Table.FindBySPUGroupClimateScenarioID(currSpuGrpClmId).Name)
					currSpuGrpClm.Tag = currSpuGrpClmId
					currRunClm.Nodes.Add(currSpuGrpClm)
				Next
			Next
			' Selecting node 0 raises AfterSelect, which reloads the fields and refilters the
			' lists for the first run scenario. Callers that need another node selected afterwards
			' must save their id first. With no run scenarios, nothing is selected and the
			' selection fields keep their old values.
			If trvClm.Nodes.Count > 0 Then trvClm.SelectedNode = trvClm.Nodes(0)
			trvClm.EndUpdate()
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try
	End Sub

	''' <summary>
	''' Copies the selected node's record into the matching tab's fields and switches to that tab.
	''' It updates only the id for the node's level.
	''' </summary>
	private sub processTrvSelection()
		' Level is 0 for a top-level run scenario, and any child node is a group scenario.
		Dim index As Int32 = trvClm.SelectedNode.Level
		Try
			If (index = 0) Then
				selRunClmId = CShort(trvClm.SelectedNode.Tag)
				txtRcName.Text = GeneratedDataset.RunClimateScenarioForm.Table.FindByRunClimateScenarioID(selRunClmId).Name
				txtRcDesc.Text = GeneratedDataset.RunClimateScenarioForm.Table.FindByRunClimateScenarioID(selRunClmId).Description
                   ' Shows the run scenario tab whenever a top-level node is picked.
                   tbCtrl.SelectedIndex = 0
			Else
				selSpuGrpClmId = CShort(trvClm.SelectedNode.Tag)
				Dim row As GeneratedDataset.SPUGroupClimateScenarioData.tblSPUGroupClimateScenarioRow
				row = GeneratedDataset.SPUGroupClimateScenarioForm.Table.FindBySPUGroupClimateScenarioID(selSpuGrpClmId)
				txtSpuRcName.Text = row.Name
				txtSpuRcDesc.Text = row.Description
				' Setting SelectedValue syncs the group combo and list with the row. The list
				' change also runs lstSpuGrpClms_SelectedIndexChanged when the handlers are
				' enabled.
				cbSpuGrp.SelectedValue = row.SPUGroupID
				lstSpuGrpClms.SelectedValue = row.SPUGroupClimateScenarioID
                   ' Switching to tab 1 raises tbCtrl_SelectedIndexChanged, which reselects
                   ' selSpuGrpClmId in the list.
                   tbCtrl.SelectedIndex = 1
			End If
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try
	End sub

	''' <summary>
	''' Refilters both group scenario lists for selRunClmId. The applied view keeps the ids that
	''' clmPro reports for the run scenario and group. The available view is worked out from every
	''' id in the table against those applied ids, so the group filter narrows only the applied
	''' side.
	''' </summary>
	Private Sub updateAppAndAvaSpuGrpClms()
		Try
			' A disabled combo means no group filter, so any stale group id is replaced by -1
			' before the query.
			if Not cbRcSpuGrp.Enabled then
				selSpuGrpId = -1
			End If
			Dim appClmIds As ArrayList = New ArrayList
			' appClmIds is filled in place by the processor, not returned.
			clmPro.getAppiedSpuGrpClmIdsForOneRcBySpuGrpId(appClmIds, selRunClmId, selSpuGrpId)
			dvAppSpuClm.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("SPUGroupClimateScenarioID", appClmIds)

			Dim allClmIds As ArrayList = AssumptionUtils.getTblKeyIds(GeneratedDataset.SPUGroupClimateScenarioForm.Table)
			Dim avaClms As ArrayList = AssumptionUtils.getDifferentLeftKeyIds(allClmIds, appClmIds)
			dvAvaSpuClm.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("SPUGroupClimateScenarioID", avaClms)
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try		
	End Sub

	''' <summary>
	''' Saves the run scenario fields as a new row (add or copy) or as an update to selRunClmId. On
	''' success it rebuilds the tree and records the scenario in Options. Names and descriptions are
	''' trimmed, defaulted when empty and shortened when too long.
	''' </summary>
	Private Sub updateRunClmRecord()
		Me.Cursor = Cursors.WaitCursor
		Try
			Dim desc As String
			Dim name As String = txtRcName.Text.Trim
			' CR079 Issue: Red flag when copy an assumption
			If doingCopy Then
				' A copy takes the name currently in txtRcName, which processTrvSelection loaded
				' from the selected scenario, and puts the localized copy prefix in front of it.
				name = StringUtilities.GetStringResource("CopyOf") + " " + name
			End If
			If Len(name) = 0 Then
				name = "New run climate assumption"
			ElseIf Len(name) > 50 Then
					name = name.Substring(0, 49)
			End If
			desc = txtRcDesc.Text.Trim
			If Len(desc) = 0 Then
				' An empty description becomes the localized created-on text followed by today's
				' short date.
				desc = StringUtilities.GetStringResource("ACCreatedOnDefaultDescription") + " " + Now.ToShortDateString
			Else
				If Len(desc) > 255 Then
					desc = desc.Substring(0, 254)
				End If
			End If

			' In add mode id starts at 0 and is handed to AddRow; the id that follows is the one
			' written to Options below.
			Dim id As Int16 = 0
			Dim retVal As Boolean = False
			If addNewRunClm Then
				retVal = GeneratedDataset.RunClimateScenarioForm.AddRow(id, name, desc)
			Else
				id = selRunClmId
				retVal = GeneratedDataset.RunClimateScenarioForm.UpdateRow(id, name, desc)
			End If
			' Shows the add or update result message, chosen by retVal and by whether this was an
			' add.
			AssumptionUtils.displayAddUpdateMessage(True, retVal, addNewRunClm, "run climate", "Run Climate")

			If retVal Then
				updateTrvClm()

				' Stores the run scenario id and name under the CLIMATE key and saves the options,
				' so the options list the saved scenario by its current name.
				Dim option1 as Options = Options.getInstance("", True)
				option1.addAsummptionValue(XmlUtil.CLIMATE, CInt(id), name)
				option1.save()
			End If
		Catch ex as Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try   
		' Outside the Try, so the cursor is restored even after a caught exception.
		Me.Cursor = Cursors.Default
	End Sub

	''' <summary>
	''' Rebuilds the tree, then replaces its default first-node selection with the node that matches
	''' the current mode.
	''' </summary>
	Private Sub updateTrvClm()
		buildTreeView()
		Try
			If addNewRunClm Then
				' After an add, the last top-level node is selected and expanded.
				trvClm.SelectedNode = trvClm.Nodes(trvClm.Nodes.Count - 1)
				trvClm.SelectedNode.Expand()
			ElseIf doingEdit Then
				' After an edit, lastEditRunClm is located through runClmIds and reselected. This
				' also runs AfterSelect for that scenario.
				AssumptionUtils.treeSelectLastTopLevelNode(trvClm, runClmIds, lastEditRunClm, True)
			End If

			If expandAll Then
				trvClm.ExpandAll()
			End If
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try
	End Sub

	''' <summary>
	''' Group scenario counterpart of updateRunClmRecord. It returns the saved row's id so a copy
	''' can attach climate rows under it. If an exception is caught, it falls through and returns 0.
	''' </summary>
	Private Function updateSPURcRecord() As Integer
		Me.Cursor = Cursors.WaitCursor
		Try
			Dim name As String = txtSpuRcName.Text.Trim
			' CR079 Issue: Red flag when copy an assumption
			If doingCopy Then
				name = StringUtilities.GetStringResource("CopyOf") + " " + name
			End If
			If Len(name) = 0 Then
				name = "New SPU group climate assumption"
			ElseIf Len(name) > 150 Then
				name = name.Substring(0, 149)
			End If
			Dim desc As String = txtSpuRcDesc.Text.Trim
			If Len(desc) = 0 Then
				desc = StringUtilities.GetStringResource("ACCreatedOnDefaultDescription") + " " + Now.ToShortDateString
			Else
				If Len(desc) > 255 Then
					desc = desc.Substring(0, 254)
				End If
			End If
			' With no group chosen, SelectedValue is Nothing and converts to 0. That is then
			' replaced with group id 1, as after btnAddSpuRc clears the combo.
			Dim spuGrpId As Int16 = CType(cbSpuGrp.SelectedValue, Int16)
			If spuGrpId = 0 Then
				spuGrpId = 1
			End If
			Dim id As Int32 = 0
			Dim retVal As Boolean = False
			If addNewSpuRc Then
				retVal = GeneratedDataset.SPUGroupClimateScenarioForm.AddRow(id, name, desc, spuGrpId)
				' Every new group scenario gets its effects rows here: copies of the source's rows
				' during a copy, or one row of default coefficients otherwise.
				updateClimateEffects(id)
			Else
				id = selSpuGrpClmId
				retVal = GeneratedDataset.SPUGroupClimateScenarioForm.UpdateRow(id, name, desc, spuGrpId)
			End If
			AssumptionUtils.displayAddUpdateMessage(True, retVal, addNewSpuRc, "SPU group climate", "SPU Group Climate")
			' Refilters the lists so a new or renamed scenario shows in the available list.
			updateAppAndAvaSpuGrpClms()
			Return id
		Catch ex as Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		Finally
			Me.Cursor = Cursors.Default
		End Try   
	End Function

	''' <summary>
	''' Runs only during a copy. It duplicates each climate row (time step, mean annual
	''' precipitation and temperature) of the source scenario under newSPUGrpClmScnID. Outside a
	''' copy it does nothing.
	''' </summary>
	Private Sub updateClimateRecord(ByVal newSPUGrpClmScnID As Integer)
		Me.Cursor = Cursors.WaitCursor
		Try
			Dim sourceClimateTbl As DataTable = GeneratedDataset.ClimateForm.Table
			Dim dRows() As DataRow
			Dim str As String
			Dim e As DataRow
			If doingCopy Then
				' The source scenario is the selected one, held in selSpuGrpClmId: adding the
				' copy's record can clear the selection of lstSpuGrpClms.
				str = "SPUGroupClimateScenarioID = " & selSpuGrpClmId
				dRows = sourceClimateTbl.Select(str)
				For Each e In dRows
                       GeneratedDataset.ClimateForm.AddRow(newSPUGrpClmScnID, CType(e("TimeStep"), Short), _
                                                           CType(e("MeanAnnualPrecip"), Single), _
                                                           CType(e("MeanAnnualTemp"), Single))
                   Next
			End If
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try   
		Me.Cursor = Cursors.Default
	End Sub

       ''' <summary>
       ''' Creates the effects rows for a new group scenario: each row of the source selSpuGrpClmId
       ''' is copied column by column during a copy, and one row of fixed default coefficients is
       ''' added otherwise.
       ''' </summary>
       Private Sub updateClimateEffects(ByVal spuGrpClmScnID As Integer)
           Me.Cursor = Cursors.WaitCursor
           Try
               If doingCopy Then
                   Dim str As String = "SPUGroupClimateScenarioID = " & selSpuGrpClmId
                   ' DataTable.Select returns DataRow(), which is held as Object() here; each
                   ' element is read back as a DataRow in the loop.
                   Dim objRows() As Object = CType(GeneratedDataset.ClimateEffectsForm.Table, DataTable).Select(str)
                   Dim e As DataRow
                   For Each e In objRows
                       GeneratedDataset.ClimateEffectsForm.AddRow(spuGrpClmScnID, _
                                                                   CDbl(e("GrowthIntercept")), _
                                                                   CDbl(e("GrowthSlope")), _
                                                                   CDbl(e("PrecipOnFireIntercept")), _
                                                                   CDbl(e("PrecipOnFireSlope")), _
                                                                   CDbl(e("PrecipOnInsectsIntercept")), _
                                                                   CDbl(e("PrecipOnInsectsSlope")), _
                                                                   CDbl(e("TempOnFireIntercept")), _
                                                                   CDbl(e("TempOnFireSlope")), _
                                                                   CDbl(e("TempOnInsectsIntercept")), _
                                                                   CDbl(e("TempOnInsectsSlope")))
                   Next
               Else
                   GeneratedDataset.ClimateEffectsForm.AddRow(spuGrpClmScnID, 1, 0, 1, 0, 1, 0, 1, 0.2, 1, 1)
                   ' Default Values
               End If
           Catch ex As Exception
               Log.WriteLine(ex.ToString, LogIcons.Failed)
           End Try
           Me.Cursor = Cursors.Default
       End Sub

	''' <summary>
	''' Enters run scenario edit mode. The text fields unlock, every action button except Save is
	''' disabled, and the lookup lists are greyed out so lookups cannot change during the edit. For
	''' an add, the fields are cleared.
	''' </summary>
	Private Sub enableEditRunClm()
		Try
			txtRcName.ReadOnly = False
			txtRcDesc.ReadOnly = False

			btnAddRc.Enabled = False
			btnCopyRc.Enabled = False
			btnEditRc.Enabled = False
			btnDelRc.Enabled = False
			btnSaveRc.Enabled = True

			lstAppSpuGrpClms.Enabled = False
			lstAvaSpuGrpClms.Enabled = False
			lstAppSpuGrpClms.BackColor = Color.LightGray
			lstAvaSpuGrpClms.BackColor = Color.LightGray

			txtRcName.Focus()    
			' The relabelled button still runs btnCancel_Click. That handler decides between
			' cancelling and closing from the mode flags, not from the label.
			btnCancel.Text = StringUtilities.GetStringResource("Cancel")
               If addNewRunClm Then
                   txtRcName.Text = Nothing
                   txtRcDesc.Text = Nothing
               End If
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try
	End Sub

	''' <summary>
	''' Leaves run scenario edit mode and undoes every change enableEditRunClm made, relabelling the
	''' cancel button as Close.
	''' </summary>
	Private Sub disableEditRunClm()
		Try
			txtRcName.ReadOnly = True
			txtRcDesc.ReadOnly = True

			btnAddRc.Enabled = True
			btnCopyRc.Enabled = True
			btnEditRc.Enabled = True
			btnDelRc.Enabled = True
			btnSaveRc.Enabled = False

			lstAppSpuGrpClms.Enabled = True
			lstAvaSpuGrpClms.Enabled = True
			lstAppSpuGrpClms.BackColor = Color.White
			lstAvaSpuGrpClms.BackColor = Color.White

               btnCancel.Text = StringUtilities.GetStringResource("Close")
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try
	End Sub

	''' <summary>
	''' Group scenario version of enableEditRunClm. It also unlocks the group combo and disables the
	''' climate editor button, so the editor cannot open on unsaved data.
	''' </summary>
	Private Sub enableEditSpuClm()
		Try
			txtSpuRcName.ReadOnly = False
			txtSpuRcDesc.ReadOnly = False
			cbSpuGrp.Enabled = True

			btnAddSpuRc.Enabled = False
			btnCopySpuRc.Enabled = False
			btnEditSpuRc.Enabled = False
			btnDelSpuRc.Enabled = False
			btnSaveSpuRc.Enabled = True
			btnEdtClm.Enabled = False

               txtSpuRcName.Focus()
               btnCancelSpuRc.Text = StringUtilities.GetStringResource("Cancel")
               If addNewSpuRc Then
                   txtSpuRcName.Text = Nothing
                   txtSpuRcDesc.Text = Nothing
               End If
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try
	End Sub

	''' <summary>
	''' Leaves group scenario edit mode: the fields and group combo lock again and the action and
	''' editor buttons come back.
	''' </summary>
	Private Sub disableEditSpuClm()
		Try
			txtSpuRcName.ReadOnly = True
			txtSpuRcDesc.ReadOnly = True
			cbSpuGrp.Enabled = False

			btnAddSpuRc.Enabled = True
			btnCopySpuRc.Enabled = True
			btnEditSpuRc.Enabled = True
			btnDelSpuRc.Enabled = True
			btnSaveSpuRc.Enabled = False
			btnEdtClm.Enabled = True

               btnCancelSpuRc.Text = StringUtilities.GetStringResource("Close")
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try
	End Sub

       ''' <summary>
       ''' Each tooltip is a localized template filled in with localized noun resources; the add and
       ''' remove lookup tips take two nouns.
       ''' </summary>
       Private Sub setToolTips()
           Try
               AssumptionUtils.setToolTip(tips, btnAddRc, String.Format(StringUtilities.GetStringResource("AddNewTip"), StringUtilities.GetStringResource("RunDisturbance")))
               AssumptionUtils.setToolTip(tips, btnCopyRc, String.Format(StringUtilities.GetStringResource("CopyTip"), StringUtilities.GetStringResource("RunDisturbance")))
               AssumptionUtils.setToolTip(tips, btnEditRc, String.Format(StringUtilities.GetStringResource("EditTip"), StringUtilities.GetStringResource("RunDisturbance")))
               AssumptionUtils.setToolTip(tips, btnDelRc, String.Format(StringUtilities.GetStringResource("DeleteTip"), StringUtilities.GetStringResource("RunDisturbance")))
               AssumptionUtils.setToolTip(tips, btnSaveRc, String.Format(StringUtilities.GetStringResource("SaveTip"), StringUtilities.GetStringResource("RunDisturbance")))
               AssumptionUtils.setToolTip(tips, btnCancel, String.Format(StringUtilities.GetStringResource("CancelTip"), StringUtilities.GetStringResource("RunDisturbance")))

               AssumptionUtils.setToolTip(tips, btnAddSpuRc, String.Format(StringUtilities.GetStringResource("AddNewTip"), StringUtilities.GetStringResource("DisturbanceGroup")))
               AssumptionUtils.setToolTip(tips, btnCopySpuRc, String.Format(StringUtilities.GetStringResource("CopyTip"), StringUtilities.GetStringResource("DisturbanceGroup")))
               AssumptionUtils.setToolTip(tips, btnEditSpuRc, String.Format(StringUtilities.GetStringResource("EditTip"), StringUtilities.GetStringResource("DisturbanceGroup")))
               AssumptionUtils.setToolTip(tips, btnDelSpuRc, String.Format(StringUtilities.GetStringResource("DeleteTip"), StringUtilities.GetStringResource("DisturbanceGroup")))
               AssumptionUtils.setToolTip(tips, btnSaveSpuRc, String.Format(StringUtilities.GetStringResource("SaveTip"), StringUtilities.GetStringResource("DisturbanceGroup")))
               AssumptionUtils.setToolTip(tips, btnCancelSpuRc, String.Format(StringUtilities.GetStringResource("CancelTip"), StringUtilities.GetStringResource("DisturbanceGroup")))

               AssumptionUtils.setToolTip(tips, btnAddAva, String.Format(StringUtilities.GetStringResource("AddLookup"), StringUtilities.GetStringResource("GroupClimate"), StringUtilities.GetStringResource("RunClimate")))
               AssumptionUtils.setToolTip(tips, btnRemoveApp, String.Format(StringUtilities.GetStringResource("RemoveLookup"), StringUtilities.GetStringResource("GroupClimate"), StringUtilities.GetStringResource("RunClimate")))

               AssumptionUtils.setToolTip(tips, btnEdtClm, String.Format(StringUtilities.GetStringResource("InvokeEditor"), StringUtilities.GetStringResource("ClimateEditor")))
           Catch ex As Exception
               Log.WriteLine(ex.ToString, LogIcons.Failed)
           End Try
       End Sub
#End Region

#Region " TextBox, ComboBox, Radio and Checkbox Event Handlers "
	''' <summary>
	''' processTrvSelection runs first, so a newly picked run scenario id is in place before the
	''' applied and available lists are refiltered.
	''' </summary>
	private sub trvClm_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) _
			Handles trvClm.AfterSelect
		processTrvSelection()
		updateAppAndAvaSpuGrpClms()
	End sub
#End Region

#Region " General Button Event Handlers "
	''' <summary>
	''' Expands the tree and remembers that choice for later rebuilds.
	''' </summary>
	private sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles MenuItem1.Click
		trvClm.ExpandAll()
		expandAll = True
	End sub

	''' <summary>
	''' Collapses the tree, so later rebuilds stay collapsed.
	''' </summary>
	private sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles MenuItem2.Click
		trvClm.CollapseAll()
		expandAll = False
	End sub
#End Region

#Region " Run Climate Scenario Button Event Handlers "
	''' <summary>
	''' Flips the combo's Enabled state rather than reading the check box. Enabling filters by the
	''' combo's current group; disabling uses -1, meaning no group filter. A combo with no selection
	''' converts to 0.
	''' </summary>
	private sub chkSpuGrp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles chkSpuGrp.CheckedChanged
		cbRcSpuGrp.Enabled = not cbRcSpuGrp.Enabled
		Try
			If cbRcSpuGrp.Enabled Then
				selSpuGrpId = CType(cbRcSpuGrp.SelectedValue, Int16)
			Else
				selSpuGrpId = -1
			End If
			updateAppAndAvaSpuGrpClms()
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try      
	End sub

	''' <summary>
	''' Ignored while okToHandleIndexChanges is false. The group id is stored even when the combo is
	''' disabled, but the lists are refiltered only when it is enabled.
	''' </summary>
	private sub cbRcSpuGrp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles cbRcSpuGrp.SelectedIndexChanged
        Try
			If okToHandleIndexChanges Then
				selSpuGrpId = CType(cbRcSpuGrp.SelectedValue, Int16)
				If cbRcSpuGrp.Enabled Then
					updateAppAndAvaSpuGrpClms()
				End If
			End If
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try      
	End sub

	''' <summary>
	''' Only enters add mode; the row is written when Save is pressed.
	''' </summary>
	private sub btnAddRc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnAddRc.Click
		addNewRunClm = true
		enableEditRunClm()
	End sub

	''' <summary>
	''' Copies the selected run scenario in one step, with no edit mode. The flags are cleared
	''' straight after so later saves are not treated as copies.
	''' </summary>
	private sub btnCopyRc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnCopyRc.Click
		addNewRunClm = True
		doingCopy = True
		updateRunClmRecord()
		addNewRunClm = False
		doingCopy = False
	End sub

	private sub btnEditRc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnEditRc.Click
		' Scenarios that ProjectStatus reports as not editable can still be edited if the user
		' agrees. No is the default button, and Yes raises EventResetSimulation first.
		Dim editable as Boolean = isRunClimateAssumptionEditable(CInt(selRunClmId))
		If editable = False Then 
			Dim message As String = String.Format(StringUtilities.GetStringResource("NonEditableRecord"), StringUtilities.GetStringResource("RunClimate"))
			Dim caption As String = StringUtilities.GetStringResource("AddUpdateMsgBoxTitleRunClimate")

			If MessageBox.Show(message, caption, _
				MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
				= DialogResult.No Then
				Exit sub
			Else
				RaiseEvent EventResetSimulation()
			End If
		End If
		doingEdit = True
		' Kept so the tree can reselect this scenario after it is rebuilt on save.
		lastEditRunClm = selRunClmId
		enableEditRunClm()
	End sub

	''' <summary>
	''' Deletes the selected run scenario after a confirmation, worded differently for processed and
	''' unprocessed records. Both prompts default to No. A delete runs on Yes to either prompt.
	''' After a successful delete the climate dataset is refreshed, the tree rebuilt and the Options
	''' entry removed; a failed delete shows the foreign key message and logs it.
	''' </summary>
	private sub btnDelRc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnDelRc.Click
		Try
			' The id is copied first because updateTrvClm selects node 0, and AfterSelect then
			' overwrites selRunClmId before the Options entry is removed.
			Dim Id As Int16 = selRunClmId
			Dim editable as Boolean = ProjectStatus.ProjectStatus.isRunClimateAssumptionEditable(CInt(Id))
			If editable = False Then 
				Dim myMsg As String = String.Format(StringUtilities.GetStringResource("ConfirmDeleteProcessedRecord"), _
                                               StringUtilities.GetStringResource("RunClimate"))
                   Dim myCap As String = StringUtilities.GetStringResource("DeleteConfirmTitleRunClimate")
                   If MessageBox.Show(myMsg, myCap, MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                                           DialogResult.No Then
                       Exit sub                   
                   End If
				Dim deleted as Boolean
				deleted = GeneratedDataset.RunClimateScenarioForm.DeleteRow(Id)
                   If deleted Then
                       GeneratedDataset.RefreshAll.RefreshClimateDs()
                       updateTrvClm()
                       Dim options1 As Options = Options.getInstance("", True)
                       options1.delAssumptionValue(XmlUtil.CLIMATE, CInt(Id))
                       options1.save()
                   Else
                       MessageBox.Show(StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                               String.Format(StringUtilities.GetStringResource("FailedToDelete"), StringUtilities.GetStringResource("RunClimate")), _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                       Log.WriteLine(StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                                       LogIcons.Failed)
                   End If
               Else
                   Dim myMsg As String = String.Format(StringUtilities.GetStringResource("ConfirmDeleteUnProcessedRecord"), _
                                       StringUtilities.GetStringResource("RunClimate"))
                   Dim myCap As String = StringUtilities.GetStringResource("DeleteConfirmTitleRunClimate")
                   If MessageBox.Show(myMsg, myCap, MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                                           DialogResult.Yes Then
                       Dim deleted as Boolean
                       deleted = GeneratedDataset.RunClimateScenarioForm.DeleteRow(Id)
                       If deleted Then
                           GeneratedDataset.RefreshAll.RefreshClimateDs()
                           updateTrvClm()
                           Dim options1 As Options = Options.getInstance("", True)
                           options1.delAssumptionValue(XmlUtil.CLIMATE, CInt(Id))
                           options1.save()
                       Else
                           MessageBox.Show(StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                                   String.Format(StringUtilities.GetStringResource("FailedToDelete"), StringUtilities.GetStringResource("RunClimate")), _
                                   MessageBoxButtons.OK, MessageBoxIcon.Information)
                           Log.WriteLine(StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                                           LogIcons.Failed)
                       End If
                   End If
               End If
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try      
	End sub

	''' <summary>
	''' An add is saved without confirmation. An edit is saved only after the user confirms; if the
	''' user declines, the edit mode ends without a save. Either way, edit mode ends.
	''' </summary>
	private sub btnSaveRc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnSaveRc.Click
		Try
			If addNewRunClm Then
				updateRunClmRecord()
				addNewRunClm = false
			Else
				Dim message As String = String.Format(StringUtilities.GetStringResource("ConfirmUpdateRecord"),  _
                                               StringUtilities.GetStringResource("ACrunClimate"))
				Dim caption As String = StringUtilities.GetStringResource("AddUpdateMsgBoxTitleACrunClimate")
				If MessageBox.Show(message, caption, MessageBoxButtons.YesNo, _
						MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
					updateRunClmRecord()
				End If
				doingEdit = False
			End If
			disableEditRunClm()
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try    
	End sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnCancel.Click
		Try
			' BinarySearch gives the node index only while runClmIds is sorted ascending,
			' since nodes were added in that order. A miss returns a negative index, and no
			' node is selected.
			Dim idx As Integer = runClmIds.BinarySearch(selRunClmId)
			If idx >= 0 Then trvClm.SelectedNode = trvClm.Nodes(idx)
               ' Clears any name error left by txtRcName_Validating.
               err.SetError(txtRcName, "")
			disableEditRunClm()
			' Cancel ends an add or an edit if one is active; only from the idle state does it
			' close the composer.
			If addNewRunClm Then
				addNewRunClm = false
			ElseIf doingEdit Then
				doingEdit = False
			Else
				RaiseEvent CloseClimateAssumptionComposer()
			End If
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try      
	End Sub

	''' <summary>
	''' Removes the lookup between the selected run scenario and the group scenario selected in the
	''' applied list. Nothing happens without a selection.
	''' </summary>
	private sub btnRemoveApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnRemoveApp.Click
		Try
			Dim index As Int32 = lstAppSpuGrpClms.SelectedIndex
			If index = -1 Then
				Dim errorMessage As String = String.Format(StringUtilities.GetStringResource("SelectSubForAddRemove"),  _
                                                           StringUtilities.GetStringResource("GroupClimate"), StringUtilities.GetStringResource("ACremove"))
				Dim errorTitle As String = String.Format(StringUtilities.GetStringResource("TitleForAddRemoveSub"), _
                               StringUtilities.GetStringResource("GroupClimate"), StringUtilities.GetStringResource("ACremove"))
				MessageBox.Show(errorMessage, errorTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Exit sub
			End If
			Dim spuCId As Int16 = CShort(lstAppSpuGrpClms.SelectedValue)
			Dim result As Boolean = clmPro.removeClmLookup(selRunClmId, spuCId)
			If result Then
				' Saved before the tree rebuild, whose first-node selection would change
				' selRunClmId, so the same run scenario can be reselected afterwards.
				Dim tmpSelRunClmId As Int16 = selRunClmId
				' Refiltering uses selRunClmId while it still holds this run scenario, before
				' updateTrvClm changes the selection.
				updateAppAndAvaSpuGrpClms()
				updateTrvClm()
				AssumptionUtils.treeSelectLastTopLevelNode(trvClm, runClmIds, tmpSelRunClmId, True)
			End If
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try      
	End sub

	''' <summary>
	''' Adds a lookup from the selected run scenario to the group scenario picked in the available
	''' list. The refresh steps and their order match btnRemoveApp_Click.
	''' </summary>
	private sub btnAddAva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnAddAva.Click
		Dim errorMessage As String = Nothing
		Dim errorTitle As String = String.Format(StringUtilities.GetStringResource("TitleForAddRemoveSub"),  _
                                       StringUtilities.GetStringResource("ACspuGroupClimate"), StringUtilities.GetStringResource("ACadd"))
		Try
			Dim index As Int32 = lstAvaSpuGrpClms.SelectedIndex
			If index = -1 Then
				errorMessage = String.Format(StringUtilities.GetStringResource("SelectSubForAddRemove"), _
                               StringUtilities.GetStringResource("ACspuGroupClimate"), StringUtilities.GetStringResource("ACadd"))
				MessageBox.Show(errorMessage, errorTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Exit Sub
			End If
			Dim spuCId As Int32 = CInt(lstAvaSpuGrpClms.SelectedValue)
			Dim result As Boolean = clmPro.addRunClmLookup(selRunClmId, spuCId)
			If result Then
				Dim tmpSelRunClmId As Int16 = selRunClmId
				updateAppAndAvaSpuGrpClms()
				updateTrvClm()
				AssumptionUtils.treeSelectLastTopLevelNode(trvClm, runClmIds, tmpSelRunClmId, True)
			End If
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try      
	End sub

	''' <summary>
	''' Loads the picked group scenario into the group tab's fields. A cleared selection converts to
	''' 0, and the check on the id then skips the row lookup.
	''' </summary>
	private sub lstSpuGrpClms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles lstSpuGrpClms.SelectedIndexChanged
		try
			If okToHandleIndexChanges Then
				selSpuGrpClmId = CType(lstSpuGrpClms.SelectedValue, Int16)
				If selSpuGrpClmId > 0 Then
					Dim row as GeneratedDataset.SPUGroupClimateScenarioData.tblSPUGroupClimateScenarioRow
					row = GeneratedDataset.SPUGroupClimateScenarioForm.Table.FindBySPUGroupClimateScenarioID(selSpuGrpClmId)
					txtSpuRcName.Text = row.Name
					txtSpuRcDesc.Text = row.Description
					cbSpuGrp.SelectedValue = row.SPUGroupID
				End If
			End If
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try
	End sub
#End Region

#Region " SPU Group Climate Button Event Handlers "
	''' <summary>
	''' Clearing the group combo starts the new record with no group, which updateSPURcRecord saves
	''' as group 1 unless one is picked.
	''' </summary>
	private sub btnAddSpuRc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnAddSpuRc.Click
		cbSpuGrp.SelectedIndex = -1
		addNewSpuRc = true
		enableEditSpuClm()
	End sub

	private sub btnCopySpuRc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnCopySpuRc.Click
		addNewSpuRc = true
		doingCopy = true
           ' Order matters. The record is created first so its id exists (updateSPURcRecord
           ' copies the source's effects row under it), then the source's climate rows are
           ' copied under that id.
           Dim newSPUGrpClmScnID As Integer = updateSPURcRecord()
           updateClimateRecord(newSPUGrpClmScnID)
		addNewSpuRc = false
		doingCopy = false
	End sub

	''' <summary>
	''' Same confirmation and reset flow as btnEditRc_Click, applied to the selected group scenario.
	''' </summary>
	private sub btnEditSpuRc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnEditSpuRc.Click
		Dim editable as Boolean = isSPUGroupClimateAssumptionEditable(CInt(selSpuGrpClmId))
		If editable = False Then 
			Dim message As String = String.Format(StringUtilities.GetStringResource("NonEditableRecord"), StringUtilities.GetStringResource("GroupClimate"))
			Dim caption As String = StringUtilities.GetStringResource("AddUpdateMsgBoxTitleGroupClimate")

			If MessageBox.Show(message, caption, _
				MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
				= DialogResult.No Then
				Exit sub
			Else
				RaiseEvent EventResetSimulation()
			End If
		End If
		doingEdit = true
		enableEditSpuClm()
	End sub

	''' <summary>
	''' Deletes the selected group scenario with the same confirmation rules as btnDelRc_Click.
	''' After a successful delete the lists are rebound and refiltered, the tree is rebuilt and the
	''' group tab is shown again; after a failure the list selection goes back to the scenario that
	''' could not be deleted.
	''' </summary>
	private sub btnDelSpuRc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnDelSpuRc.Click
		Try
			Dim spuCId As Int16 = selSpuGrpClmId
			Dim editable as Boolean = ProjectStatus.ProjectStatus.isSPUGroupClimateAssumptionEditable(CInt(spuCId))
			if editable = False
				Dim myMsg As String = String.Format(StringUtilities.GetStringResource("ConfirmDeleteProcessedRecord"), _
                                               StringUtilities.GetStringResource("GroupClimate"))
                   Dim myCap As String = StringUtilities.GetStringResource("DeleteConfirmTitleGroupClimate")
                   If MessageBox.Show(myMsg, myCap, MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                                           DialogResult.No Then
                       Exit Sub
                   End If
				Dim deleted as Boolean
                   deleted = GeneratedDataset.SPUGroupClimateScenarioForm.DeleteRow(CInt(spuCId))
                   If deleted Then
                       GeneratedDataset.RefreshAll.RefreshClimateDs()
                       ' The refresh leaves the lists needing new bindings, and the fresh views
                       ' need their filters set again, so these three calls run in this order.
                       UpdateBindingAfterDeleting()
                       updateAppAndAvaSpuGrpClms()
                       updateTrvClm()
                       tbCtrl.SelectedIndex = 1
                   Else
                       lstSpuGrpClms.SelectedValue = spuCId
                       MessageBox.Show(StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                                           String.Format(StringUtilities.GetStringResource("FailedToDelete"), StringUtilities.GetStringResource("GroupClimate")), _
                                           MessageBoxButtons.OK, MessageBoxIcon.Information)
                       Log.WriteLine(StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                                           LogIcons.Failed)
                   End If
               Else
                   Dim myMsg As String = String.Format(StringUtilities.GetStringResource("ConfirmDeleteUnProcessedRecord"), _
                                       StringUtilities.GetStringResource("GroupClimate"))
                   Dim myCap As String = StringUtilities.GetStringResource("DeleteConfirmTitleGroupClimate")
                   If MessageBox.Show(myMsg, myCap, MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                                           DialogResult.Yes Then
                       Dim deleted as Boolean
                       deleted = GeneratedDataset.SPUGroupClimateScenarioForm.DeleteRow(CInt(spuCId))
                       If deleted Then
                           GeneratedDataset.RefreshAll.RefreshClimateDs()
                           UpdateBindingAfterDeleting()
                           updateAppAndAvaSpuGrpClms()
                           updateTrvClm()
                           tbCtrl.SelectedIndex = 1
                       Else
                           lstSpuGrpClms.SelectedValue = spuCId
                           MessageBox.Show(StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                                               String.Format(StringUtilities.GetStringResource("FailedToDelete"), StringUtilities.GetStringResource("GroupClimate")), _
                                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                           Log.WriteLine(StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                                               LogIcons.Failed)
                       End If
                   End If
               End If
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try      
	End sub

	''' <summary>
	''' Mirrors btnSaveRc_Click for group scenarios: an add is saved at once, an edit only after
	''' confirmation.
	''' </summary>
	private sub btnSaveSpuRc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnSaveSpuRc.Click
		try
			if addNewSpuRc
				updateSPURcRecord()
				addNewSpuRc = false
			Else
				Dim message As String = String.Format(StringUtilities.GetStringResource("ConfirmUpdateRecord"), _
                               StringUtilities.GetStringResource("ACspuGroupClimate"))
				Dim caption As String = StringUtilities.GetStringResource("AddUpdateMsgBoxTitleACspuGroupClimate")
				If MessageBox.Show(message, caption, MessageBoxButtons.YesNo, _
					       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
					= DialogResult.Yes Then
					updateSPURcRecord()
				End If
				doingEdit = false
			End If
			disableEditSpuClm()
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try      
	End sub

	''' <summary>
	''' Passes the list's selected group scenario to the climate editor, then asks the host to close
	''' this composer.
	''' </summary>
	private sub btnEditClimate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnEdtClm.Click
		Dim spuCID As Int16 = CShort(lstSpuGrpClms.SelectedValue)
		RaiseEvent launchCeEvent(sender, New CeEvent(spuCID))
		RaiseEvent CloseClimateAssumptionComposer()
	End sub

	''' <summary>
	''' Clearing the selection and then setting it back forces a selection change even though the
	''' value is the same. lstSpuGrpClms_SelectedIndexChanged then reloads the stored name,
	''' description and group, dropping unsaved text.
	''' </summary>
	private sub btnCncelSpuClm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btnCancelSpuRc.Click
		Try
			Dim tmpsel as Int16 = CShort(lstSpuGrpClms.SelectedValue)
			lstSpuGrpClms.SelectedIndex = -1
			lstSpuGrpClms.SelectedValue = tmpsel
               err.SetError(txtSpuRcName, "")
			disableEditSpuClm()
			If addNewSpuRc Then
				addNewSpuRc = false
			ElseIf doingEdit Then
				doingEdit = False
			Else
				RaiseEvent CloseClimateAssumptionComposer()
			End If
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try      
	End sub

       ''' <summary>
       ''' When the group tab is shown, the same clear-then-set trick reloads the fields for
       ''' selSpuGrpClmId. If no group scenario has been chosen yet (id 0), the first list item is
       ''' selected and its id stored.
       ''' </summary>
       Private Sub tbCtrl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCtrl.SelectedIndexChanged
           Try
               If tbCtrl.SelectedIndex = 1 Then
                   Dim tmpsel As Int16 = selSpuGrpClmId
                   lstSpuGrpClms.SelectedIndex = -1
                   If tmpsel <> 0 Then
                       lstSpuGrpClms.SelectedValue = tmpsel
                   Else
                       lstSpuGrpClms.SelectedIndex = 0
                       selSpuGrpClmId = CShort(lstSpuGrpClms.SelectedValue)
                   End If
               End If
           Catch ex As Exception
               Log.WriteLine(ex.ToString, LogIcons.Failed)
           End Try
       End Sub


#End Region

#Region " Error Provider Handlers "
	''' <summary>
	''' Flags an empty or blank name with the error provider. The event is not cancelled, so focus
	''' can still leave the box, and saving still goes ahead with the default name.
	''' </summary>
	Private Sub txtRcName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRcName.Validating
		Try
			If Len(txtRcName.Text.Trim) = 0 Then
				err.SetError(txtRcName, StringUtilities.GetStringResource("EnterRecordName"))
			Else
				err.SetError(txtRcName, "")
			End If
		Catch ex As Exception
				Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try   
	End Sub

	''' <summary>
	''' Same blank-name check for the group scenario name box.
	''' </summary>
	Private Sub txtSpuRcName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSpuRcName.Validating
		Try
			If Len(txtSpuRcName.Text.Trim) = 0 Then
                   err.SetError(txtSpuRcName, StringUtilities.GetStringResource("EnterRecordName"))
			Else
				err.SetError(txtSpuRcName, "")
			End If
		Catch ex As Exception
			Log.WriteLine(ex.ToString, LogIcons.Failed)
		End Try   
	End Sub
#End Region

#Region " Properties "
	''' <summary>
	''' Reads and writes okToClose.
	''' </summary>
	Public Property AllowClose() As Boolean
		Get
			Return okToClose
		End Get
		Set(ByVal Value As Boolean)
			okToClose = Value
		End Set
	End Property

#End Region

#Region " Event handlers caused by changes in other components "
	''' <summary>
	''' Showing the control brings it to the front and turns the selection handlers back on; hiding
	''' turns them off, so binding changes made while it is hidden do not run them.
	''' </summary>
	Private Sub FrmClimateAssumptionComposer_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		If Me.Visible Then
			Me.BringToFront()
			okToHandleIndexChanges = True
		Else
			okToHandleIndexChanges = False
		End If
	End Sub

	''' <summary>
	''' Clearing the instance means the next getInstance call builds and binds a new control.
	''' </summary>
	Private Sub FrmClimateAssumptionComposer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
		' Set singleton instance to null when disposed
		_theInstance = Nothing
	End Sub
#End Region

End Class
