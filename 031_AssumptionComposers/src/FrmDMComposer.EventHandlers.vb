' Event handlers for a user control that builds disturbance matrix assumptions at two levels: run
' DMs and SPU group DMs, plus lookup rows that link SPU group DMs to a run DM. Handlers set shared
' form flags (addNewRunDm, addNewSpuGrpDm, doingEdit, doingCopy, showAll, expandAll, distType,
' selSpuGrpId) before calling helpers elsewhere in the partial class, and those helpers read the
' flags, so the order of these steps matters. Deletes go through the GeneratedDataset forms'
' DeleteRow. On success the disturbance matrix dataset is refreshed, bindings are rebuilt and the
' tree is redrawn; a False return is reported as a foreign key failure. Changing or deleting a
' record that ProjectStatus reports as not editable needs a confirmation that defaults to No, and
' an edit that goes ahead raises EventResetSimulation first.
Imports [Global]
Imports [Global].StringUtilities
Imports Logger
Imports DbXmlUtilities

Partial Public Class FrmDMComposer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each tooltip fills a verb template with an entity label: run DM buttons use "RunDM", SPU
    ''' group buttons use "SPUDM", and the two lookup buttons take both labels. An exception is
    ''' logged and leaves every tooltip after the failing call unset.
    ''' </summary>
    Private Sub setToolTips()
        Try
            AssumptionUtils.setToolTip(tips, btnAddDm, String.Format(GetStringResource("AddNewTip"), GetStringResource("RunDM")))
            AssumptionUtils.setToolTip(tips, btnCopyDm, String.Format(GetStringResource("CopyTip"), GetStringResource("RunDM")))
            AssumptionUtils.setToolTip(tips, btnEditDm, String.Format(GetStringResource("EditTip"), GetStringResource("RunDM")))
            AssumptionUtils.setToolTip(tips, btnDelDm, String.Format(GetStringResource("DeleteTip"), GetStringResource("RunDM")))
            AssumptionUtils.setToolTip(tips, btnSaveDm, String.Format(GetStringResource("SaveTip"), GetStringResource("RunDM")))
            AssumptionUtils.setToolTip(tips, btnCancel, String.Format(GetStringResource("CancelTip"), GetStringResource("RunDM")))
            AssumptionUtils.setToolTip(tips, btnAddGrpDm, String.Format(GetStringResource("AddNewTip"), GetStringResource("SPUDM")))
            AssumptionUtils.setToolTip(tips, btnCopyGrpDm, String.Format(GetStringResource("CopyTip"), GetStringResource("SPUDM")))
            AssumptionUtils.setToolTip(tips, btnEditGrpDm, String.Format(GetStringResource("EditTip"), GetStringResource("SPUDM")))
            AssumptionUtils.setToolTip(tips, btnDelGrpDm, String.Format(GetStringResource("DeleteTip"), GetStringResource("SPUDM")))
            AssumptionUtils.setToolTip(tips, btnSaveGrpDm, String.Format(GetStringResource("SaveTip"), GetStringResource("SPUDM")))
            AssumptionUtils.setToolTip(tips, btnCancelSpuGrpDm, String.Format(GetStringResource("CancelTip"), GetStringResource("SPUDM")))
            AssumptionUtils.setToolTip(tips, btnAddAva, String.Format(GetStringResource("AddLookup"), GetStringResource("SPUDM"), GetStringResource("RunDM")))
            AssumptionUtils.setToolTip(tips, btnRemoveApp, String.Format(GetStringResource("RemoveLookup"), GetStringResource("SPUDM"), GetStringResource("RunDM")))
            AssumptionUtils.setToolTip(tips, btnLaunchDm, String.Format(GetStringResource("InvokeEditor"), GetStringResource("DisturbanceMatrixEditor")))
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' DeleteRow returns False when the row cannot be removed. On success the refresh runs in this
    ''' order: dataset, bindings, applied and available lists, tree, and then tab index 1. This
    ''' method has no Try, so exceptions reach the caller's handler.
    ''' </summary>
    Private Sub DeleteSPUGroupDMAssumption(ByVal delKey As Short)
        If GeneratedDataset.SPUGroupDMScenarioForm.DeleteRow(delKey, True, True) Then
            GeneratedDataset.RefreshAll.RefreshDisturbanceMatrixDs()
            UpdateBindingAfterDeleting()
            updateAppAndAvaSpuGrpDms()
            updateTrvDm(True)
            tbCtrl.SelectedIndex = 1
        Else
            ' On failure the list is put back on the record that was kept, so the message refers
            ' to the visible row.
            lstSpuGrpDm.SelectedValue = delKey
            MessageBox.Show(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), String.Format(GetStringResource("FailedToDelete"), GetStringResource("SPUDM")), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Log.WriteLine(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"))
        End If
    End Sub

    ''' <summary>
    ''' showAll decides which tree builder runs here and which selection path TrvDm_AfterSelect
    ''' takes. A distType of -1 marks "all types", and the type combo is disabled because it has no
    ''' effect then.
    ''' </summary>
    Private Sub rdoAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoAll.CheckedChanged
        Try
            If rdoAll.Checked Then
                showAll = True
                distType = -1
                cbTrvDist.Enabled = False
                buildTreeDMByAllDistType()
            Else
                showAll = False
                cbTrvDist.Enabled = True
                ' Switching to one type reads the combo's current value at once, so the tree is
                ' rebuilt without waiting for a selection change.
                distType = CType(cbTrvDist.SelectedValue, Short)
                buildTreeDMBySelectedDistType()
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The handler does nothing while showAll is set, and also while okToHandleIndexChanges is
    ''' False.
    ''' </summary>
    Private Sub cbTrvDist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTrvDist.SelectedIndexChanged
        If Not showAll Then
            Try
                If okToHandleIndexChanges Then
                    distType = CType(cbTrvDist.SelectedValue, Short)
                    buildTreeDMBySelectedDistType()
                    ' A rebuild replaces the nodes, so the expand state that the context menu
                    ' stored in expandAll is applied again here.
                    If expandAll Then TrvDm.ExpandAll() 'show all treenodes if Expand flag is set
                End If
            Catch ex As Exception
                Log.WriteLine(ex.ToString)
            End Try
        End If
    End Sub

    Private Sub TrvDm_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TrvDm.AfterSelect
        Try
            ' The selection path must match the builder used for the current tree, and showAll
            ' records which builder that was.
            If showAll Then processTrvSelectionWithAllDistType() Else processTrvSelectionWithOneDistType()
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    'Expand Treeview and Collapse Treeview MenuItem
    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' expandAll is stored so that later rebuilds from cbTrvDist keep the tree expanded.
        TrvDm.ExpandAll()
        expandAll = True
    End Sub
    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        TrvDm.CollapseAll()
        ' Clearing the flag stops cbTrvDist rebuilds from expanding the tree again.
        expandAll = False
    End Sub

    Private Sub cbDmSpuGrp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDmSpuGrp.SelectedIndexChanged
        Try
            ' The combo is enabled only while chkSpuGrp is checked, so changes made while the
            ' filter is off are ignored.
            If cbDmSpuGrp.Enabled Then
                selSpuGrpId = cbDmSpuGrp.SelectedValue
                updateAppAndAvaSpuGrpDms()
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub chkSpuGrp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpuGrp.CheckedChanged
        Try
            If chkSpuGrp.Checked Then

                ' The filter starts from the group already shown in the combo instead of waiting
                ' for the user to pick one.
                selSpuGrpId = cbDmSpuGrp.SelectedValue()
                cbDmSpuGrp.Enabled = True
            Else
                ' -1 is the value written when the SPU group filter is turned off.
                selSpuGrpId = -1
                cbDmSpuGrp.Enabled = False
            End If

            ' The applied and available lists are refreshed in both branches, because either
            ' change alters selSpuGrpId.
            updateAppAndAvaSpuGrpDms()
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub btnAddDm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDm.Click
        ' The flag must be set before editing starts: btnSaveDm_Click reads it to choose a silent
        ' insert over a confirmed update.
        addNewRunDm = True
        enableEditRunDm()
    End Sub

    Private Sub btnCopyDm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyDm.Click
        ' A copy has no edit stage. The record is written at once with both flags set, then the
        ' flags are cleared so the next Save is not treated as an add.
        addNewRunDm = True
        doingCopy = True
        updateRunDmRecord(addNewRunDm)
        addNewRunDm = False
        doingCopy = False
    End Sub

    Private Sub btnEditDm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditDm.Click
        ' A record the project status marks as not editable can still be changed, but only after a
        ' Yes answer, and then the simulation reset event is raised first.
        Dim isEditable As Boolean = ProjectStatus.ProjectStatus.isRunDMAssumptionEditable(selRunDmId)
        If Not isEditable Then
            'ask user
            Dim input As DialogResult
            Dim msg As String = String.Format(GetStringResource("NonEditableRecord"), GetStringResource("RunDM"))
            Dim title As String = GetStringResource("AddUpdateMsgBoxTitleRunDM")

            input = MessageBox.Show(msg, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If input = DialogResult.No Then Return
            RaiseEvent EventResetSimulation()
        End If
        doingEdit = True
        ' The id being edited is remembered before the controls become editable.
        lastEditRdmId = selRunDmId
        enableEditRunDm()
    End Sub

    Private Sub btnDelDm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelDm.Click

        Try
            ' The id is read once and used for the status check, the row delete and the Options
            ' removal.
            Dim del As Short = selRunDmId

            Dim isEditable As Boolean = ProjectStatus.ProjectStatus.isRunDMAssumptionEditable(del)

            ' Both branches delete the same way; the only difference is the prompt, which warns
            ' about a processed record when the assumption is not editable.
            If Not isEditable Then
                Dim msg As String = String.Format(GetStringResource("ConfirmDeleteProcessedRecord"), GetStringResource("RunDM"))
                Dim title As String = GetStringResource("DeleteConfirmTitleSPUgroupDM")
                Dim choice As DialogResult

                choice = MessageBox.Show(msg, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If choice = DialogResult.No Then
                    Return
                End If

                If GeneratedDataset.RunDMScenarioForm.DeleteRow(del, True, True) Then
                    GeneratedDataset.RefreshAll.RefreshDisturbanceMatrixDs()
                    UpdateBindingAfterDeleting()
                    updateTrvDm(True)

                    'remove from Options file
                    Dim opts As Options = Options.getInstance("", True)
                    opts.delAssumptionValue(XmlUtil.DIST_MATRIX, del)
                    opts.save()
                Else
                    MessageBox.Show(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), String.Format(GetStringResource("FailedToDelete"), GetStringResource("RunDM")), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Log.WriteLine(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"))
                End If


            Else

                'ask the user before deleting this run DM
                Dim msg As String = String.Format(GetStringResource("ConfirmDeleteUnProcessedRecord"), GetStringResource("RunDM"))
                Dim title As String = GetStringResource("DeleteConfirmTitleSPUgroupDM")
                Dim msgBoxResult As DialogResult
                msgBoxResult = MessageBox.Show(msg, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If msgBoxResult = DialogResult.Yes Then
                    If GeneratedDataset.RunDMScenarioForm.DeleteRow(del, True, True) Then
                        GeneratedDataset.RefreshAll.RefreshDisturbanceMatrixDs()
                        UpdateBindingAfterDeleting()
                        updateTrvDm(True)

                        'remove from Options file
                        Dim opts As Options = Options.getInstance("", True)
                        opts.delAssumptionValue(XmlUtil.DIST_MATRIX, del)
                        opts.save()
                    Else
                        MessageBox.Show(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), String.Format(GetStringResource("FailedToDelete"), GetStringResource("RunDM")), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Log.WriteLine(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"))

                    End If
                End If

            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try


    End Sub

    Private Sub btnSaveDm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveDm.Click
        Try
            Dim msg As String
            Dim title As String
            Dim msgBoxResult As DialogResult

            ' A new record is saved without a prompt. An existing record needs a Yes, and
            ' doingEdit is cleared whatever the answer.
            If addNewRunDm Then
                updateRunDmRecord(addNewRunDm)
                addNewRunDm = False
            Else
                msg = String.Format(GetStringResource("ConfirmUpdateRecord"), GetStringResource("ACrunDisturbanceMatrix"))
                title = GetStringResource("AddUpdateMsgBoxTitleRunDM")
                msgBoxResult = MessageBox.Show(msg, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If msgBoxResult = DialogResult.Yes Then
                    updateRunDmRecord(addNewRunDm)
                End If
                doingEdit = False
            End If

            ' Edit mode ends here even when the user answered No, so that answer drops the pending
            ' edit.
            disableEditRunDm()
        Catch Ex As Exception
            Log.WriteLine(Ex.ToString)
        End Try
    End Sub

    Private Sub btnRemoveApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveApp.Click

        Try
            Dim i As Integer = lstAppDm.SelectedIndex
            Dim msg As String, title As String
            'if no item selected, ask the user to pick one
            If i = -1 Then
                msg = String.Format(GetStringResource("SelectSubForAddRemove"), GetStringResource("SPUDM"), GetStringResource("ACremove"))
                title = String.Format(GetStringResource("TitleForAddRemoveSub"), GetStringResource("ACspuGroupDisturbanceMatrix"), GetStringResource("ACremove"))
                MessageBox.Show(msg, title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            ' The lookup row is keyed by the pair of current run DM id and selected SPU group DM
            ' id.
            GeneratedDataset.RunDMScenarioLookupForm.DeleteRow(selRunDmId, CInt(lstAppDm.SelectedValue), True, True)
            updateAppAndAvaSpuGrpDms()

            'refresh Treeview and display the last Source node has been added
            Dim delRunDmTrvNodeKey As Short = selRunDmId
            updateTrvDm(False)
            AssumptionUtils.treeSelectLastTopLevelNode(TrvDm, allRunDmIds, delRunDmTrvNodeKey, True)
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub btnAddAva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAva.Click
        Dim msg As String = Nothing
        Dim title As String = String.Format(GetStringResource("TitleForAddRemoveSub"), GetStringResource("ACspuGroupDisturbanceMatrix"), GetStringResource("ACadd"))

        Try
            Dim i As Integer = lstAvaDm.SelectedIndex
            'if no item selected, ask the user to pick one
            If i = -1 Then
                msg = String.Format(GetStringResource("SelectSubForAddRemove"), GetStringResource("SPUDM"), GetStringResource("ACadd"))
                MessageBox.Show(msg, title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            ' SelectedValue is converted implicitly to Short here.
            Dim spugroupRDMId As Short = lstAvaDm.SelectedValue
            ' The lists are refreshed only when the lookup was added. The tree below is rebuilt
            ' and reselected either way.
            Dim result As Boolean = dmPro.addRunDmLookup(selRunDmId, spugroupRDMId)
            If result Then
                updateAppAndAvaSpuGrpDms()
            End If


            'refresh Treeview and display the last Source node has been added
            Dim delRunDmTrvNodeKey As Short = selRunDmId

            updateTrvDm(False)

            AssumptionUtils.treeSelectLastTopLevelNode(TrvDm, allRunDmIds, delRunDmTrvNodeKey, True)
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try

            err.SetError(txtDmName, "")
            ' AfterSelect fires only when the selection changes. Moving to the last node and then
            ' to the first forces a reload from the first node and drops unsaved edits; with a
            ' one-node tree no change happens and no event fires. An empty tree makes Nodes(-1)
            ' throw, the exception is logged, and the remaining steps are skipped.
            TrvDm.SelectedNode = TrvDm.Nodes(TrvDm.Nodes.Count - 1)
            TrvDm.SelectedNode = TrvDm.Nodes(0)
            disableEditRunDm()
            ' Cancel ends an add or an edit. Pressed when neither is in progress, it closes the
            ' composer.
            If addNewRunDm Then
                addNewRunDm = False
            ElseIf doingEdit Then
                doingEdit = False
            Else
                RaiseEvent CloseDMAssumptionComposer()
            End If

        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub lstSpuGrpDm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSpuGrpDm.SelectedIndexChanged
        Try
            If okToHandleIndexChanges Then
                ' When the selection is cleared, SelectedValue is Nothing and converts to 0, so
                ' the > 0 test skips loading the fields.
                selSpuGrpDmId = CType(lstSpuGrpDm.SelectedValue, Short)
                If selSpuGrpDmId > 0 Then
                    Dim row As GeneratedDataset.SPUGroupDMScenarioData.tblSPUGroupDMScenarioRow = _
                    GeneratedDataset.SPUGroupDMScenarioForm.Table.FindBySPUGroupDMScenarioID(selSpuGrpDmId)
                    txtSpuGrpDmName.Text = row.Name
                    txtSpuGrpDmDesc.Text = row.Description
                    cbSpuGrp.SelectedValue = row.SPUGroupID
                    ' Setting the disturbance type raises cbSpuGrpDist_SelectedIndexChanged, which
                    ' may narrow dvDistMatrix to the DM associated with this record.
                    cbSpuGrpDist.SelectedValue = row.DistTypeID
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub btnAddGrpDm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddGrpDm.Click
        ' The add flag is set before the editor opens, and btnSaveGrpDm_Click reads it.
        addNewSpuGrpDm = True
        enableEditSpuDm()
    End Sub

    Private Sub btnCopyGrpDm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyGrpDm.Click
        ' As with the run DM copy, the record is written at once and both flags are reset
        ' afterwards.
        addNewSpuGrpDm = True
        doingCopy = True
        updateSPUGrpDmRecord(addNewSpuGrpDm)
        addNewSpuGrpDm = False
        doingCopy = False
    End Sub

    Private Sub btnEditGrpDm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditGrpDm.Click
        Dim isEditable As Boolean = ProjectStatus.ProjectStatus.isSPUGroupDMAssumptionEditable(selSpuGrpDmId)
        ' The filter is cleared so every disturbance matrix can be chosen during the edit;
        ' cbSpuGrpDist does not filter again while doingEdit is set.
        dvDistMatrix.RowFilter = ""
        If Not isEditable Then
            Dim input As DialogResult
            Dim msg As String = String.Format(GetStringResource("NonEditableRecord"), GetStringResource("SPUDM"))
            Dim title As String = GetStringResource("AddUpdateMsgBoxTitleACspuGroupDisturbanceMatrix")
            input = MessageBox.Show(msg, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If input = DialogResult.No Then Return
            RaiseEvent EventResetSimulation()
        End If

        doingEdit = True
        enableEditSpuDm()
    End Sub

    Private Sub btnDelGrpDm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelGrpDm.Click
        Try
            ' The id is captured before any dialog, and both branches pass it to
            ' DeleteSPUGroupDMAssumption.
            Dim del As Short = selSpuGrpDmId
            Dim isEditable As Boolean = ProjectStatus.ProjectStatus.isSPUGroupDMAssumptionEditable(del)

            If Not isEditable Then
                Dim msg As String = String.Format(GetStringResource("ConfirmDeleteProcessedRecord"), GetStringResource("SPUDM"))
                Dim title As String = GetStringResource("DeleteConfirmTitleSPUDM")
                Dim choice As DialogResult

                choice = MessageBox.Show(msg, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If choice = DialogResult.No Then
                    Return
                End If

                DeleteSPUGroupDMAssumption(del)
            Else
                Dim msg As String = String.Format(GetStringResource("ConfirmDeleteUnProcessedRecord"), GetStringResource("SPUDM"))
                Dim title As String = GetStringResource("DeleteConfirmTitleSPUDM")
                Dim msgBoxResult As DialogResult
                msgBoxResult = MessageBox.Show(msg, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If msgBoxResult = DialogResult.Yes Then
                    DeleteSPUGroupDMAssumption(del)
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub btnSaveGrpDm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveGrpDm.Click

        Try
            Dim msg As String, title As String, msgBoxResult As DialogResult

            ' An add is saved without a prompt. An update needs a Yes and also redraws the tree,
            ' and doingEdit is cleared whatever the answer.
            If addNewSpuGrpDm Then
                updateSPUGrpDmRecord(addNewSpuGrpDm)
                addNewSpuGrpDm = False
            Else
                msg = String.Format(GetStringResource("ConfirmUpdateRecord"), GetStringResource("ACspuGroupDisturbanceMatrix"))
                title = GetStringResource("AddUpdateMsgBoxTitleACspuGroupDisturbanceMatrix")
                msgBoxResult = MessageBox.Show(msg, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If msgBoxResult = DialogResult.Yes Then
                    updateSPUGrpDmRecord(addNewSpuGrpDm)
                    updateTrvDm(False)
                End If
                doingEdit = False

            End If

            ' Edit mode always ends, and the view returns to tab index 1, the same tab a
            ' successful delete switches to.
            disableEditSpuDm()
            tbCtrl.SelectedIndex = 1
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancelSpuDm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelSpuGrpDm.Click
        Try
            ' Clearing the selection and then restoring the same id forces SelectedIndexChanged to
            ' run, which reloads the fields from the stored row and drops edits. The -1 step loads
            ' nothing because its value converts to 0.
            Dim id As Short = lstSpuGrpDm.SelectedValue
            lstSpuGrpDm.SelectedIndex = -1
            lstSpuGrpDm.SelectedValue = id
            err.SetError(txtSpuGrpDmName, "")
            disableEditSpuDm()
            ' A cancel with no add or edit in progress closes the composer, as on the run DM side.
            If addNewSpuGrpDm Then
                addNewSpuGrpDm = False
            ElseIf doingEdit Then
                doingEdit = False
            Else
                RaiseEvent CloseDMAssumptionComposer()
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub cbSpuGrpDist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSpuGrpDist.SelectedIndexChanged
        Try
            If okToHandleIndexChanges Then
                If Not IsNothing(cbSpuGrpDist.SelectedValue) Then
                    ' The association table is searched for rows that belong to the selected SPU
                    ' group DM.
                    Dim associationRows As DataRow() = GeneratedDataset.DMAssociationForm.Table.Select("SPUGroupDMScenarioID =" + CStr(lstSpuGrpDm.SelectedValue))
                    lastEditRdmId = selRunDmId
                    ' The DM view is narrowed only when exactly one association exists and no edit
                    ' is in progress. With zero or several matches the current filter is left as
                    ' it is. For example, a single row with DMID 7 gives the filter "DMID = 7".
                    If associationRows.Length = 1 And Not doingEdit Then
                        dvDistMatrix.RowFilter = "DMID = " & CStr(associationRows(0)("DMID"))
                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub btnDm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLaunchDm.Click
        Try
            Dim selDmId As Short = cbDistMatrix.SelectedValue
            Dim selDmName As String = cbDistMatrix.Text
            ' The structure id comes from the DM table row for the chosen matrix. If no row has
            ' that id the lookup yields Nothing, the access throws, and neither event is raised.
            Dim selDmDimensionId As Short = GeneratedDataset.DMForm.Table.FindByDMID(selDmId).DMStructureID

            ' The editor is launched first and the composer is closed second.
            RaiseEvent launchDmEditor(selDmId, selDmName, selDmDimensionId)
            RaiseEvent CloseDMAssumptionComposer()
        Catch ex As Exception

            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub txtDmName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDmName.Validating
        Try
            ' Text that is empty or only whitespace sets the error provider message. e.Cancel is
            ' not set, so focus can still leave the box, and btnCancel_Click clears this message.
            If Len(txtDmName.Text.Trim) = 0 Then
                err.SetError(txtDmName, "Enter record name")
            Else
                err.SetError(txtDmName, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

End Class
