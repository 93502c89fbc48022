' Handles the record buttons, selection changes, parameter-edit buttons and numeric validation for
' the DOM turnover scenario composer. Shared fields connect the handlers: selDomId is the current
' scenario, selEcoId and selSoilId filter the displayed parameters, addNewDom, doingEdit and
' doingcopy record the current mode, and okToHandleIndexChanges gates the selection handlers. Add
' and Edit only open edit mode, and Save then writes through addOrUpdateRunDomTurnRecord. Copy
' sets its flags only for the length of that same call and writes at once. Every path that changes
' a record whose editable check returns False must first get the user's confirmation and then
' raise EventResetSimulation.
#Region " Imports "
Imports System.ComponentModel
Imports DbXmlUtilities
Imports Logger
Imports [Global]
#End Region
Partial Public Class FrmDomTurnoverComposer
    Inherits System.Windows.Forms.UserControl

#Region " Private Methods "

    ''' <summary>
    ''' Duplicates every DOM parameter row of scenario selRunDomId under newRunDomId, keeping the
    ''' soil pool and every rate, then saves once after the loop. For example, if scenario 3 has two
    ''' rows, the call (3, 7) adds two identical rows under 7. If the source has no rows, nothing is
    ''' added and nothing is saved.
    ''' </summary>
    Private Sub copyDomParasForNewDomTurnoverRecord(ByVal selRunDomId As Short, ByVal newRunDomId As Short)
        Try
            Dim dtDOMTurnP As System.Data.DataTable = GeneratedDataset.DOMParametersForm.Table
            ' The id is a Short, so it is concatenated unquoted into a DataTable.Select filter
            ' expression, such as "RunDOMTurnoverScenarioID = 3".
            Dim conditionsS As String = "RunDOMTurnoverScenarioID = " & selRunDomId
            Dim selArr() As DataRow = dtDOMTurnP.Select(conditionsS)
            If selArr Is Nothing Or selArr.Length = 0 Then
                Exit Sub
            Else
                Dim row As GeneratedDataset.DOMParametersData.tblDOMParametersRow
                ' Each DataRow returned by Select is cast to the typed row on assignment, which
                ' gives the loop typed access to the columns.
                For Each row In selArr
                    GeneratedDataset.DOMParametersForm.AddRow(newRunDomId, _
                            row.SoilPoolID, _
                            row.MaxDecayRate_hard, _
                            row.MaxDecayRate_soft, _
                            row.OrganicMatterDecayRate, _
                            row.PropToAtmosphere, _
                            row.Q10, _
                            row.ReferenceTemp, False)
                Next
                ' Persists all the added rows in one call rather than one call per row.
                GeneratedDataset.DOMParametersForm.GetInstance.UpdateDataSet()
            End If

        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Seeds a new scenario's peat rows from the archive's peat default table, adding one row per
    ''' default row with its soil pool, annual carbon addition and loss rate. Unlike the copy
    ''' helpers, it saves even when the default table is empty.
    ''' </summary>
    Private Sub setDefaultPeatForNewDomTurnoverRecord(ByVal runDomId As Short)
        Try
            For Each pd As ArchiveIndexDataset.PeatDefaultData.tblPeatDefaultRow In ArchiveIndexDataset.PeatDefaultForm.Table.Rows
                GeneratedDataset.PeatForm.AddRow(runDomId, _
                                   pd.SoilPoolID, _
                                   pd.AnnualCarbonAddition, _
                                   pd.AnnualCarbonLossRate, False)
            Next
            GeneratedDataset.PeatForm.GetInstance.UpdateDataSet()
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same pattern as the DOM parameter copy, but for peat rows. It copies soil pool,
    ''' annual addition and loss rate from selRunDOmId to newRunDomId, and it exits without saving
    ''' when the source has none.
    ''' </summary>
    Private Sub copyPeatForNewDomTurnoverRecord(ByVal selRunDOmId As Short, ByVal newRunDomId As Short)
        Try
            Dim conditionsS As String = "RunDOMTurnoverScenarioID = " & selRunDOmId
            Dim selArr() As DataRow = GeneratedDataset.PeatForm.Table.Select(conditionsS)
            If selArr Is Nothing Or selArr.Length = 0 Then
                Exit Sub
            Else
                Dim row As GeneratedDataset.PeatData.tblPeatRow
                For Each row In selArr
                    GeneratedDataset.PeatForm.AddRow(newRunDomId, _
                                    row.SoilPoolID, _
                                    row.AnnualCarbonAddition, _
                                    row.AnnualCarbonLossRate, False)
                Next
                GeneratedDataset.PeatForm.GetInstance.UpdateDataSet()
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Builds each tooltip by filling a resource format string with a record-type name. The record
    ''' buttons use "RunDomTurnover", and the two edit/update pairs use "DOMTurnover" or "DOM". One
    ''' Try covers all the calls, so a failure part way through leaves the later buttons without
    ''' tooltips.
    ''' </summary>
    Private Sub setToolTips()
        Try
            AssumptionUtils.setToolTip(tips, btnAdd, String.Format(StringUtilities.GetStringResource("AddNewTip"), StringUtilities.GetStringResource("RunDomTurnover")))
            AssumptionUtils.setToolTip(tips, btnCopy, String.Format(StringUtilities.GetStringResource("CopyTip"), StringUtilities.GetStringResource("RunDomTurnover")))
            AssumptionUtils.setToolTip(tips, btnEdit, String.Format(StringUtilities.GetStringResource("EditTip"), StringUtilities.GetStringResource("RunDomTurnover")))
            AssumptionUtils.setToolTip(tips, btnDelete, String.Format(StringUtilities.GetStringResource("DeleteTip"), StringUtilities.GetStringResource("RunDomTurnover")))
            AssumptionUtils.setToolTip(tips, btnSave, String.Format(StringUtilities.GetStringResource("SaveTip"), StringUtilities.GetStringResource("RunDomTurnover")))
            AssumptionUtils.setToolTip(tips, btnCancel, String.Format(StringUtilities.GetStringResource("CancelTip"), StringUtilities.GetStringResource("RunDomTurnover")))
            AssumptionUtils.setToolTip(tips, btnEditTurn, String.Format(StringUtilities.GetStringResource("EnableEditPars"), StringUtilities.GetStringResource("DOMTurnover")))
            AssumptionUtils.setToolTip(tips, btnEditDomPar, String.Format(StringUtilities.GetStringResource("EnableEditPars"), StringUtilities.GetStringResource("DOM")))
            AssumptionUtils.setToolTip(tips, btnUpdateDomTurn, String.Format(StringUtilities.GetStringResource("UpdatePars"), StringUtilities.GetStringResource("DOMTurnover")))
            AssumptionUtils.setToolTip(tips, btnUpdateDomPar, String.Format(StringUtilities.GetStringResource("UpdatePars"), StringUtilities.GetStringResource("DOM")))
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
#End Region
#Region " RunDom Grid Methods "
    ''' <summary>
    ''' delteRow returns False when the scenario cannot be removed, which is reported as a
    ''' foreign-key conflict by message box and log. On success, the DOM parameter dataset is
    ''' refreshed before the bindings are updated. Then the scenario's id is removed from the
    ''' DOM_TURNOVER entry of the options and the options are saved.
    ''' </summary>
    Private Sub DeleteDomAssumption(ByVal delRunDomId As Short)
        If Not GeneratedDataset.RunDOMTurnoverScenarioForm.delteRow(delRunDomId) Then
            MessageBox.Show(StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), _
                String.Format(StringUtilities.GetStringResource("FailedToDelete"), _
                StringUtilities.GetStringResource("RunDomTurnover")), _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            Log.WriteLine(StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"))
        Else
            GeneratedDataset.RefreshAll.RefreshDomParametersDs()
            UpdateBindingAfterDeleting()
            Dim opt As Options = Options.getInstance()
            opt.delAssumptionValue(XmlUtil.DOM_TURNOVER, delRunDomId)
            opt.save()
        End If
    End Sub
    ''' <summary>
    ''' Switches to the first tab on every selection change, even while okToHandleIndexChanges is
    ''' False. The rest of the work only runs when that flag is set.
    ''' </summary>
    Private Sub lstDoms_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDoms.SelectedIndexChanged
        tbCtrl.SelectedIndex = 0
        Try
            If okToHandleIndexChanges Then
                selDomId = CType(lstDoms.SelectedValue, Short)
                ' Ids of zero or below load nothing, so the name, description and parameter
                ' displays keep their previous contents.
                If selDomId > 0 Then
                    txtName.Text = GeneratedDataset.RunDOMTurnoverScenarioForm.Table.FindByRunDOMTurnoverScenarioID(selDomId).Name
                    txtDesc.Text = GeneratedDataset.RunDOMTurnoverScenarioForm.Table.FindByRunDOMTurnoverScenarioID(selDomId).Description
                    ' Refreshes both parameter views for the new scenario, then sets the eco and
                    ' soil selectors to the first associated entries.
                    displayDomPeatParameters(selDomId)
                    displayDomTurnoverLookupParameters(selDomId)
                    setFirstAssociatedEco(selDomId)
                    setFirstAssociatedSoil(selDomId)
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only enters edit mode. The new record is written later, when btnSave_Click sees addNewDom
    ''' set.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        addNewDom = True
        enableEditRunDom()
    End Sub
    ''' <summary>
    ''' Copies the selected scenario immediately, without opening edit mode. Both flags are raised
    ''' just for the addOrUpdateRunDomTurnRecord call and are cleared right after, so later saves
    ''' treat the form normally.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        addNewDom = True
        doingcopy = True
        addOrUpdateRunDomTurnRecord()
        addNewDom = False
        doingcopy = False
    End Sub
    ''' <summary>
    ''' When the editable check returns False, the user must confirm, with No as the default.
    ''' Answering Yes raises EventResetSimulation before edit mode opens, and answering No leaves
    ''' everything unchanged.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim status As Boolean = ProjectStatus.ProjectStatus.isDOMTurnoverAssumptionEditable(selDomId)
        If Not status Then
            If MessageBox.Show(String.Format(StringUtilities.GetStringResource("NonEditableRecord"), StringUtilities.GetStringResource("RunDomTurnover")), _
                    StringUtilities.GetStringResource("AddUpdateMsgBoxTitleRunDomTurnover"), _
                    MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Exit Sub
            End If
            RaiseEvent EventResetSimulation()
        End If
        doingEdit = True
        enableEditRunDom()
    End Sub
    ''' <summary>
    ''' The id is captured first, so both confirmation branches delete the same scenario.
    ''' Non-editable and editable records get different confirmation texts, and both dialogs default
    ''' to No. No simulation-reset event is raised on this path.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            Dim delId As Short = selDomId
            Dim status As Boolean = ProjectStatus.ProjectStatus.isDOMTurnoverAssumptionEditable(delId)
            If Not status Then
                If MessageBox.Show(String.Format(StringUtilities.GetStringResource("ConfirmDeleteProcessedRecord"), _
                        StringUtilities.GetStringResource("RunDomTurnover")), _
                    StringUtilities.GetStringResource("DeleteConfirmTitleRunDomTurnover"), _
                    MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Exit Sub
                Else
                    DeleteDomAssumption(delId)
                End If
            Else
                If MessageBox.Show(String.Format(StringUtilities.GetStringResource("ConfirmDeleteUnProcessedRecord"), _
                        StringUtilities.GetStringResource("RunDomTurnover")), _
                        StringUtilities.GetStringResource("DeleteConfirmTitleRunDomTurnover"), _
                        MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    DeleteDomAssumption(delId)
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A new record is saved without a prompt. An existing record asks first, with No as the
    ''' default. In both cases edit mode is closed afterwards, and doingEdit is cleared even if the
    ''' user declined.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If addNewDom Then
                addOrUpdateRunDomTurnRecord()
                addNewDom = False
            Else
                Dim msg As String = String.Format(StringUtilities.GetStringResource("ConfirmUpdateRecord"), _
                    StringUtilities.GetStringResource("ACrunDOMturnover"))
                Dim title As String = StringUtilities.GetStringResource("AddUpdateMsgBoxTitleACrunDOMturnover")
                Dim updateMess As DialogResult = MessageBox.Show(msg, _
                    title, _
                    MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button2)
                If updateMess = DialogResult.Yes Then
                    addOrUpdateRunDomTurnRecord()
                End If
                doingEdit = False
            End If
            disableEditRunDom()

        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub btnCancel_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Clearing the selection and then setting the saved id again forces
            ' SelectedIndexChanged to fire even for the same item. That reloads the stored name,
            ' description and parameters over any unsaved edits, as long as okToHandleIndexChanges
            ' is set.
            Dim revId As Short = selDomId
            lstDoms.SelectedIndex = -1
            lstDoms.SelectedValue = revId
            disableEditRunDom()
            ' Removes any name error left by validation during the cancelled edit.
            err.SetError(txtName, "")
            ' Cancel only ends the current add or edit. When neither mode is active, it asks the
            ' host to close the composer.
            If addNewDom Then
                addNewDom = False
            ElseIf doingEdit Then
                doingEdit = False
            Else
                RaiseEvent CloseDOMTurnoverAssumptionComoposer()
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
#End Region
#Region " Dom ParaGrid Methods "

    ''' <summary>
    ''' Stores the newly chosen eco id, clears the turnover fields and redisplays the turnover
    ''' values for the current scenario with that id in place.
    ''' </summary>
    Private Sub cbEco_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEco.SelectedIndexChanged
        Try
            If okToHandleIndexChanges Then
                selEcoId = CShort(cbEco.SelectedValue)
                resetTurnoverParas()
                displayDomTurnoverLookupParameters(selDomId)
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The edit controls and buttons are reset after the prompt whether the user answers Yes or No.
    ''' Only Yes calls updateDomTurnParameters.
    ''' </summary>
    Private Sub btnDomTurn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdateDomTurn.Click
        Try
            Dim msg As String = String.Format(StringUtilities.GetStringResource("UpdateParameters"), StringUtilities.GetStringResource("ACdomTurnover"))
            Dim title As String = String.Format(StringUtilities.GetStringResource("UpdateParametersTitle"), StringUtilities.GetStringResource("DOM Turnover"))
            Dim yesNo As DialogResult = MessageBox.Show(msg, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If yesNo = DialogResult.Yes Then
                updateDomTurnParameters()
            End If
            disableEditDomTurn()
            btnUpdateDomTurn.Enabled = False
            btnEditTurn.Enabled = True
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Soil-side counterpart of the eco handler. It stores selSoilId, clears the DOM fields and
    ''' redisplays the DOM and peat values for the current scenario.
    ''' </summary>
    Private Sub cbSoil_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSoil.SelectedIndexChanged
        Try
            If okToHandleIndexChanges Then
                selSoilId = CShort(cbSoil.SelectedValue)
                resetDomParas()
                displayDomPeatParameters(selDomId)
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Works like the turnover update button but for DOM and peat parameters. Only Yes writes
    ''' through updateDomPeatParameters, and edit mode is left in either case.
    ''' </summary>
    Private Sub btnDomPara_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdateDomPar.Click
        Try
            Dim msg As String = String.Format(StringUtilities.GetStringResource("UpdateParameters"), StringUtilities.GetStringResource("ACdomAndPeat"))
            Dim title As String = String.Format(StringUtilities.GetStringResource("UpdateParametersTitle"), StringUtilities.GetStringResource("DOM and Peat"))
            Dim yesNo As DialogResult = MessageBox.Show(msg, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If yesNo = DialogResult.Yes Then
                updateDomPeatParameters()
            End If
            disableEditDomPar()
            btnUpdateDomPar.Enabled = False
            btnEditDomPar.Enabled = True
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same editable check, confirmation and reset event as btnEdit_Click. The Update
    ''' button is then enabled and the Edit button disabled, so only one of the pair is active at a
    ''' time.
    ''' </summary>
    Private Sub btnEditTurn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditTurn.Click
        Dim status As Boolean = ProjectStatus.ProjectStatus.isDOMTurnoverAssumptionEditable(selDomId)
        If Not status Then
            If MessageBox.Show(String.Format(StringUtilities.GetStringResource("NonEditableRecord"), StringUtilities.GetStringResource("RunDomTurnover")), _
                    StringUtilities.GetStringResource("AddUpdateMsgBoxTitleRunDomTurnover"), _
                    MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Exit Sub
            End If
            RaiseEvent EventResetSimulation()
        End If
        enableEditDomTurn()
        btnUpdateDomTurn.Enabled = True
        btnEditTurn.Enabled = False
    End Sub
    ''' <summary>
    ''' Same gate as btnEditTurn_Click, applied to the DOM parameter group and its own Edit/Update
    ''' button pair.
    ''' </summary>
    Private Sub btnEditDomPar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditDomPar.Click
        Dim status As Boolean = ProjectStatus.ProjectStatus.isDOMTurnoverAssumptionEditable(selDomId)
        If Not status Then
            If MessageBox.Show(String.Format(StringUtilities.GetStringResource("NonEditableRecord"), StringUtilities.GetStringResource("RunDomTurnover")), _
                   StringUtilities.GetStringResource("AddUpdateMsgBoxTitleRunDomTurnover"), _
                   MessageBoxButtons.YesNo, _
                   MessageBoxIcon.Question, _
                   MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Exit Sub
            End If
            RaiseEvent EventResetSimulation()
        End If
        enableEditDomPar()
        btnUpdateDomPar.Enabled = True
        btnEditDomPar.Enabled = False
    End Sub
#End Region
#Region " Validate validate "
    ''' <summary>
    ''' Each Validating handler accepts text only if the trimmed text passes IsNumeric. On failure,
    ''' it shows the "NumericOnly" error and sets e.Cancel, which keeps focus in the box until the
    ''' text is fixed. For example, " 0.5 " passes, while "abc" or an empty box fails. On success,
    ''' any earlier error is cleared.
    ''' </summary>
    Private Sub AverageAge_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AverageAge.Validating
        Try
            If Not IsNumeric(AverageAge.Text.Trim) Then
                err.SetError(AverageAge, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(AverageAge, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub DecayMult_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DecayMult.Validating
        Try
            If Not IsNumeric(DecayMult.Text.Trim) Then
                err.SetError(DecayMult, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(DecayMult, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub AverageDOM_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AverageDOM.Validating
        Try
            If Not IsNumeric(AverageDOM.Text.Trim) Then
                err.SetError(AverageDOM, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(AverageDOM, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same numeric-only rule to the softwood branch turnover rate. There is no range
    ''' check, so negative or very large numbers are accepted.
    ''' </summary>
    Private Sub SoftwoodBranchTurnOverRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SoftwoodBranchTurnOverRate.Validating
        Try
            If Not IsNumeric(SoftwoodBranchTurnOverRate.Text.Trim) Then
                err.SetError(SoftwoodBranchTurnOverRate, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(SoftwoodBranchTurnOverRate, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub HardwoodBranchTurnOverRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles HardwoodBranchTurnOverRate.Validating
        Try
            If Not IsNumeric(HardwoodBranchTurnOverRate.Text.Trim) Then
                err.SetError(HardwoodBranchTurnOverRate, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(HardwoodBranchTurnOverRate, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub StemAnnualTurnOverRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles StemAnnualTurnOverRate.Validating
        Try
            If Not IsNumeric(StemAnnualTurnOverRate.Text.Trim) Then
                err.SetError(StemAnnualTurnOverRate, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(StemAnnualTurnOverRate, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The snag-to-DOM fields are checked for numeric form only. Like the other fields, they are
    ''' not limited to any range such as 0 to 1.
    ''' </summary>
    Private Sub HardwoodBranchSnagToDOM_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles HardwoodBranchSnagToDOM.Validating
        Try
            If Not IsNumeric(HardwoodBranchSnagToDOM.Text.Trim) Then
                err.SetError(HardwoodBranchSnagToDOM, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(HardwoodBranchSnagToDOM, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub SoftwoodBranchSnagToDOM_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SoftwoodBranchSnagToDOM.Validating
        Try
            If Not IsNumeric(SoftwoodBranchSnagToDOM.Text.Trim) Then
                err.SetError(SoftwoodBranchSnagToDOM, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(SoftwoodBranchSnagToDOM, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub HardwoodStemSnagToDOM_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles HardwoodStemSnagToDOM.Validating
        Try
            If Not IsNumeric(HardwoodStemSnagToDOM.Text.Trim) Then
                err.SetError(HardwoodStemSnagToDOM, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(HardwoodStemSnagToDOM, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    Private Sub SoftwoodStemSnagToDOM_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SoftwoodStemSnagToDOM.Validating
        Try
            If Not IsNumeric(SoftwoodStemSnagToDOM.Text.Trim) Then
                err.SetError(SoftwoodStemSnagToDOM, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(SoftwoodStemSnagToDOM, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the same rule to the last field in this group. Its error is cleared only when this
    ''' box itself passes validation again.
    ''' </summary>
    Private Sub HardwoodFoliageFallRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles HardwoodFoliageFallRate.Validating
        Try
            If Not IsNumeric(HardwoodFoliageFallRate.Text.Trim) Then
                err.SetError(HardwoodFoliageFallRate, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(HardwoodFoliageFallRate, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub
#End Region
End Class
