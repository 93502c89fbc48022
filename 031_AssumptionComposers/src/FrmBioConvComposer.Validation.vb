' Manages the edit and update workflow and the input checks for this composer's volume-to-biomass
' text boxes and its biomass-to-carbon grid. Each edit button first asks ProjectStatus whether the
' record identified by selBioConvId may be changed. If it may not, a Yes answer raises
' EventResetSimulation and then unlocks the inputs anyway, while a No answer leaves everything
' locked. The volume update button asks for confirmation, may write the stemwood record, and then
' relocks the text boxes, so its edit and update buttons end in opposite enabled states. Every
' parameter text box shares the err provider for its Validating message, and visibility and
' disposal adjust the okToHandleIndexChanges and _theInstance fields.
Imports [Global]
Imports Logger

Partial Public Class FrmBioConvComposer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Ends edit mode for the volume-to-biomass text boxes. The write happens only on Yes, but the
    ''' relock and button swap run after either answer, so answering No leaves edit mode without
    ''' calling updateBiomassTotalStemwoodRecord. If the update throws, the relock and swap lines
    ''' are skipped because they sit after it in the same Try block, and the exception is only
    ''' logged.
    ''' </summary>
    Private Sub btnUpdateVb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateVb.Click
        Try
            ' The same resource string fills the placeholder in both the message template and the
            ' title template, so both name the same parameter set.
            Dim msgTxt As String = String.Format(StringUtilities.GetStringResource("UpdateParameters"), StringUtilities.GetStringResource("ACvolumeToBiomass"))
            Dim msgTitl As String = String.Format(StringUtilities.GetStringResource("UpdateParametersTitle"), StringUtilities.GetStringResource("ACvolumeToBiomass"))

            ' Button2 is the default, so pressing Enter answers No and skips the write.
            If (MessageBox.Show(msgTxt, msgTitl, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes) Then
                updateBiomassTotalStemwoodRecord()
            End If
            'disable the text box controls
            Call disableEditVolToBioParas()
            ' Swapping the two buttons returns the form to its locked state, where only editing
            ' can be started next.
            btnUpdateVb.Enabled = False
            btnEditPars.Enabled = True
        Catch ex As Exception
            ' The exception is written to the log and not rethrown, so the user sees no error and
            ' the buttons keep whatever state they had reached.
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts editing the volume-to-biomass text boxes. This handler has no Try block, so an
    ''' exception from the CInt conversion or the ProjectStatus call propagates out of it.
    ''' </summary>
    Private Sub btnEditPars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditPars.Click
        ' The check uses the record currently held in selBioConvId, converted to Integer.
        Dim isEditable As Boolean = ProjectStatus.ProjectStatus.isBiomassConversionAssumptionEditable(CInt(selBioConvId))
        If (isEditable = False) Then
            Dim msgTxt As String = String.Format(StringUtilities.GetStringResource("NonEditableRecord"), StringUtilities.GetStringResource("RunBioConvert"))
            Dim msgTitl As String = StringUtilities.GetStringResource("AddUpdateMsgBoxTitlRunBioConvert")
            ' Button2 makes No the default, so the cautious choice is the one taken on Enter.
            Dim response As DialogResult = MessageBox.Show(msgTxt, msgTitl, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If response = DialogResult.No Then
                ' Leaving here keeps the text boxes locked and btnEditPars enabled, so the user
                ' can try again later.
                Exit Sub
            Else
                ' The event is raised before the controls are unlocked, so any handler runs while
                ' the inputs are still read-only; the method then falls through to the same unlock
                ' code as an editable record.
                RaiseEvent EventResetSimulation()
            End If
        End If

        'enable the text box controls
        Call enableEditVolToBioParas()
        ' Enabling update and disabling edit keeps exactly one of this pair active, which
        ' btnUpdateVb_Click reverses.
        btnUpdateVb.Enabled = True
        btnEditPars.Enabled = False
    End Sub

    ''' <summary>
    ''' Follows the same editability gate as btnEditPars_Click, but on success it unlocks the
    ''' biomass-to-carbon grid and its own update button instead of the text boxes.
    ''' </summary>
    Private Sub btnEditBioPar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditBioPar.Click
        Dim isEditable As Boolean = ProjectStatus.ProjectStatus.isBiomassConversionAssumptionEditable(CInt(selBioConvId))
        If (isEditable = False) Then
            Dim msgTxt As String = String.Format(StringUtilities.GetStringResource("NonEditableRecord"), StringUtilities.GetStringResource("RunBioConvert"))
            Dim msgTitl As String = StringUtilities.GetStringResource("AddUpdateMsgBoxTitleRunBioConvert")
            Dim response As DialogResult = MessageBox.Show(msgTxt, msgTitl, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If response = DialogResult.No Then
                Exit Sub
            Else
                RaiseEvent EventResetSimulation()
            End If
        End If

        ' Clearing ReadOnly makes every grid cell editable at once; nothing in this handler
        ' restricts which columns change.
        dgBioToCarbon.ReadOnly = False
        ' btnUpdateBc and btnEditBioPar form their own pair, separate from btnUpdateVb and
        ' btnEditPars.
        btnUpdateBc.Enabled = True
        btnEditBioPar.Enabled = False

    End Sub

    ''' <summary>
    ''' Only flags a blank name. Unlike the numeric handlers it never sets e.Cancel, so focus can
    ''' leave the box while the error icon is still shown.
    ''' </summary>
    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        Try
            ' Trimming first means a name made only of spaces counts as length zero and is
            ' reported, while " a " passes.
            If (Len(txtName.Text.Trim()) = 0) Then
                err.SetError(txtName, StringUtilities.GetStringResource("EnterRecordName"))
            Else
                ' Setting an empty message clears any icon left by an earlier failed check.
                err.SetError(txtName, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Every numeric handler from here on uses this pattern: trim the text, test it with IsNumeric,
    ''' then set or clear the shared err message. For example, " 2.5 " passes after trimming, while
    ''' "abc" and an empty box both fail because IsNumeric returns False for them.
    ''' </summary>
    Private Sub A_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles A.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(A.Text.Trim()) Then
                err.SetError(A, StringUtilities.GetStringResource("NumericOnly"))
                ' Setting Cancel keeps focus in the box, so the user cannot tab away until the
                ' text parses as a number.
                e.Cancel = True
            Else
                ' Clearing the message on success removes an icon left from an earlier invalid
                ' entry.
                err.SetError(A, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub B_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles B.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(B.Text.Trim()) Then
                err.SetError(B, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(B, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' c3, c2 and c1 use the same trim-and-IsNumeric rule, and each reports only against its own
    ''' control.
    ''' </summary>
    Private Sub c3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles c3.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(c3.Text.Trim()) Then
                err.SetError(c3, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(c3, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub c2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles c2.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(c2.Text.Trim()) Then
                err.SetError(c2, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(c2, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub c1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles c1.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(c1.Text.Trim()) Then
                err.SetError(c1, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(c1, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' b3, b2 and b1 repeat the rule. Because each handler cancels on failure, an empty box here
    ''' also blocks leaving the control.
    ''' </summary>
    Private Sub b3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles b3.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(b3.Text.Trim()) Then
                err.SetError(b3, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(b3, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub b2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles b2.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(b2.Text.Trim()) Then
                err.SetError(b2, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(b2, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub b1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles b1.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(b1.Text.Trim()) Then
                err.SetError(b1, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(b1, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' a3, a2 and a1 complete the nine lettered coefficient boxes, all checked the same way.
    ''' </summary>
    Private Sub a3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles a3.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(a3.Text.Trim()) Then
                err.SetError(a3, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(a3, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub a2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles a2.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(a2.Text.Trim()) Then
                err.SetError(a2, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(a2, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub a1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles a1.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(a1.Text.Trim()) Then
                err.SetError(a1, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(a1, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The four _sap boxes and the four _nonmerch boxes below apply the same numeric rule. A single
    ''' err provider holds a separate message for each control, so clearing one box's error leaves
    ''' the others unchanged.
    ''' </summary>
    Private Sub cap_sap_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cap_sap.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(cap_sap.Text.Trim()) Then
                err.SetError(cap_sap, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(cap_sap, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub k_sap_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles k_sap.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(k_sap.Text.Trim()) Then
                err.SetError(k_sap, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(k_sap, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub b_sap_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles b_sap.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(b_sap.Text.Trim()) Then
                err.SetError(b_sap, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(b_sap, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub a_sap_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles a_sap.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(a_sap.Text.Trim()) Then
                err.SetError(a_sap, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(a_sap, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The _nonmerch group mirrors the _sap group one for one.
    ''' </summary>
    Private Sub cap_nonmerch_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cap_nonmerch.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(cap_nonmerch.Text.Trim()) Then
                err.SetError(cap_nonmerch, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(cap_nonmerch, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub k_nonmerch_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles k_nonmerch.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(k_nonmerch.Text.Trim()) Then
                err.SetError(k_nonmerch, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(k_nonmerch, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub b_nonmerch_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles b_nonmerch.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(b_nonmerch.Text.Trim()) Then
                err.SetError(b_nonmerch, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(b_nonmerch, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub a_nonmerch_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles a_nonmerch.Validating
        Try
            'ensure the user entered value is a numeric value
            If Not IsNumeric(a_nonmerch.Text.Trim()) Then
                err.SetError(a_nonmerch, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(a_nonmerch, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Reads and writes the okToClose field directly, with no checks or side effects.
    ''' </summary>
    Public Property AllowClose() As Boolean
        Get
            Return okToClose
        End Get
        Set(ByVal value As Boolean)
            okToClose = value
        End Set
    End Property

    ''' <summary>
    ''' While the control is visible it is brought to the front of its parent's z-order and
    ''' okToHandleIndexChanges is set True. Hiding it sets the flag False, so the flag follows
    ''' visibility.
    ''' </summary>
    Private Sub FrmBioConvComposer_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Me.BringToFront()
            okToHandleIndexChanges = True
        Else
            okToHandleIndexChanges = False
        End If
    End Sub

    ''' <summary>
    ''' Clearing _theInstance on disposal means that field no longer refers to a disposed control.
    ''' </summary>
    Private Sub FrmBioConvComposer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        _theInstance = Nothing
    End Sub

    Private Sub ContainerControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContainerControl1.Click

    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click

    End Sub

    ''' <summary>
    ''' Both delegate types take no parameters. This matches the RaiseEvent EventResetSimulation
    ''' calls above, which pass no arguments.
    ''' </summary>
    Public Delegate Sub CloseVolToBioComposerEventHandler()
    Public Delegate Sub EventResetSimulationEventHandler()

End Class
