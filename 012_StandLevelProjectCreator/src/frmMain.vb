' Hosts a seven-step project-creation wizard, opening each step form in turn as the user moves
' Back or Next, and tracking progress in a checklist. The step forms raise Back, Next and Cancel
' events, which are routed here by the sender's name into InvokeEachNextStep or
' InvokeEachBackStep. An undo-buffer stack is kept in step with the wizard: a buffer is pushed as
' each step is entered, and on Back the buffers are popped and undone. Each step's done flag is
' copied into projectStepDone on Next. The summary's Done button is enabled only if all seven
' flags are True. Closing the form disposes the step forms and resets the project's database
' records.
Option Explicit On

Imports GeneratedDataSetWrapper
Imports GeneratedDataset
Imports System.Threading
Imports System.Globalization
Public Class frmMain

#Region " Public Properties "
    ''' <summary>
    ''' Backed by _projectCreated, which InvokeEachNextStep sets from IsAllStepDone just before the
    ''' summary dialog opens; until then it reads False unless assigned through this setter.
    ''' </summary>
    Public Property ProjectCreated() As Boolean
        Get
            Return _projectCreated
        End Get
        Set(ByVal Value As Boolean)
            _projectCreated = value
        End Set
    End Property
#End Region

#Region " Form Variables and Constructors and Destructors "

    Private _projectCreated As Boolean
    ''' <summary>
    ''' Seven flags, one per step form: index n holds step n+1's done flag, copied when that step's
    ''' Next is handled. For example, Next from step 3 writes projectStepDone(2) from
    ''' frmStep3.step3done.
    ''' </summary>
    Private projectStepDone(0 To 6) As Boolean

    'this variable is used to record the record description for the parent records
    'in the recorddescription table and is used for undoing data from the record
    'description tables.
    Private ProjectRecords As ProjectRecords
    ''' <summary>
    ''' These constants serve as checklist indexes and as Select Case keys.
    ''' InvokeEachNextStep(STEP_k) opens step k+1, and InvokeEachBackStep(STEP_k) leaves step k and
    ''' reopens step k-1, with step 0 being this form.
    ''' </summary>
    Const STEP_0 As Integer = 0
    Const STEP_1 As Integer = 1
    Const STEP_2 As Integer = 2
    Const STEP_3 As Integer = 3
    Const STEP_4 As Integer = 4
    Const STEP_5 As Integer = 5
    Const STEP_6 As Integer = 6
    Const STEP_7 As Integer = 7


    ''' <summary>
    ''' Holds this form itself, assigned in the constructor, so that going back from step 1 re-shows
    ''' it the same way the other steps are re-shown.
    ''' </summary>
    Private WithEvents step0 As frmMain
    Private WithEvents step1 As frmStep1
    Private WithEvents step2 As frmStep2
    Private WithEvents step3 As frmStep3
    Private WithEvents step4 As frmStep4
    Private WithEvents step5 As frmStep5
    Private WithEvents step6 As frmStep6
    Private WithEvents step7 As frmStep7
    Private WithEvents stepSummary As frmStepSummary


#End Region

    ''' <summary>
    ''' The UI culture is set before InitializeComponent so that the designer's resource lookups use
    ''' that culture, and the tooltips loaded afterwards do as well.
    ''' </summary>
    Public Sub New(ByVal ProjectName As String)
        MyBase.New()

        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' This bottom buffer stays under every step's buffer; going back from step 1 pops only the
        ' buffer above it, so this one is never popped by the wizard's own Back handling.
        UndoBufferStack.Stack.Push(New UndoBuffer())

        'Evaluate all Generated Dataset Utilities Properties that depend on
        'all the constants to be evaluated.
        GeneratedDataset.RefreshAll.DoRefreshAll()

        ProjectRecords = New ProjectRecords(ProjectName)

        step0 = Me
        setToolTips()
    End Sub

    ''' <summary>
    ''' The seven flags are ANDed together, starting from True. If only projectStepDone(3) is False,
    ''' the result is False.
    ''' </summary>
    Private Function IsAllStepDone() As Boolean
        Dim expr = True

        Dim i As Integer
        For i = 0 To projectStepDone.GetUpperBound(0)
            expr = expr And projectStepDone(i)
        Next

        Return expr
    End Function

    Private Sub setToolTips()
        Util.SetToolTip(tips, btnNext, StringUtilities.GetStringResource("tipMainNext"))
        Util.SetToolTip(tips, btnCancel, StringUtilities.GetStringResource("tipCancelStep"))
    End Sub

    ''' <summary>
    ''' Selects and unchecks the checklist item of the step being returned to, and shows the wait
    ''' cursor, which InvokeEachBackStep restores to Default. For example, Back from step 4 passes
    ''' 2, clearing the item that Next from step 3 had checked.
    ''' </summary>
    Private Sub UpdateBackCheklist(ByVal index As Integer)
        chkListSteps.SelectedIndex = index
        chkListSteps.SetItemChecked(index, False)
        Me.Cursor = Cursors.WaitCursor
    End Sub

    ''' <summary>
    ''' Checks the item for the step just finished (listStepIndex - 1) and selects the next one. For
    ''' example, Next on step 3 passes 3, checking item 2 and selecting item 3. For 7, the last
    ''' step, it only checks item 6 and leaves the selection and cursor alone.
    ''' </summary>
    Private Sub UpdateNextCheklist(ByVal listStepIndex As Integer)
        chkListSteps.SetItemChecked(listStepIndex - 1, True)
        If Not listStepIndex = 7 Then
            chkListSteps.SelectedIndex = listStepIndex
            Me.Cursor = Cursors.WaitCursor
        End If
    End Sub

    ''' <summary>
    ''' For STEP_2 to STEP_6, it pops and undoes the leaving step's buffer, then the buffer of the
    ''' step being returned to. It then pushes a fresh buffer so the re-entered step has one to
    ''' record into and to be popped on its own Back.
    ''' </summary>
    Private Sub InvokeEachBackStep(ByVal listStepIndex As Integer)
        Dim buffer As UndoBuffer
        Select Case listStepIndex
            Case STEP_1
                'UNDO Step 1 Changes
                buffer = UndoBufferStack.Stack.PopUndoBuffer
                buffer.UndoAllActions()

                step0.Visible = True
                ' btnNext_Click disabled this button when step 1 was opened, so it is re-enabled
                ' to allow entering step 1 again.
                step0.btnNext.Enabled = True
                Me.Cursor = Cursors.Default
            Case STEP_2
                'UNDO Step 2 Changes
                buffer = UndoBufferStack.Stack.PopUndoBuffer()
                buffer.UndoAllActions()

                'undo the import changes to Yield file name from step1
                buffer = UndoBufferStack.Stack.PopUndoBuffer()
                buffer.UndoAllActions()

                ' This replaces the step-1 buffer just undone, keeping exactly one buffer per
                ' entered step above the constructor's buffer.
                UndoBufferStack.Stack.Push(New UndoBuffer)
                If IsNothing(step1) Then
                    step1 = New frmStep1()
                Else
                    step1.RefreshDataBindings()
                End If
                Me.Cursor = Cursors.Default
                step1.Visible = True
            Case Global.StandLevelProjectCreator.frmMain.STEP_3
                'UNDO Step 3 Changes
                buffer = UndoBufferStack.Stack.PopUndoBuffer
                buffer.UndoAllActions()

                'undo the Fvs Shell changes
                buffer = UndoBufferStack.Stack.PopUndoBuffer
                buffer.UndoAllActions()

                UndoBufferStack.Stack.Push(New UndoBuffer)
                If IsNothing(step2) Then
                    step2 = New frmStep2()
                End If
                Me.Cursor = Cursors.Default
                step2.Visible = True
            Case Global.StandLevelProjectCreator.frmMain.STEP_4
                'UNDO Step 4 Changes
                buffer = UndoBufferStack.Stack.PopUndoBuffer
                buffer.UndoAllActions()

                'There is one saving done on the way out of step4, one save for the Fvs shell.
                'Just save it with empty values to get it in the storage area 
                buffer = UndoBufferStack.Stack.PopUndoBuffer
                buffer.UndoAllActions()

                UndoBufferStack.Stack.Push(New UndoBuffer)
                ' Step 3 is always rebuilt here rather than refreshed, so it reopens without the
                ' control state of its earlier instance.
                step3 = New frmStep3
                Me.Cursor = Cursors.Default
                step3.Visible = True
            Case Global.StandLevelProjectCreator.frmMain.STEP_5
                'UNDO Step 5 Changes
                buffer = UndoBufferStack.Stack.PopUndoBuffer
                buffer.UndoAllActions()

                'There is one save done on the way out of step5, one save for the Fvs shell.
                'Just save it with empty values to get it in the storage area 
                buffer = UndoBufferStack.Stack.PopUndoBuffer
                buffer.UndoAllActions()

                UndoBufferStack.Stack.Push(New UndoBuffer)
                If IsNothing(step4) Then
                    step4 = New frmStep4
                Else
                    step4.RefreshDataBindings()
                End If
                Me.Cursor = Cursors.Default
                step4.Visible = True
            Case Global.StandLevelProjectCreator.frmMain.STEP_6
                'UNDO Step 6 Changes
                buffer = UndoBufferStack.Stack.PopUndoBuffer
                buffer.UndoAllActions()

                'There are two extra buffers are pushed on with empty values needed to
                'undo an extra value step in and then back out of step 6.
                'undo the buffer without any harm plus the extra one and it should 
                'be back to the original undoBuffer stack and process Step 6 as though
                'We'd never stepped in.

                buffer = UndoBufferStack.Stack.PopUndoBuffer
                buffer.UndoAllActions()

                UndoBufferStack.Stack.Push(New UndoBuffer)
                ' Like step 3, step 5 is always rebuilt on the way back.
                step5 = New frmStep5
                Me.Cursor = Cursors.Default
                step5.Visible = True
            Case Global.StandLevelProjectCreator.frmMain.STEP_7
                'UNDO Step 7 Changes
                buffer = UndoBufferStack.Stack.PopUndoBuffer
                ' Only step 7's buffer is popped and none is pushed, so step 6 keeps the buffer it
                ' was given on entry, along with the changes already recorded in it.
                buffer.UndoAllActions()

                If IsNothing(step6) Then
                    step6 = New frmStep6
                Else
                    step6.RefreshDataBindings()
                End If
                Me.Cursor = Cursors.Default
                step6.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' For STEP_k, copies step k's done flag into projectStepDone(k-1), then creates step k+1 or
    ''' refreshes its bindings if it already exists, pushes a new undo buffer for it and shows it.
    ''' That buffer is the one InvokeEachBackStep later pops when leaving step k+1.
    ''' </summary>
    Private Sub InvokeEachNextStep(ByVal listStepIndex As Integer)
        Select Case listStepIndex
            ' No done flag is recorded here because the main form has no entry in projectStepDone.
            Case STEP_0
                If IsNothing(step1) Then
                    step1 = New frmStep1()
                Else
                    step1.RefreshDataBindings()
                End If
                Me.Cursor = Cursors.Default
                UndoBufferStack.Stack.Push(New UndoBuffer())
                step1.Visible = True
            Case STEP_1
                projectStepDone(STEP_0) = Global.StandLevelProjectCreator.frmStep1.step1Done
                If IsNothing(step2) Then
                    step2 = New frmStep2()
                End If
                Me.Cursor = Cursors.Default
                UndoBufferStack.Stack.Push(New UndoBuffer)
                step2.Visible = True
            Case Global.StandLevelProjectCreator.frmMain.STEP_2
                projectStepDone(STEP_1) = Global.StandLevelProjectCreator.frmStep2.step2Done
                ' When step 2 is passed again after step 5 already exists, the stand numbers of
                ' step 5 are updated and the rebuild flags are set: the shared one on frmStep4 and
                ' the instance one on step5.
                If Not IsNothing(step5) Then
                    step5.UpdateStandNumbers()
                    frmStep4.DisposeAllOldToCreateNew = True
                    step5.DisposeAllOldToCreateNew = True
                End If
                If IsNothing(step3) Then
                    step3 = New frmStep3()
                Else
                    ' An existing step 3 gets UpdateUCFTC before its bindings are refreshed. After
                    ' a Back from step 3, though, step3 is Nothing and a new form is built
                    ' instead.
                    step3.UpdateUCFTC()
                    step3.RefreshDataBindings()
                End If
                Me.Cursor = Cursors.Default
                UndoBufferStack.Stack.Push(New UndoBuffer)
                step3.Visible = True
            Case Global.StandLevelProjectCreator.frmMain.STEP_3
                projectStepDone(STEP_2) = Global.StandLevelProjectCreator.frmStep3.step3done
                If IsNothing(step4) Then
                    step4 = New frmStep4
                Else
                    step4.RefreshDataBindings()
                End If
                Me.Cursor = Cursors.Default
                UndoBufferStack.Stack.Push(New UndoBuffer)
                step4.Visible = True
            Case Global.StandLevelProjectCreator.frmMain.STEP_4
                projectStepDone(STEP_3) = Global.StandLevelProjectCreator.frmStep4.step4Done
                ' Step 5 is always created anew on Next from step 4, discarding any earlier
                ' instance.
                step5 = New frmStep5
                Me.Cursor = Cursors.Default
                UndoBufferStack.Stack.Push(New UndoBuffer)
                step5.Visible = True
            Case Global.StandLevelProjectCreator.frmMain.STEP_5
                projectStepDone(STEP_4) = Global.StandLevelProjectCreator.frmStep5.step5Done
                If IsNothing(step6) Then
                    step6 = New frmStep6
                Else
                    step6.RefreshDataBindings()
                End If
                ' The shared flag stepInBackStatus decides whether step 6's controls are updated
                ' after it is created or refreshed.
                If frmStep6.stepInBackStatus = True Then step6.UpdateControls()
                Me.Cursor = Cursors.Default
                UndoBufferStack.Stack.Push(New UndoBuffer)
                step6.Visible = True
            Case Global.StandLevelProjectCreator.frmMain.STEP_6
                projectStepDone(STEP_5) = Global.StandLevelProjectCreator.frmStep6.step6Done
                If IsNothing(step7) Then
                    step7 = New frmStep7
                Else
                    step7.RefreshDataBindings()
                End If
                Me.Cursor = Cursors.Default
                UndoBufferStack.Stack.Push(New UndoBuffer)
                step7.Visible = True
            Case Global.StandLevelProjectCreator.frmMain.STEP_7
                ' The last step has no further form: step 7 is hidden, and the summary is created
                ' once and reused.
                projectStepDone(STEP_6) = frmStep7.step7Done
                step7.Visible = False
                If IsNothing(stepSummary) Then stepSummary = New frmStepSummary()
                Me.Cursor = Cursors.Default
                ' Done is enabled only when all seven step flags are True; the same value becomes
                ' ProjectCreated.
                _projectCreated = IsAllStepDone()
                stepSummary.btnDone.Enabled = _projectCreated
                UndoBufferStack.Stack.Push(New UndoBuffer)
                ' ShowDialog blocks here until the summary closes. Its Done event closes this form
                ' with DialogResult OK.
                stepSummary.ShowDialog()
        End Select
    End Sub


    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel on the main form closes it at once without asking, unlike Cancel from a step
        ' form.
        Me.DialogResult = DialogResult.Cancel
        Close()
    End Sub

    'This button is very special. It is the only screen that can be invoked from the main form.
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' UpdateBackCheklist(0) is reused to select and uncheck the first item before step 1
        ' opens. Next is then disabled so step 1 cannot be entered twice; the STEP_1 back path
        ' re-enables it.
        UpdateBackCheklist(0)
        InvokeEachNextStep(0)
        btnNext.Enabled = False
    End Sub

    ''' <summary>
    ''' The step is identified from the sender's Name property through a late-bound call, so the
    ''' sender must be a control named btnBackStep1 to btnBackStep7; any other name does nothing.
    ''' The checklist index passed is two below the step number, except for step 1, which also
    ''' passes 0.
    ''' </summary>
    Public Sub HandleEventBackCLicked(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles step1.EventBackClicked, _
                            step2.EventBackClicked, _
                            step3.EventBackClicked, _
                            step4.EventBackClicked, _
                            step5.EventBackClicked, _
                            step6.EventBackClicked, _
                            step7.EventBackClicked

        Dim sourceForm As String = CStr(sender.name)
        Select Case sourceForm
            Case "btnBackStep1"
                UpdateBackCheklist(STEP_0)
                InvokeEachBackStep(STEP_1)
                Exit Select
            Case "btnBackStep2"
                UpdateBackCheklist(STEP_0)
                InvokeEachBackStep(STEP_2)
                Exit Select
            Case "btnBackStep3"
                UpdateBackCheklist(STEP_1)
                step3 = Nothing 'don't remember any of its existing values, reset it
                GC.Collect()
                ' Since step3 is now Nothing, the next Next from step 2 builds a new frmStep3
                ' instead of refreshing the old one.
                InvokeEachBackStep(STEP_3)
                Exit Select
            Case "btnBackStep4"
                UpdateBackCheklist(STEP_2)
                InvokeEachBackStep(STEP_4)
                Exit Select
            Case "btnBackStep5"
                UpdateBackCheklist(STEP_3)
                InvokeEachBackStep(STEP_5)
                Exit Select
            Case "btnBackStep6"
                UpdateBackCheklist(STEP_4)
                InvokeEachBackStep(STEP_6)
                Exit Select
            Case "btnBackStep7"
                UpdateBackCheklist(STEP_5)
                InvokeEachBackStep(STEP_7)
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Each sender name btnNextStepN maps to STEP_N, used both for the checklist update and for
    ''' opening step N+1. Unknown names are ignored.
    ''' </summary>
    Public Sub HandleEventNextCLicked(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles step1.EventNextClicked, _
                            step2.EventNextClicked, _
                            step3.EventNextClicked, _
                            step4.EventNextClicked, _
                            step5.EventNextClicked, _
                            step6.EventNextClicked, _
                            step7.EventNextClicked

        Dim sourceForm As String = CStr(sender.name)
        Select Case sourceForm
            Case "btnNextStep1"
                UpdateNextCheklist(STEP_1)
                InvokeEachNextStep(STEP_1)
                Exit Select
            Case "btnNextStep2"
                UpdateNextCheklist(STEP_2)
                InvokeEachNextStep(STEP_2)
                Exit Select
            Case "btnNextStep3"
                UpdateNextCheklist(STEP_3)
                InvokeEachNextStep(STEP_3)
                Exit Select
            Case "btnNextStep4"
                UpdateNextCheklist(STEP_4)
                InvokeEachNextStep(STEP_4)
                Exit Select
            Case "btnNextStep5"
                UpdateNextCheklist(STEP_5)
                InvokeEachNextStep(STEP_5)
                Exit Select
            Case "btnNextStep6"
                UpdateNextCheklist(STEP_6)
                InvokeEachNextStep(STEP_6)
                Exit Select
            Case "btnNextStep7"
                UpdateNextCheklist(STEP_7)
                InvokeEachNextStep(STEP_7)
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Closing needs a Yes to the confirmation. Answering No leaves the wizard on the current step
    ''' with nothing undone.
    ''' </summary>
    Public Sub HandleStepEventCancelCLicked(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles step1.EventCancelClicked, _
                        step2.EventCancelClicked, _
                        step3.EventCancelClicked, _
                        step4.EventCancelClicked, _
                        step5.EventCancelClicked, _
                        step6.EventCancelClicked, _
                        step7.EventCancelClicked

        Dim msg As Object
        Dim title As Object
        title = Global.Stringutilities.GetStringResource("SLPC_CancelTitle")
        msg = Global.Stringutilities.GetStringResource("SLPC_CancelMessage")
        Dim Result As DialogResult = MessageBox.Show(CStr(msg), CStr(title), MessageBoxButtons.YesNo)
        If Result = System.Windows.Forms.DialogResult.Yes Then
            Close()
        End If
    End Sub

    Public Sub HandleStepSummaryEventDoneClicked(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles stepSummary.EventDoneClicked
        ' OK marks the project as completed for the code that opened this form, together with
        ' ProjectCreated.
        Me.DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' The Dispose calls run in order inside the Try. The first exception, such as one raised by a
    ''' step field still Nothing because that step was never opened, ends the sequence and is
    ''' discarded by the empty Catch.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        Try
            'Anything still loaded as a step should be closed so
            'we can discard the changes.  If we need to save the changes
            'for the project created, global, or current, then that should
            'be done as soon as we click on the next button.
            step1.Dispose()
            step2.Dispose()
            step3.Dispose()
            step4.Dispose()
            step5.Dispose()
            step6.Dispose()
            step7.Dispose()
        Catch ex As Exception
        Finally
            ' Finally runs whether or not disposal threw, so the project's records are reset and
            ' the connection is closed on every close, including after Done.
            ProjectRecords.ResetDatabase()
            Utilities.EnsureConnectionIsClosed()
            GC.Collect()
        End Try
    End Sub

End Class
