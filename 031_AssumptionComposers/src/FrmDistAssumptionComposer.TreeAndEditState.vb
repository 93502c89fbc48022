' Edits three kinds of disturbance assumption shown in tvDisturbance: run disturbances,
' disturbance groups and transition rules, each with its own tab in tbCtlDist. Each kind has an
' enable/disable pair that switches its fields between read-only viewing and editing, steered by
' the shared flags addNewInProgress, doingCopy and doingEdit. The save handlers read the form
' fields, fall back to defaults for a missing name, description or combo id, then add or update a
' row through the matching scenario form object and reselect it. The tree, radio, combo, tab and
' checkbox handlers do nothing while okToHandleIndexChanges is False; otherwise they rebuild the
' tree or refresh the run disturbance lists. Selecting a tree node binds that node by its depth
' and switches to the matching tab.
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports ArchiveIndexDataset
Imports AssumptionComposers.AssumptionUtils ' referencing shared functions
Imports InventoryGroupTools.InventoryGroup
Imports DbXmlUtilities.DBTools
Imports GeneratedDataset
Imports Logger
Imports stringUtils = [Global].StringUtilities

Partial Public Class FrmDistAssumptionComposer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Saves the disturbance group fields as a new row when newRecord is True, or as an update of
    ''' the row selected in lstDgs. Any exception is logged rather than shown, and the cursor is
    ''' reset after the Try block, so it returns to normal even when saving fails.
    ''' </summary>
    Private Sub handleBtnSaveDgs_Click(ByVal newRecord As Boolean)
        Me.Cursor = Cursors.WaitCursor
        Try
            ' Starts at 0 and is handed to AddRow. After the call it is used both for the lookup
            ' rows and to reselect the saved row in lstDgs.
            Dim _DsyDgsScenId As Int16 = 0
            Dim _name As String
            _name = txtDgsName.Text
            ' The copy prefix is added before the empty check. Copying a group with an empty name
            ' therefore gives the prefix plus a space, not the default name.
            If (doingCopy = True) Then
                _name = stringUtils.GetStringResource("CopyOf") & " " & _name
            End If
            ' The length limit is checked after the prefix is added. A 160-character name keeps
            ' only its first 149 characters.
            If Len(_name) = 0 Then
                _name = "New disturbance group assumption" ' getting around style/consistency rule for a name being required; 
            ElseIf Len(_name) > 150 Then
                _name = _name.Substring(0, 149)
            End If

            Dim _desc As String
            _desc = txtDgsDesc.Text
            ' An empty or missing description is replaced by the resource text followed by today's
            ' date in long form. A description longer than 255 characters keeps its first 254.
            If _desc = "" Or _desc Is Nothing Then 'getting around style/consistency rule for a desc required; 
                _desc = stringUtils.GetStringResource("ACCreatedOnDefaultDescription") & " " & Now.ToLongDateString
            ElseIf Len(_desc) > 255 Then
                _desc = _desc.Substring(0, 254)
            End If

            ' Each combo value falls back to id 1. This happens when nothing is selected
            ' (SelectedValue Nothing converts to 0) or when the value can't be converted to Int16.
            Dim _biomGrpId As Int16
            Try
                _biomGrpId = cbSpuGrpDgs.SelectedValue
                If _biomGrpId = 0 Then
                    _biomGrpId = 1
                End If
            Catch
                _biomGrpId = 1
            End Try

            ' Empty text leaves _tSince at its default of 0. Text that doesn't convert, such as
            ' "abc" or "70000" (too large for Int16), becomes 1. "5" is stored as 5.
            Dim _tSince As Int16
            Dim tssStr As String = txtTssDgs.Text
            If Len(tssStr) > 0 Then
                Try
                    _tSince = txtTssDgs.Text
                Catch
                    _tSince = 1
                End Try
            End If

            Dim _sigmaT As Int16
            Try
                _sigmaT = cbDtDgs.SelectedValue
                If _sigmaT = 0 Then
                    _sigmaT = 1
                End If
            Catch
                _sigmaT = 1
            End Try

            Dim _tranRuleId As Int16
            Try
                _tranRuleId = cbTrDgs.SelectedValue
                If _tranRuleId = 0 Then
                    _tranRuleId = 1
                End If
            Catch
                _tranRuleId = 1
            End Try

            Dim _success As Boolean = False
            Dim _title As String = Nothing

            ' The four trailing arguments (-1, -1, True, True) are passed the same way for both
            ' add and update.
            If newRecord = True Then
                _success = DisturbanceGroupScenarioForm.AddRow(_DsyDgsScenId, _name, _desc, 0, _biomGrpId, _tranRuleId, _sigmaT, _tSince, 0, False, -1, -1, True, True)

                ' Only after a successful insert, every row in the run disturbance multiplier
                ' table gets a lookup row pointing at the new group. A new group is therefore
                ' linked to all existing multiplier scenarios at once.
                If _success = True Then
                    For Each _rcd As DataRow In RunDistMultScenarioForm.Table.Rows
                        'CreDate, ModDate,ModBy,CreBy, RunDisturbanceMultiplierScenarioId,DisturbanceGroupScenarioId,MultiplierMergeMethodId
                        RunDistMultScenarioLookupForm.AddRow(_rcd.Item("RunDisturbanceMultiplierScenarioID"), _DsyDgsScenId, 1, True, True) 'default to MergeMethod =1 which is Override ( 1)
                    Next
                End If
            Else
                _DsyDgsScenId = lstDgs.SelectedValue
                _success = DisturbanceGroupScenarioForm.UpdateRow(_DsyDgsScenId, _name, _desc, 0, _biomGrpId, _tranRuleId, _sigmaT, _tSince, 0, False, -1, -1, True, True)
            End If

            ' The message is shown first, then the saved id is reselected. The run disturbance
            ' lists are then refreshed, because the group set they draw from may have changed.
            displayAddUpdateMessage(True, _success, newRecord, "disturbance group", "Disturbance Group")
            lstDgs.SelectedValue = _DsyDgsScenId
            handleCbDtSpuGrpRds_SelectedIndexChanged()
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Saves the transition rule fields as a new row or as an update of the row selected in lstTr.
    ''' Exceptions are logged and the cursor is reset afterwards.
    ''' </summary>
    Private Sub handleBtnSaveTr_Click(ByVal newRecord As Boolean)
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim _tranScenId As Int32 = 0
            Dim _name As String
            _name = txtTrName.Text
            ' Unlike the disturbance group save, the empty-name default is applied before the copy
            ' prefix. Copying an unnamed rule gives the prefix plus the default name. The
            ' 150-character limit is checked last, so it also covers the prefix.
            If Len(_name) = 0 Then _name = "New transition rule assumption" ' getting around style/consistency rule for a name being required; 
            If doingCopy = True Then _name = stringUtils.GetStringResource("CopyOf") & " " & _name
            If Len(_name) > 150 Then _name = _name.Substring(0, 149)

            Dim _desc As String
            _desc = txtTrDesc.Text
            ' Same defaulting as the disturbance group description: resource text plus the long
            ' date when empty, and the first 254 characters when longer than 255.
            If _desc = "" Or _desc Is Nothing Then
                _desc = stringUtils.GetStringResource("ACCreatedOnDefaultDescription") & " " & Now.ToLongDateString
            ElseIf Len(_desc) > 255 Then
                _desc = _desc.Substring(0, 254)
            End If

            ' The region group and the dt value both fall back to 1 when unselected (value 0) or
            ' when the value can't be converted.
            Dim _biomGrpId As Int16
            Try
                _biomGrpId = cbSpuGrpTr.SelectedValue
                If _biomGrpId = 0 Then _biomGrpId = 1
            Catch
                _biomGrpId = 1
            End Try

            Dim _sigmat As Integer = 1 'calling this sigmat because it matches the db column name so that it'll be sorted right for the cbDtRds combo 
            Try
                _sigmat = cbDtTr.SelectedValue
                If _sigmat = 0 Then _sigmat = 1
            Catch
                _sigmat = 1
            End Try

            Dim _success As Boolean
            If newRecord = True Then
                _success = SPUGroupTRScenarioForm.AddRow(_tranScenId, _name, _desc, _sigmat, _biomGrpId, True, True)
            Else
                ' For an update the id comes from the list selection. For an add it stays 0 going
                ' into AddRow and is then used to reselect the list.
                _tranScenId = lstTr.SelectedValue
                _success = SPUGroupTRScenarioForm.UpdateRow(_tranScenId, _name, _desc, _sigmat, _biomGrpId, True, True)
            End If

            displayAddUpdateMessage(True, _success, newRecord, "transition rule", "Transition Rule")
            lstTr.SelectedValue = _tranScenId
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds each button's tooltip by putting an entity resource name into an action resource
    ''' pattern. AddLookup and RemoveLookup take two names: the disturbance group and the run
    ''' disturbance it is linked to. One failed lookup skips the tooltips that follow it, because
    ''' they share a single Try block.
    ''' </summary>
    Private Sub setToolTips()
        Try
            setToolTip(tips, btnNewRds, String.Format(stringUtils.GetStringResource("AddNewTip"), stringUtils.GetStringResource("RunDisturbance")))
            setToolTip(tips, btnCopyRds, String.Format(stringUtils.GetStringResource("CopyTip"), stringUtils.GetStringResource("RunDisturbance")))
            setToolTip(tips, btnEdtRds, String.Format(stringUtils.GetStringResource("EditTip"), stringUtils.GetStringResource("RunDisturbance")))
            setToolTip(tips, btnDelRds, String.Format(stringUtils.GetStringResource("DeleteTip"), stringUtils.GetStringResource("RunDisturbance")))
            setToolTip(tips, btnSaveRds, String.Format(stringUtils.GetStringResource("SaveTip"), stringUtils.GetStringResource("RunDisturbance")))
            setToolTip(tips, btnCancel, String.Format(stringUtils.GetStringResource("CancelTip"), stringUtils.GetStringResource("RunDisturbance")))

            setToolTip(tips, btnNewDgs, String.Format(stringUtils.GetStringResource("AddNewTip"), stringUtils.GetStringResource("DisturbanceGroup")))
            setToolTip(tips, btnCopyDgs, String.Format(stringUtils.GetStringResource("CopyTip"), stringUtils.GetStringResource("DisturbanceGroup")))
            setToolTip(tips, btnEdtDgs, String.Format(stringUtils.GetStringResource("EditTip"), stringUtils.GetStringResource("DisturbanceGroup")))
            setToolTip(tips, btnDelDgs, String.Format(stringUtils.GetStringResource("DeleteTip"), stringUtils.GetStringResource("DisturbanceGroup")))
            setToolTip(tips, btnSaveDgs, String.Format(stringUtils.GetStringResource("SaveTip"), stringUtils.GetStringResource("DisturbanceGroup")))
            setToolTip(tips, btnCancelDgs, String.Format(stringUtils.GetStringResource("CancelTip"), stringUtils.GetStringResource("DisturbanceGroup")))
            setToolTip(tips, btnAddDgs, String.Format(stringUtils.GetStringResource("AddLookup"), stringUtils.GetStringResource("DisturbanceGroup"), stringUtils.GetStringResource("RunDisturbance")))
            setToolTip(tips, btnRmvDgs, String.Format(stringUtils.GetStringResource("RemoveLookup"), stringUtils.GetStringResource("DisturbanceGroup"), stringUtils.GetStringResource("RunDisturbance")))
            setToolTip(tips, btnEditDE, String.Format(stringUtils.GetStringResource("InvokeEditor"), stringUtils.GetStringResource("DisturbanceEventEditor")))

            setToolTip(tips, btnNewTr, String.Format(stringUtils.GetStringResource("AddNewTip"), stringUtils.GetStringResource("TransitionRule")))
            setToolTip(tips, btnCopyTr, String.Format(stringUtils.GetStringResource("CopyTip"), stringUtils.GetStringResource("TransitionRule")))
            setToolTip(tips, btnEdtTr, String.Format(stringUtils.GetStringResource("EditTip"), stringUtils.GetStringResource("TransitionRule")))
            setToolTip(tips, btnDelTr, String.Format(stringUtils.GetStringResource("DeleteTip"), stringUtils.GetStringResource("TransitionRule")))
            setToolTip(tips, btnSaveTr, String.Format(stringUtils.GetStringResource("SaveTip"), stringUtils.GetStringResource("TransitionRule")))
            setToolTip(tips, btnCancelTr, String.Format(stringUtils.GetStringResource("CancelTip"), stringUtils.GetStringResource("TransitionRule")))
            setToolTip(tips, btnEdtTranRule, String.Format(stringUtils.GetStringResource("InvokeEditor"), stringUtils.GetStringResource("TransitionRuleEditor")))
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Puts the run disturbance panel into edit mode. The text fields become writable, and only
    ''' Save stays enabled among the buttons. The group lists and the dt and region filters are
    ''' locked and the lists greyed, so the selection can't move while editing. The close button
    ''' becomes Cancel.
    ''' </summary>
    Private Sub enableEditRA()
        Try
            txtRdsName.ReadOnly = False
            txtRdsDesc.ReadOnly = False
            txtMultiplier.ReadOnly = False
            btnNewRds.Enabled = False
            btnCopyRds.Enabled = False
            btnEdtRds.Enabled = False
            btnDelRds.Enabled = False
            btnSaveRds.Enabled = True
            lstAppDgs.Enabled = False
            lstAvaDgs.Enabled = False
            lstAppDgs.BackColor = Color.LightGray
            lstAvaDgs.BackColor = Color.LightGray
            cbDtRds.Enabled = False
            cbSpuGrpRds.Enabled = False
            ckDt.Enabled = False
            ckSpuGrp.Enabled = False
            txtRdsName.Focus()
            ' For a new record the fields are cleared. The region id label shows the Ignore
            ' resource text instead of a previous value.
            If addNewInProgress = True Then
                txtRdsName.Text = ""
                txtRdsDesc.Text = ""
                txtMultiplier.Text = ""
                lblSpuIds.Text = stringUtils.GetStringResource("Ignore")
            End If
            btnCancel.Text = stringUtils.GetStringResource("Cancel")
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Reverses enableEditRA: the fields become read-only, the action buttons and filters are
    ''' enabled again, the lists return to white, and the cancel button reads Close.
    ''' </summary>
    Private Sub disableEditRA()
        Try
            txtRdsName.ReadOnly = True
            txtRdsDesc.ReadOnly = True
            txtMultiplier.ReadOnly = True
            btnNewRds.Enabled = True
            btnCopyRds.Enabled = True
            btnEdtRds.Enabled = True
            btnDelRds.Enabled = True
            btnSaveRds.Enabled = False
            cbDtRds.Enabled = True
            cbSpuGrpRds.Enabled = True
            ckDt.Enabled = True
            ckSpuGrp.Enabled = True
            lstAppDgs.Enabled = True
            lstAvaDgs.Enabled = True
            lstAppDgs.BackColor = Color.White
            lstAvaDgs.BackColor = Color.White
            btnCancel.Text = stringUtils.GetStringResource("Close")
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Puts the disturbance group panel into edit mode. It unlocks the name, description,
    ''' time-since text and the three combos, and leaves only Save enabled among the buttons. The
    ''' event editor button is disabled while editing.
    ''' </summary>
    Private Sub enableEidtDGA()
        Try
            txtDgsName.ReadOnly = False
            txtDgsDesc.ReadOnly = False
            txtTssDgs.ReadOnly = False
            btnNewDgs.Enabled = False
            btnCopyDgs.Enabled = False
            btnEdtDgs.Enabled = False
            btnDelDgs.Enabled = False
            btnSaveDgs.Enabled = True
            btnEditDE.Enabled = False

            cbDtDgs.Enabled = True
            cbSpuGrpDgs.Enabled = True
            cbTrDgs.Enabled = True

            txtDgsName.Focus()
            btnCancelDgs.Text = stringUtils.GetStringResource("Cancel")
            ' For a new record the three combos are left with no selection and the text fields
            ' cleared. The time-since field starts at "1".
            If addNewInProgress = True Then
                cbSpuGrpDgs.SelectedIndex = -1
                cbSpuGrpDgs.SelectedIndex = -1
                cbTrDgs.SelectedIndex = -1
                cbTrDgs.SelectedIndex = -1
                cbDtDgs.SelectedIndex = -1
                cbDtDgs.SelectedIndex = -1
                txtDgsName.Text = ""
                txtDgsDesc.Text = ""
                txtTssDgs.Text = "1"
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reverses enableEidtDGA: the text fields become read-only, the combos are disabled, the
    ''' action and event editor buttons are enabled again, and the cancel button reads Close.
    ''' </summary>
    Private Sub disableEditDGA()
        Try
            txtDgsName.ReadOnly = True
            txtDgsDesc.ReadOnly = True
            txtTssDgs.ReadOnly = True
            cbDtDgs.Enabled = False
            cbSpuGrpDgs.Enabled = False
            cbTrDgs.Enabled = False
            btnNewDgs.Enabled = True
            btnCopyDgs.Enabled = True
            btnEdtDgs.Enabled = True
            btnDelDgs.Enabled = True
            btnSaveDgs.Enabled = False
            btnEditDE.Enabled = True
            btnCancelDgs.Text = stringUtils.GetStringResource("Close")
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Puts the transition rule panel into edit mode. The name, description, dt, region group and
    ''' forest type controls become editable. Only Save stays enabled among the buttons, and the
    ''' rule editor button is locked until editing ends.
    ''' </summary>
    Private Sub enableEditTRA()
        Try
            txtTrName.ReadOnly = False
            txtTrDesc.ReadOnly = False
            cbDtTr.Enabled = True 'add and edit
            cbSpuGrpTr.Enabled = True
            cbSpuGrpTr.Enabled = True
            cbForestType.Enabled = True 'add and edit
            btnNewTr.Enabled = False
            btnCopyTr.Enabled = False
            btnEdtTr.Enabled = False
            btnDelTr.Enabled = False
            btnSaveTr.Enabled = True
            btnEdtTranRule.Enabled = False
            txtTrName.Focus()
            ' For a new record the text fields are cleared and the dt and region group combos are
            ' left with no selection. The forest type combo keeps its current value.
            If addNewInProgress = True Then
                txtTrName.Text = ""
                txtTrDesc.Text = ""
                cbDtTr.SelectedIndex = -1
                cbDtTr.SelectedIndex = -1
                cbSpuGrpTr.SelectedIndex = -1
                cbSpuGrpTr.SelectedIndex = -1
            End If

            btnCancelTr.Text = stringUtils.GetStringResource("Cancel")
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reverses enableEditTRA: the fields are locked, the action and rule editor buttons are
    ''' enabled again, and the cancel button reads Close.
    ''' </summary>
    Private Sub disableEditTRA()
        Try
            txtTrName.ReadOnly = True
            txtTrDesc.ReadOnly = True
            cbDtTr.Enabled = False '(add and edit)
            cbSpuGrpTr.Enabled = False
            cbSpuGrpTr.Enabled = False
            cbForestType.Enabled = False '(add and edit)
            btnNewTr.Enabled = True
            btnSaveTr.Enabled = False
            btnEdtTr.Enabled = True
            btnDelTr.Enabled = True
            btnCopyTr.Enabled = True
            btnEdtTranRule.Enabled = True
            btnCancelTr.Text = stringUtils.GetStringResource("Close")

        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub


    'tvDisturbance.AfterSelect: selecting a node -> call event handler for node type (RA,DG,TR)
    Private Sub cbDtTree_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDtTree.SelectedIndexChanged
        ' While okToHandleIndexChanges is False this and the other guarded handlers do nothing.
        ' Code that fills controls can clear the flag to keep these reactions from firing.
        If okToHandleIndexChanges = False Then Exit Sub
        invokeToUpdateTree()
    End Sub


    ''' <summary>
    ''' Binds the node the user picked. The guard keeps this from running while the tree is being
    ''' rebuilt with the flag cleared.
    ''' </summary>
    Private Sub tvDisturbance_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvDisturbance.AfterSelect
        If okToHandleIndexChanges = False Then Exit Sub
        defaultHandleTreeNodeSelection(True)
    End Sub
    ''' <summary>
    ''' When selected is False the first root node is used. An empty tree, or no selected node,
    ''' raises an exception that is logged and ignored.
    ''' </summary>
    Private Sub defaultHandleTreeNodeSelection(ByVal selected As Boolean)
        Try
            Dim sNode As TreeNode
            If selected Then
                sNode = tvDisturbance.SelectedNode
            Else
                ' With no selection the first root node is used.
                sNode = tvDisturbance.Nodes.Item(0)
            End If
            ' Depth is the node's level plus one. Depth 1
            ' is a run disturbance, 3 a disturbance group and 4 a transition rule. Depth 2 and
            ' anything deeper bind nothing.
            Select Case sNode.Level + 1
                Case 1
                    bindRdsNode(sNode)
                    ' Changing the tab raises tbCtlDist_SelectedIndexChanged when the index
                    ' actually changes. For tabs 1 and 2 that handler reselects lstDgs or lstTr
                    ' from lastDgsId or lastTrId.
                    tbCtlDist.SelectedIndex = 0
                Case 2
                    Return
                Case 3
                    bindDgsNode(sNode)
                    tbCtlDist.SelectedIndex = 1
                Case 4
                    bindTrNode(sNode)
                    tbCtlDist.SelectedIndex = 2
            End Select
            ' expanAll persists from the context menu. Once the user picks Expand All, every later
            ' selection expands the whole tree again.
            If expanAll = True Then
                tvDisturbance.ExpandAll()
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Switching radio buttons raises CheckedChanged on both of them, so only the one becoming
    ''' checked acts. Showing all types disables the type filter and rebuilds the tree.
    ''' </summary>
    Private Sub rdoAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoAll.CheckedChanged
        If okToHandleIndexChanges = False Then Exit Sub
        Try
            If rdoAll.Checked Then
                cbDtTree.Enabled = False
                invokeToUpdateTree()
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub rdoBy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoBy.CheckedChanged
        If okToHandleIndexChanges = False Then Exit Sub
        Try
            ' Setting -1 first makes sure the change to index 0 is a real change. The tree is then
            ' rebuilt for the first type even if it was already selected. The -1 step also raises
            ' the combo's handler.
            If rdoBy.Checked Then
                cbDtTree.Enabled = True
                cbDtTree.SelectedIndex = -1
                cbDtTree.SelectedIndex = 0
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the flag before expanding, so later node selections keep the tree expanded.
    ''' </summary>
    Private Sub conMenuExpall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        expanAll = True
        tvDisturbance.ExpandAll()
    End Sub

    Private Sub conMenuCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        tvDisturbance.CollapseAll()
        expanAll = False
    End Sub

    ''' <summary>
    ''' A change to either the dt or region group filter refreshes the run disturbance group lists.
    ''' </summary>
    Private Sub cbDtRds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDtRds.SelectedIndexChanged
        If okToHandleIndexChanges = False Then Exit Sub
        handleCbDtSpuGrpRds_SelectedIndexChanged()
    End Sub

    Private Sub cbSpuGrpRds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSpuGrpRds.SelectedIndexChanged
        If okToHandleIndexChanges = False Then Exit Sub
        handleCbDtSpuGrpRds_SelectedIndexChanged()
    End Sub

    Private Sub tbCtlDist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCtlDist.SelectedIndexChanged
        If okToHandleIndexChanges = False Then Exit Sub
        Try
            ' Tab 0 needs no reselection. For tabs 1 and 2 the list is cleared first, so assigning
            ' the same id again still counts as a change. An id of 0 equals Nothing for a number,
            ' so it is treated as no earlier choice and the first item is selected instead.
            Select Case tbCtlDist.SelectedIndex
                Case 0
                Case 1
                    lstDgs.SelectedIndex = -1
                    If Not (lastDgsId = Nothing) Then
                        lstDgs.SelectedValue = lastDgsId
                    Else
                        lstDgs.SelectedIndex = 0
                    End If
                Case 2
                    lstTr.SelectedIndex = -1
                    If Not (lastTrId = Nothing) Then
                        lstTr.SelectedValue = lastTrId
                    Else
                        lstTr.SelectedIndex = 0
                    End If
            End Select
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the checkbox into dtChecked and enables the dt filter combo only when checked. It
    ''' then refreshes the lists so the filter takes effect or is dropped at once.
    ''' </summary>
    Private Sub ckDt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckDt.CheckedChanged
        If okToHandleIndexChanges = False Then Exit Sub
        If ckDt.Checked Then
            dtChecked = True
            cbDtRds.Enabled = True
        Else
            dtChecked = False
            cbDtRds.Enabled = False
        End If
        handleCbDtSpuGrpRds_SelectedIndexChanged()
    End Sub

    ''' <summary>
    ''' Same as ckDt_CheckedChanged, but for the region group filter, stored in spuGrpChecked.
    ''' </summary>
    Private Sub ckSpuGrp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckSpuGrp.CheckedChanged
        If okToHandleIndexChanges = False Then Exit Sub
        If ckSpuGrp.Checked Then
            spuGrpChecked = True
            cbSpuGrpRds.Enabled = True
        Else
            spuGrpChecked = False
            cbSpuGrpRds.Enabled = False
        End If
        handleCbDtSpuGrpRds_SelectedIndexChanged()

    End Sub

    ''' <summary>
    ''' Starts a new run disturbance. The flag tells enableEditRA to clear the fields, and the later
    ''' save to add a row rather than update one.
    ''' </summary>
    Private Sub btnNewRds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewRds.Click
        addNewInProgress = True
        enableEditRA()
    End Sub

    ''' <summary>
    ''' Copying skips edit mode. It runs the save path straight away as a new record with doingCopy
    ''' set, then clears both flags so later saves are ordinary.
    ''' </summary>
    Private Sub btnCopyRds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyRds.Click
        addNewInProgress = True
        doingCopy = True
        handleBtnSaveRds_Click(addNewInProgress)
        addNewInProgress = False
        doingCopy = False
    End Sub

#Region "save buttons"
    'Save for  RDS, DGS, TR
    Private Sub btnSaveRds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveRds.Click
        ' Saves with the current add/edit mode, then returns the panel to read-only and ends the
        ' edit.
        handleBtnSaveRds_Click(addNewInProgress)
        disableEditRA()
        doingEdit = False
    End Sub

#End Region
#Region "Associate or disassoc disturb group with run disturbance"
    ''' <summary>
    ''' Links the groups selected in lstAvaDgs to the current run disturbance (lastRdsId). With
    ''' nothing selected, an error box is shown and nothing changes.
    ''' </summary>
    Private Sub btnAddDgsAssociation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDgs.Click
        Dim msg As String = Nothing
        Dim title As String = Nothing
        Try
            If (lstAvaDgs.SelectedIndices.Count = 0) Then
                msg = String.Format(stringUtils.GetStringResource("SelectSubForAddRemove"), stringUtils.GetStringResource("ACdisturbanceGroup"), stringUtils.GetStringResource("ACadd"))
                title = String.Format(stringUtils.GetStringResource("TitleForAddRemoveSub"), stringUtils.GetStringResource("Disturbance Group"), stringUtils.GetStringResource("ACadd"))
                Dim result As DialogResult = MessageBox.Show(msg, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Dim selectedDgList As ListBox.SelectedObjectCollection = lstAvaDgs.SelectedItems
            Dim rdsId As Int16
            Dim success As Boolean = distPro.insertRdsLookupByAddingDgs(lastRdsId, selectedDgList)
            'selectedSubs has info on the last disturb group searched so that the list
            'of available subs will no longer include this sub in the list.
            RunDisturbanceScenarioLookupForm.DisposeFrm()
            ' The lists, tree and selection are refreshed before any failure message is shown. The
            ' user therefore sees the current state even when the insert reports failure.
            handleCbDtSpuGrpRds_SelectedIndexChanged()
            ' The id is taken before the tree rebuild, so the same top-level node can be
            ' reselected in the rebuilt tree through rdsIDArray.
            rdsId = lastRdsId
            updateTreeviewDisplay()

            treeSelectLastTopLevelNode(tvDisturbance, rdsIDArray, rdsId, True)
            If success = False Then
                msg = String.Format(stringUtils.GetStringResource("FailedAssociateDGS"), stringUtils.GetStringResource("ACdisturbanceGroup"))
                title = String.Format(stringUtils.GetStringResource("TitleForAddRemoveSub"), stringUtils.GetStringResource("ACdisturbanceGroup"), stringUtils.GetStringResource("ACadd"))
                Dim result As DialogResult = MessageBox.Show(msg, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

#End Region
End Class
