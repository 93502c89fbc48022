' Button, list and validation handlers for a user control that composes disturbance assumptions
' from three kinds of records: run disturbance scenarios shown in the tree view, disturbance group
' scenarios in lstDgs, and transition rule scenarios in lstTr. Shared form flags steer the flow:
' addNewInProgress, doingEdit and doingCopy decide what the save and cancel handlers do, and
' okToHandleIndexChanges gates the list and combo handlers. Edit and delete first ask whether the
' record is still editable; a record that is not needs an extra confirmation, and editing it
' raises EventResetSimulation. A successful delete is followed by a dataset refresh,
' UpdateBindings and updateTreeviewDisplay, in that order, so the controls rebind to fresh tables.
Imports System.Text
Imports Logger
Imports DbXmlUtilities.XmlUtil
Imports DbXmlUtilities
Imports [Global].StringUtilities
Imports ProjectStatus.ProjectStatus

Partial Public Class FrmDistAssumptionComposer
    Inherits UserControl

#Region "Treeview Element Related Buttons"

#Region "Run Disturbance Related Buttons"
    ''' <summary>
    ''' Removes the disturbance groups selected in lstAppDgs from the run disturbance scenario held
    ''' in lastRdsId, then rebuilds the dependent lists and the tree. Any exception is only logged,
    ''' so a failure leaves the form as it was with no message to the user.
    ''' </summary>
    Private Sub btnRmvDgsAssociation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRmvDgs.Click

        Try

            Dim sErrorMsg As String
            Dim sMsgBoxTitle As String

            ' With nothing selected there is nothing to remove, so the user gets an error box
            ' built from resource templates and the handler exits before touching the data.
            If Me.lstAppDgs.SelectedItems.Count = 0 Then
                sErrorMsg = String.Format(GetStringResource("SelectSubForAddRemove"), GetStringResource("ACdisturbanceGroup"), GetStringResource("ACremove"))
                sMsgBoxTitle = String.Format(GetStringResource("TitleForAddRemoveSub"), GetStringResource("Disturbance Group"), GetStringResource("ACremove"))
                MessageBox.Show(sErrorMsg, sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The whole SelectedItems collection goes to distPro in one call, together with the
            ' scenario ID, so several groups can be removed at once.
            distPro.RemoveLookupByRdsAndDgsList(Me.lastRdsId, Me.lstAppDgs.SelectedItems)
            ' Re-runs the combo selection logic by hand so the lists of applied and available
            ' groups reflect the removal before the tree is redrawn.
            Me.handleCbDtSpuGrpRds_SelectedIndexChanged()
            Me.updateTreeviewDisplay()

            ' Redrawing the tree clears its selection, so the node for lastRdsId is selected again
            ' to keep the user on the same run disturbance scenario.
            AssumptionUtils.treeSelectLastTopLevelNode(tvDisturbance, rdsIDArray, lastRdsId, True)

        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the run disturbance scenario in lastRdsId after a confirmation whose wording depends
    ''' on whether the record is still editable. On success it also removes the stored assumption
    ''' value for that ID from the options and saves them.
    ''' </summary>
    Private Sub btnDelRds_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelRds.Click
        Try
            ' The ID is copied first because the refresh and rebinding after the delete can change
            ' lastRdsId, while the options entry must still be removed under the deleted ID.
            Dim RunDistBldId As Short = Me.lastRdsId
            Dim options As [Global].Options = Nothing
            Dim confirmDeleteUnprocessedResult As DialogResult
            Dim bIsRunDistAssumptionEditable As Boolean = ISRUNDISTURBANCEASSUMPTIONEDITABLE(CInt(RunDistBldId))

            ' Not editable means the record has already been used, so the "processed record"
            ' wording is shown. Button2 (No) is the default, so pressing Enter cancels the delete.
            If bIsRunDistAssumptionEditable = False Then
                confirmDeleteUnprocessedResult = MessageBox.Show(String.Format(GetStringResource("ConfirmDeleteProcessedRecord"), GetStringResource("RunDisturbance")), _
                                  GetStringResource("DeleteConfirmTitleRunDisturbance"), _
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If confirmDeleteUnprocessedResult = DialogResult.No Then
                    Exit Sub
                Else
                    ' A False result is treated as a foreign key conflict, which is the message
                    ' shown in the Else branch; the form is then not refreshed and the options
                    ' keep their entry.
                    Dim isScenarioDeleted As Boolean = GeneratedDataset.RunDisturbanceScenarioForm.DeleteRow(RunDistBldId, True, True)
                    If isScenarioDeleted = True Then
                        ' Order matters: the dataset tables are refreshed first, then the bindings
                        ' are rebuilt on them, and only then is the tree redrawn from the rebound
                        ' data.
                        GeneratedDataset.RefreshAll.RefreshDisturbanceAndTransitionDs() ' update tables in DisturbanceAndTransitionDs
                        Me.UpdateBindings()
                        Me.updateTreeviewDisplay()

                        Me.tbCtlDist.SelectedIndex = 1

                        ' The options entry is removed and saved only after the row delete
                        ' succeeded, so a failed delete never loses the stored assumption value.
                        options = [Global].Options.getInstance("", True)
                        options.delAssumptionValue(XmlUtil.DISTURBANCE, RunDistBldId)
                        options.save()
                    Else
                        MessageBox.Show(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                               String.Format(GetStringResource("FailedToDelete"), GetStringResource("RunDisturbance")), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Log.WriteLine(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), EnumModule.LogIcons.Information)
                    End If

                End If
            ElseIf bIsRunDistAssumptionEditable = True Then
                confirmDeleteUnprocessedResult = MessageBox.Show(String.Format(GetStringResource("ConfirmDeleteUnProcessedRecord"), GetStringResource("RunDisturbance")), _
                                  GetStringResource("DeleteConfirmTitleRunDisturbance"), _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If confirmDeleteUnprocessedResult = DialogResult.Yes Then
                    Dim isScenarioDeleted As Boolean = GeneratedDataset.RunDisturbanceScenarioForm.DeleteRow(RunDistBldId, True, True)
                    If isScenarioDeleted = True Then
                        GeneratedDataset.RefreshAll.RefreshDisturbanceAndTransitionDs() ' update tables in DisturbanceAndTransitionDs
                        Me.UpdateBindings()
                        Me.updateTreeviewDisplay()
                        Me.tbCtlDist.SelectedIndex = 1

                        options = [Global].Options.getInstance("", True)
                        options.delAssumptionValue(XmlUtil.DISTURBANCE, RunDistBldId)
                        options.save()
                    Else
                        MessageBox.Show(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                               String.Format(GetStringResource("FailedToDelete"), GetStringResource("RunDisturbance")), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Log.WriteLine(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), EnumModule.LogIcons.Information)

                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode for the run disturbance scenario in lastRdsId. A record that is no longer
    ''' editable needs explicit confirmation, and confirming raises EventResetSimulation before
    ''' editing starts.
    ''' </summary>
    Private Sub btnEdtRds_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdtRds.Click
        Dim bIsRunDistAssumptionEditable As Boolean = ISRUNDISTURBANCEASSUMPTIONEDITABLE(CInt(Me.lastRdsId))

        Dim confirmEditProcessedResult As DialogResult
        If bIsRunDistAssumptionEditable = False Then
            confirmEditProcessedResult = MessageBox.Show(String.Format(GetStringResource("NonEditableRecord"), GetStringResource("RunDisturbance")), _
                              GetStringResource("AddUpdateMsgBoxTitleRunDisturbance"), _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If confirmEditProcessedResult = DialogResult.No Then
                Exit Sub
            Else
                RaiseEvent EventResetSimulation() ' to handle the allowEdit problem we have to throw out any previously run simulation. Let the mapping listener know
            End If
        End If
        Me.doingEdit = True
        ' Records which scenario the edit belongs to, so later changes to lastRdsId from tree
        ' navigation do not change the record being edited.
        lastEditRdsId = lastRdsId
        enableEditRA()
    End Sub

    ''' <summary>
    ''' Cancels an add or edit of a run disturbance scenario, or closes the composer when neither is
    ''' in progress. The selection is cleared first and then set again so the tree fires a fresh
    ''' selection for lastRdsId.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try

            tvDisturbance.SelectedNode = Nothing 'clear the selection.

            'select the node
            Dim idx As Integer = rdsIDArray.BinarySearch(lastRdsId)
            If idx >= 0 Then tvDisturbance.SelectedNode = tvDisturbance.Nodes(idx)

            disableEditRA()
            'Reset the errorprovider
            Me.errPro.SetError(Me.txtRdsName, "")
            Me.errPro.SetError(Me.txtMultiplier, "")
            ' Only one mode is ended per click: cancel in add or edit mode returns to browsing,
            ' and cancel while browsing closes the whole composer.
            If Me.addNewInProgress = True Then
                Me.addNewInProgress = False
            ElseIf Me.doingEdit = True Then
                Me.doingEdit = False
            Else
                RaiseEvent CloseDistAssumptionComposer()
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub
#End Region

#Region "Disturbance group scenario related buttons"

    ''' <summary>
    ''' Copies the selected disturbance group scenario by running the save routine as if adding a
    ''' new record, with doingCopy set. Both flags are set only for the length of the call and
    ''' cleared right after, so later saves work as normal.
    ''' </summary>
    Private Sub btnCopyDgs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopyDgs.Click
        'this method creates a new row and then copies where it can:
        addNewInProgress = True
        doingCopy = True
        Me.handleBtnSaveDgs_Click(Me.addNewInProgress)
        addNewInProgress = False
        doingCopy = False
    End Sub

    ''' <summary>
    ''' Saves the disturbance group scenario in the current mode, leaves edit or add mode, locks the
    ''' editor again and rebinds lstDgs to the table's default view.
    ''' </summary>
    Private Sub btnSaveDgs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveDgs.Click

        handleBtnSaveDgs_Click(Me.addNewInProgress)
        ' Only an edit changes records already shown in the tree, so only that path redraws the
        ' tree before clearing doingEdit; an add just clears addNewInProgress.
        If doingEdit = True Then
            Me.updateTreeviewDisplay()
            doingEdit = False
        Else
            addNewInProgress = False
        End If
        disableEditDGA()

        tbCtlDist.SelectedIndex = 1

        ' The data source is assigned before the display and value members. The value member must
        ' be the ID column, because the other handlers read SelectedValue as the scenario ID.
        lstDgs.DataSource = GeneratedDataset.DisturbanceGroupScenarioForm.Table.DefaultView
        lstDgs.DisplayMember = "Name"
        lstDgs.ValueMember = "DisturbanceGroupScenarioID"


    End Sub

    Private Sub btnNewDgs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewDgs.Click

        addNewInProgress = True
        enableEidtDGA()

    End Sub

    ''' <summary>
    ''' Copies the chosen disturbance group scenario's fields into the editor controls. It does
    ''' nothing while okToHandleIndexChanges is False, so rebinding the list does not overwrite the
    ''' editor.
    ''' </summary>
    Private Sub lstDgs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDgs.SelectedIndexChanged
        Try

            If okToHandleIndexChanges = True Then

                Dim selectedDgsInTable As GeneratedDataset.DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow
                Dim dgsID As Short = lstDgs.SelectedValue

                If dgsID > 0 Then 'we get a -1 or 0 when the list box loses focus/selection. Don't handle that case.

                    ' FindBy returns Nothing for an unknown ID; the null access that follows is
                    ' caught and logged, and the fields keep their old values.
                    selectedDgsInTable = GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(dgsID)

                    txtDgsName.Text = selectedDgsInTable.Name
                    txtDgsDesc.Text = selectedDgsInTable.Description
                    txtTssDgs.Text = selectedDgsInTable.TimeStepSize.ToString
                    cbDtDgs.SelectedValue = selectedDgsInTable.DistTypeID
                    cbSpuGrpDgs.SelectedValue = selectedDgsInTable.SPUGroupID

                    ' The transition view must be filtered to the scenario's disturbance type
                    ' before cbTrDgs is set, otherwise the scenario's transition rule might not be
                    ' in the filtered list and could not be selected. For example, DistTypeID 3
                    ' gives the filter "DistTypeID = 3".
                    dvTransition.RowFilter = "DistTypeID = " & CShort(cbDtDgs.SelectedValue)

                    cbTrDgs.SelectedValue = selectedDgsInTable.SPUGroupTRScenarioID

                End If

            End If

        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Enters edit mode for the disturbance group scenario selected in lstDgs, with the same
    ''' editable check and simulation reset as the run disturbance edit.
    ''' </summary>
    Private Sub btnEdtDgs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdtDgs.Click

        Dim selectedDgsId As Short = CShort(lstDgs.SelectedValue)
        Dim bIsDgsAssumptionEditable As Boolean = ISDISTURBANCEGROUPASSUMPTIONEDITABLE(CInt(selectedDgsId))
        Dim confirmEditResult As DialogResult
        If bIsDgsAssumptionEditable = False Then
            confirmEditResult = MessageBox.Show(String.Format(GetStringResource("NonEditableRecord"), GetStringResource("DisturbanceGroup2")), _
                              GetStringResource("AddUpdateMsgBoxTitleDisturbanceGroup2"), _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If confirmEditResult = DialogResult.No Then
                Exit Sub
            Else
                RaiseEvent EventResetSimulation() ' to handle the allowEdit problem we have to throw out any previously run simulation. Let the mapping listener know
            End If
        End If
        Me.doingEdit = True
        enableEidtDGA()
    End Sub

    ''' <summary>
    ''' Deletes the selected disturbance group scenario after a confirmation whose wording depends
    ''' on whether it is still editable. Unlike the run disturbance delete, no options entry is
    ''' removed.
    ''' </summary>
    Private Sub btnDelDgs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelDgs.Click
        Try
            Dim selectedDgsId As Short = CShort(lstDgs.SelectedValue)
            Dim bIsDgsAssumptionEditable As Boolean = ISDISTURBANCEGROUPASSUMPTIONEDITABLE(CInt(selectedDgsId))
            Dim confirmDeleteUnprocessedResult As DialogResult

            If bIsDgsAssumptionEditable = False Then
                confirmDeleteUnprocessedResult = MessageBox.Show(String.Format(GetStringResource("ConfirmDeleteProcessedRecord"), GetStringResource("DisturbanceGroup2")), _
                                  GetStringResource("DeleteConfirmTitleDisturbanceGroup2"), _
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If confirmDeleteUnprocessedResult = DialogResult.No Then
                    Exit Sub
                Else
                    Dim isScenarioDeleted As Boolean = GeneratedDataset.DisturbanceGroupScenarioForm.DeleteRow(selectedDgsId, True, True)
                    If isScenarioDeleted = True Then
                        GeneratedDataset.RefreshAll.RefreshDisturbanceAndTransitionDs() ' update tables in DisturbanceAndTransitionDs
                        Me.UpdateBindings()
                        Me.updateTreeviewDisplay() ' special method to clear all the view nodes.
                    Else
                        ' The list's selection is set again to the scenario that could not be
                        ' deleted so the editor still shows it, and then the failure is reported.
                        lstDgs.SelectedValue = selectedDgsId
                        MessageBox.Show(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                                String.Format(GetStringResource("FailedToDelete"), GetStringResource("DisturbanceGroup2")), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Log.WriteLine(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), EnumModule.LogIcons.Information)
                    End If
                End If
            ElseIf bIsDgsAssumptionEditable = True Then
                confirmDeleteUnprocessedResult = MessageBox.Show(String.Format(GetStringResource("ConfirmDeleteUnProcessedRecord"), GetStringResource("DisturbanceGroup2")), _
                                  GetStringResource("DeleteConfirmTitleDisturbanceGroup2"), _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If confirmDeleteUnprocessedResult = DialogResult.Yes Then
                    Dim isScenarioDeleted As Boolean = GeneratedDataset.DisturbanceGroupScenarioForm.DeleteRow(selectedDgsId, True, True)
                    If isScenarioDeleted = True Then
                        GeneratedDataset.RefreshAll.RefreshDisturbanceAndTransitionDs() ' update tables in DisturbanceAndTransitionDs
                        Me.UpdateBindings()
                        Me.updateTreeviewDisplay() ' special method to clear all the view nodes.
                    Else
                        lstDgs.SelectedValue = selectedDgsId
                        MessageBox.Show(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                               String.Format(GetStringResource("FailedToDelete"), GetStringResource("DisturbanceGroup2")), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Log.WriteLine(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), EnumModule.LogIcons.Information)
                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels an add or edit of a disturbance group scenario, or closes the composer when neither
    ''' is in progress.
    ''' </summary>
    Private Sub btnCancelDgs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelDgs.Click
        Try
            Dim selectedDgsId As Short = CShort(lstDgs.SelectedValue)

            ' Clearing the selection and then selecting the same ID forces
            ' lstDgs_SelectedIndexChanged to reload the editor from the table, which throws away
            ' whatever was typed.
            lstDgs.SelectedIndex = -1
            lstDgs.SelectedValue = selectedDgsId

            disableEditDGA()
            'Reset the errorprovider
            Me.errPro.SetError(Me.txtDgsName, "")
            If Me.addNewInProgress = True Then
                Me.addNewInProgress = False
            ElseIf Me.doingEdit = True Then
                Me.doingEdit = False
            Else
                RaiseEvent CloseDistAssumptionComposer()
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the transition rule choices in cbTrDgs limited to rules of the selected disturbance
    ''' type, by changing the row filter of the shared view dvTransition.
    ''' </summary>
    Private Sub cbDtDgs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDtDgs.SelectedIndexChanged
        Try

            If okToHandleIndexChanges = True Then
                'set the filter for cbTrDgs
                Dim distType As Integer = cbDtDgs.SelectedValue
                dvTransition.RowFilter = "DistTypeID = " & distType
            End If

        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub
#End Region

#Region "Transition Rule Related Buttons"
    ''' <summary>
    ''' Copies the selected transition rule scenario by running the save routine in add mode with
    ''' doingCopy set, then clears both flags, just as the disturbance group copy does.
    ''' </summary>
    Private Sub btnCopyTr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopyTr.Click
        Me.addNewInProgress = True
        doingCopy = True
        handleBtnSaveTr_Click(Me.addNewInProgress)
        addNewInProgress = False
        doingCopy = False
    End Sub

    Private Sub btnNewTr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewTr.Click
        Me.addNewInProgress = True
        enableEditTRA()
    End Sub

    ''' <summary>
    ''' Saves the transition rule scenario, leaves the current mode and returns to tab index 2, the
    ''' transition rule tab according to the delete handler's comment.
    ''' </summary>
    Private Sub btnSaveTr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveTr.Click

        handleBtnSaveTr_Click(Me.addNewInProgress)
        If Me.doingEdit = True Then
            Me.updateTreeviewDisplay()
            Me.doingEdit = False
        Else
            Me.addNewInProgress = False
        End If
        disableEditTRA()
        tbCtlDist.SelectedIndex = 2

    End Sub

    ''' <summary>
    ''' Fills the transition rule editor from the selected scenario and then narrows the forest type
    ''' list to that scenario's classifier sets. A value of 0 or less means no real selection and is
    ''' skipped.
    ''' </summary>
    Private Sub lstTr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTr.SelectedIndexChanged
        Try
            If Me.okToHandleIndexChanges = True Then
                If lstTr.SelectedValue > 0 Then
                    Dim selectedTrInTable As GeneratedDataset.SPUGroupTRScenarioData.tblSPUGroupTRScenarioRow
                    selectedTrInTable = GeneratedDataset.SPUGroupTRScenarioForm.Table.FindBySPUGroupTRScenarioID(CInt(lstTr.SelectedValue))
                    txtTrName.Text = selectedTrInTable.Name
                    txtTrDesc.Text = selectedTrInTable.Description
                    cbDtTr.SelectedValue = selectedTrInTable.DistTypeID
                    cbSpuGrpTr.SelectedValue = selectedTrInTable.SPUGroupID

                    ' Must run after the fields are filled because it reads lstTr.SelectedValue
                    ' again to find the classifier sets.
                    UpdateForestTypeSelection()
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Sets forestTypeDv's row filter so only the classifier sets tied to the selected transition
    ''' rule scenario are shown. Exceptions are logged and leave the previous filter in place.
    ''' </summary>
    Private Sub UpdateForestTypeSelection()
        'Filter the ForestType dataview to only show available TFTs.
        Dim sFilter As String
        Try
            Dim classifierSetIDs As ArrayList = GeneratedDataset.SPUGroupTRScenarioLookupForm.GetClassifierSetIDsFilteredBySPUGroupTrID(CInt(lstTr.SelectedValue))
            ' An IN list cannot be empty, so with no classifier sets an equality filter on -9 is
            ' used instead.
            If classifierSetIDs.Count = 0 Then
                forestTypeDv.RowFilter = "[ClassifierSetID] = -9"
            Else
                ' Builds the IN list with a comma after each ID and then turns the last comma into
                ' the closing bracket. For example, IDs 4 and 7 give "(4,7," and then "(4,7)", so
                ' the filter is "[ClassifierSetID] in (4,7)".
                Dim sb As New StringBuilder("(")
                sFilter = "(0)"
                For Each classifierSetId As Integer In classifierSetIDs
                    sb.Append(classifierSetId)
                    sb.Append(",")
                Next
                sb.Chars(sb.Length - 1) = ")"c
                If sb.Length > 1 Then
                    sFilter = sb.ToString
                End If

                forestTypeDv.RowFilter = "[ClassifierSetID] in " & sFilter
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode for the transition rule scenario selected in lstTr, with the same editable
    ''' check and simulation reset as the other edit buttons.
    ''' </summary>
    Private Sub btnEdtTr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdtTr.Click

        Dim selectedTrId As Short = CShort(lstTr.SelectedValue)
        Dim bIsTrAssumptionEditable As Boolean = ISSPUGROUPTRASSUMPTIONEDITABLE(CInt(selectedTrId))
        Dim confirmEditResult As DialogResult
        If bIsTrAssumptionEditable = False Then
            confirmEditResult = MessageBox.Show(String.Format(GetStringResource("NonEditableRecord"), GetStringResource("TransitionRule2")), _
                              GetStringResource("AddUpdateMsgBoxTitleTransitionRule2"), _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If confirmEditResult = DialogResult.No Then
                Exit Sub
            Else
                RaiseEvent EventResetSimulation() ' to handle the allowEdit problem we have to throw out any previously run simulation. Let the mapping listener know
            End If
        End If
        Me.doingEdit = True
        enableEditTRA()

    End Sub

    ''' <summary>
    ''' Passes the selected transition rule scenario ID to the listener of launchTreEvent and then
    ''' closes this composer.
    ''' </summary>
    Private Sub btnEdtTranRule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdtTranRule.Click
        Try
            Dim selectedTrId As Short = CShort(CInt(lstTr.SelectedValue))
            Dim selectedForestTypeId As Integer = CInt(cbForestType.SelectedValue)
            RaiseEvent launchTreEvent(selectedTrId)
            RaiseEvent CloseDistAssumptionComposer()
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the selected disturbance group scenario to the listener of launchDeeEvent as a
    ''' one-item ID list, together with the list's display text, and then closes this composer.
    ''' </summary>
    Private Sub btnEditDE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditDE.Click
        Try
            Dim selectedDgsId As Short = CShort(Me.lstDgs.SelectedValue)
            Dim dgsIdList As New ArrayList()

            dgsIdList.Add(selectedDgsId)

            RaiseEvent launchDeeEvent(dgsIdList, lstDgs.Text)

            RaiseEvent CloseDistAssumptionComposer()
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected transition rule scenario, using the same confirm, delete, refresh flow
    ''' as the other delete buttons, and then returns to the transition rule tab.
    ''' </summary>
    Private Sub btnDelTr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelTr.Click
        Try
            Dim selectedTrId As Short = CShort(lstTr.SelectedValue)
            Dim bIsTrAssumptionEditable As Boolean = ISSPUGROUPTRASSUMPTIONEDITABLE(CInt(selectedTrId))
            Dim confirmDeleteUnprocessedResult As DialogResult

            If bIsTrAssumptionEditable = False Then
                confirmDeleteUnprocessedResult = MessageBox.Show(String.Format(GetStringResource("ConfirmDeleteProcessedRecord"), GetStringResource("TransitionRule2")), _
                                  GetStringResource("DeleteConfirmTitleTransitionRule2"), _
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If confirmDeleteUnprocessedResult = DialogResult.No Then
                    Exit Sub
                Else
                    If GeneratedDataset.SPUGroupTRScenarioForm.DeleteRow(CInt(selectedTrId), True, True) = True Then
                        GeneratedDataset.RefreshAll.RefreshDisturbanceAndTransitionDs() ' update tables in DisturbanceAndTransitionDs
                        Me.UpdateBindings()
                        Me.updateTreeviewDisplay()
                        Me.tbCtlDist.SelectedIndex = 2 'select transition rule tab
                    Else
                        ' The list's selection is set again to the scenario that could not be
                        ' deleted so the editor still shows it, and then the failure is reported.
                        lstTr.SelectedValue = selectedTrId
                        MessageBox.Show(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                                String.Format(GetStringResource("FailedToDelete"), GetStringResource("TransitionRule2")), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Log.WriteLine(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), EnumModule.LogIcons.Information)
                    End If
                End If
            ElseIf bIsTrAssumptionEditable = True Then
                confirmDeleteUnprocessedResult = MessageBox.Show(String.Format(GetStringResource("ConfirmDeleteUnProcessedRecord"), GetStringResource("TransitionRule2")), _
                                  GetStringResource("DeleteConfirmTitleTransitionRule2"), _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If confirmDeleteUnprocessedResult = DialogResult.Yes Then
                    If GeneratedDataset.SPUGroupTRScenarioForm.DeleteRow(CInt(selectedTrId), True, True) = True Then
                        GeneratedDataset.RefreshAll.RefreshDisturbanceAndTransitionDs() ' update tables in DisturbanceAndTransitionDs
                        Me.UpdateBindings()
                        Me.updateTreeviewDisplay()
                        Me.tbCtlDist.SelectedIndex = 2 'select transition rule tab
                    Else
                        lstTr.SelectedValue = selectedTrId
                        MessageBox.Show(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                              String.Format(GetStringResource("FailedToDelete"), GetStringResource("TransitionRule2")), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Log.WriteLine(GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), EnumModule.LogIcons.Information)
                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels an add or edit of a transition rule scenario, or closes the composer when neither is
    ''' in progress. Selecting the ID again reloads the editor from the table.
    ''' </summary>
    Private Sub btnCancelTr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelTr.Click
        Try
            Dim selectedTrId As Short = CShort(lstTr.SelectedValue)

            lstTr.SelectedIndex = -1
            lstTr.SelectedValue = selectedTrId

            disableEditTRA()
            'Reset the errorprovider
            Me.errPro.SetError(Me.txtTrName, "")
            If Me.addNewInProgress = True Then
                Me.addNewInProgress = False
            ElseIf Me.doingEdit = True Then
                Me.doingEdit = False
            Else
                RaiseEvent CloseDistAssumptionComposer()
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Shows or clears an error on the multiplier box: blank or non-numeric text is flagged. The
    ''' event is not cancelled, so focus can still leave the box and the error only shows as a
    ''' marker.
    ''' </summary>
    Private Sub txtMultiplier_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMultiplier.Validating
        Try
            If txtMultiplier.Text.Trim = "" Or Not IsNumeric(txtMultiplier.Text.Trim) Then
                Me.errPro.SetError(Me.txtMultiplier, GetStringResource("NumericOnly"))
            Else
                Me.errPro.SetError(Me.txtMultiplier, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same numeric check for the disturbance group time step size box. Text such as "5" or "2.5"
    ''' passes IsNumeric and clears the error.
    ''' </summary>
    Private Sub txtTssDgs_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTssDgs.Validating
        Try
            If txtTssDgs.Text.Trim = "" Or Not IsNumeric(txtTssDgs.Text.Trim) Then
                Me.errPro.SetError(Me.txtTssDgs, GetStringResource("NumericOnly"))
            Else
                Me.errPro.SetError(Me.txtTssDgs, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' A non-blank run disturbance name clears the error. In add mode it also turns on the save
    ''' button, so a new scenario can be saved only after a name has passed this check.
    ''' </summary>
    Private Sub txtRdsName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRdsName.Validating
        Try
            If txtRdsName.Text.Trim = "" Then
                Me.errPro.SetError(Me.txtRdsName, GetStringResource("EnterRecordName"))
            Else
                Me.errPro.SetError(Me.txtRdsName, "")

                If Me.addNewInProgress Then
                    btnSaveRds.Enabled = True
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

End Class
