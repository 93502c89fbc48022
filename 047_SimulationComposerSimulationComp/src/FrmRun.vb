' Run composer: a run's assumption of each kind and its length, kept in the input DB and the archive index.
Imports System.Threading
Imports [Global]

''' <summary>
''' A single shared form, built by getInstance. Picking a run fills the fields through UpdateForm.
''' Add, Delete and Save write to the run tables and the archive index, rewrite the project file,
''' and raise EventUpdateSimulation.
''' </summary>
Public Class FrmRun

    Private Shared _theInstance As FrmRun

    ''' <summary>
    ''' Stops SelectedIndexChanged from reaching UpdateForm while binding runs in the constructor
    ''' and while the form is hidden.
    ''' </summary>
    Public okToHandleIndexChanges As Boolean = False
    Public okToClose As Boolean = False
    ''' <summary>
    ''' -1 means no run is selected; UpdateForm sets it again on every call.
    ''' </summary>
    Private RunID As Integer = -1
    ''' <summary>
    ''' Each combo's ValueMember is also the RunTable column that holds that assumption's ID, so
    ''' UpdateForm and Save loop over these nine combos instead of naming columns.
    ''' </summary>
    Private scenarioCombos As ComboBox()

    Public Event CloseRunAssumptionComposer()
    Public Event EventUpdateSimulation()
    Public Event EventResetSimulation()

    ''' <summary>
    ''' Creates the form on first use; after the form is disposed, the Disposed handler clears the
    ''' field so the next call builds a new one.
    ''' </summary>
    Public Shared Function getInstance() As FrmRun
        If _theInstance Is Nothing Then
            _theInstance = New FrmRun
        End If
        Return _theInstance
    End Function

    Private Sub New()
        MyBase.New()
        ' The UI culture is set before InitializeComponent so that the designer's resources load
        ' in that culture.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        InitializeComponent()
        ' Built after InitializeComponent, because the combos only exist from then on.
        scenarioCombos = New ComboBox() {cbBioConv, cbBioTurnover, cbClimate, cbDisturbance, cbDistMult, cbDm, cbDom, cbGrowth, cbGrowthMultiplier}
        ' A failure here is only logged; okToHandleIndexChanges then stays False until
        ' VisibleChanged sets it.
        Try
            initBindingAll()
            okToHandleIndexChanges = True
            UpdateForm()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' lstRuns gets DataSource before ValueMember, and UpdateForm checks ValueMember, so values
    ''' read before this sub finishes are skipped.
    ''' </summary>
    Private Sub initBindingAll()
        lstRuns.DataSource = GeneratedDataset.RunTableForm.Table
        lstRuns.DisplayMember = "Name"
        lstRuns.ValueMember = "RunID"
        bind(cbBioConv, GeneratedDataset.RunBiomassConversionScenarioForm.Table, "RunBiomassConversionScenarioID")
        bind(cbBioTurnover, GeneratedDataset.RunBiomassTurnoverScenarioForm.Table, "RunBiomassTurnoverScenarioID")
        bind(cbClimate, GeneratedDataset.RunClimateScenarioForm.Table, "RunClimateScenarioID")
        bind(cbDisturbance, GeneratedDataset.RunDisturbanceScenarioForm.Table, "RunDisturbanceScenarioID")
        bind(cbDistMult, GeneratedDataset.RunDistMultScenarioForm.Table, "RunDisturbanceMultiplierScenarioID")
        bind(cbDm, GeneratedDataset.RunDMScenarioForm.Table, "RunDMScenarioID")
        bind(cbDom, GeneratedDataset.RunDOMTurnoverScenarioForm.Table, "RunDOMTurnoverScenarioID")
        bind(cbGrowth, GeneratedDataset.RunGrowthScenarioForm.Table, "RunGrowthScenarioID")
        bind(cbGrowthMultiplier, GeneratedDataset.RunGrowthMultScenarioForm.Table, "RunGrowthMultiplierScenarioID")
    End Sub

    ''' <summary>
    ''' Shows Name and returns the ID column, whose name must match a RunTable column for UpdateForm
    ''' and Save.
    ''' </summary>
    Private Shared Sub bind(ByVal cb As ComboBox, ByVal table As DataTable, ByVal idColumn As String)
        cb.DataSource = table
        cb.DisplayMember = "Name"
        cb.ValueMember = idColumn
    End Sub

    Private Sub lstRuns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstRuns.SelectedIndexChanged
        If Not okToHandleIndexChanges Then Exit Sub
        UpdateForm()
    End Sub

    ''' <summary>
    ''' With no matching run, the group box and Delete are disabled and the fields keep their old
    ''' text.
    ''' </summary>
    Private Sub UpdateForm()
        RunID = -1
        ' TryParse sets RunID to 0 when parsing fails, so an unreadable value is looked up as run
        ' 0.
        If lstRuns.SelectedValue IsNot Nothing AndAlso lstRuns.ValueMember = "RunID" Then Integer.TryParse(lstRuns.SelectedValue.ToString, RunID)
        Dim row As DataRow = GeneratedDataset.RunTableForm.Table.FindByRunID(RunID)
        GroupBoxRunAssumption.Enabled = row IsNot Nothing
        ButtonDelete.Enabled = row IsNot Nothing
        If row Is Nothing Then Exit Sub
        txtName.Text = row("Name").ToString
        txtDes.Text = row("Description").ToString
        For Each cb As ComboBox In scenarioCombos
            cb.SelectedValue = row(cb.ValueMember)
        Next
        Dim details As DataRow = GeneratedDataset.RunTableDetailsForm.Table.FindByRunID(RunID)
        ' A stored length below the control's minimum is raised to it; for example, 0 with a
        ' minimum of 1 shows 1.
        If details IsNot Nothing AndAlso Not IsDBNull(details("RunLength")) Then nudRunLength.Value = Math.Max(nudRunLength.Minimum, CDec(details("RunLength")))
    End Sub

    ''' <summary>
    ''' Returns the ID of the first row that Select returns from the combo's table, or 0 when the
    ''' table is empty; new runs take these as default assumptions.
    ''' </summary>
    Private Shared Function firstID(ByVal cb As ComboBox) As Short
        Dim table As DataTable = CType(cb.DataSource, DataTable)
        If table.Rows.Count = 0 Then Return 0
        Return CShort(table.Select()(0)(cb.ValueMember))
    End Function

    ''' <summary>
    ''' Finds the archive index row for this project and input run; zero matches or duplicate
    ''' matches both give Nothing, so callers skip the archive step.
    ''' </summary>
    Private Shared Function archiveRun(ByVal inputRunID As Integer) As DataRow
        Dim rows() As DataRow = ArchiveIndexDataset.CbmRunController.Table.Select("InputDBID = " & Options.getInstance("", True).ProjectID & " AND InputCBMRunID = " & inputRunID)
        If rows.Length = 1 Then Return rows(0)
        Return Nothing
    End Function

    Private Sub ButtonAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddNew.Click
        Try
            Dim defaults As New ComposeOptions
            Dim name As String = StringUtilities.GetStringResource("NewRunAssumptionName")
            Dim id As Integer
            ' The run, its details and its archive index entry are created only when AddRow
            ' returns True, and all three use the same id.
            If GeneratedDataset.RunTableForm.AddRow(id, defaults.numbOfTimePeriod, name, name, firstID(cbBioConv), firstID(cbBioTurnover), firstID(cbClimate), _
                    firstID(cbDisturbance), firstID(cbDm), firstID(cbDom), firstID(cbGrowth), firstID(cbGrowthMultiplier), firstID(cbDistMult), 0, False, True, True) Then
                ' The option strings become flags by comparison: for example, mergeSVO "Yes" gives
                ' True, while postDistInsertion and ignoMergSVOWithNegaDeff give True only when
                ' they read "No".
                GeneratedDataset.RunTableDetailsForm.UpdateRow(id, defaults.numbOfTimePeriod, defaults.mergeSVO = "Yes", defaults.biasedMerge = "Yes", _
                    defaults.postDistInsertion = "No", defaults.ignoMergSVOWithNegaDeff = "No", defaults.maxNumbMergeCandidate, defaults.deltZeroSVO = "Yes", _
                    0, CInt(defaults.areaOfSmallSVO), 0, 0)
                Dim aiRunID As Integer
                ' The new archive entry is queued for processing and linked to the input run id
                ' and the current project.
                ArchiveIndexDataset.CbmRunController.AddRow(aiRunID, name, name, StringUtilities.GetStringResource("PM_ProjectManagerPerson"), id, _
                    Options.getInstance("", True).ProjectID, ArchiveIndexDataset.Utilities.ScheduleStatus.QueuedForProcessing, 1, 0, Date.MinValue, Date.MinValue)
                listInProjectFile()
                ' Selecting the new id raises SelectedIndexChanged, which fills the fields when
                ' okToHandleIndexChanges is True.
                lstRuns.SelectedValue = id
                RaiseEvent EventUpdateSimulation()
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        ' A run used by any simulation assumption is not deleted; the message names only the first
        ' such simulation.
        Dim rows As DataRow() = GeneratedDataset.SimulationAssumptionForm.Table.Select("RunID = " & RunID)
        If rows.Length > 0 Then
            MessageBox.Show("Run " & txtName.Text & " appears in simulation " & rows(0)("Name").ToString & " and may not be deleted. Remove it from this simulation assumption first if you want to delete it.")
            Exit Sub
        End If
        Dim aiRow As DataRow = archiveRun(RunID)
        ' The archive index entry is removed before the input run.
        If aiRow IsNot Nothing Then ArchiveIndexDataset.CbmRunController.DeleteRow(CInt(aiRow("CBMRunID")))
        GeneratedDataset.RunTableForm.DeleteRow(RunID, True, True)
        listInProjectFile()
        UpdateForm()
        RaiseEvent EventUpdateSimulation()
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        Dim aiRow As DataRow = archiveRun(RunID)
        ' A run the project status marks as not editable is only saved after the user answers Yes,
        ' and No is the default button; Yes raises EventResetSimulation first.
        If aiRow IsNot Nothing AndAlso Not ProjectStatus.ProjectStatus.isRunEditable(CInt(aiRow("CBMRunID"))) Then
            If MessageBox.Show(String.Format(StringUtilities.GetStringResource("NonEditableRecord"), StringUtilities.GetStringResource("QC_RunAssumption")), _
                    String.Format(StringUtilities.GetStringResource("AddUpdateMsgBoxTitle"), StringUtilities.GetStringResource("QC_RunAssumption")), _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
            RaiseEvent EventResetSimulation()
        End If
        Dim row As DataRow = GeneratedDataset.RunTableForm.Table.FindByRunID(RunID)
        Dim values As New Dictionary(Of String, Object)
        ' An empty name keeps the stored name, but the description may be cleared.
        If txtName.Text <> "" Then values("Name") = txtName.Text
        values("Description") = txtDes.Text
        For Each cb As ComboBox In scenarioCombos
            ' A combo with no selection leaves the stored assumption ID as it is.
            If cb.SelectedValue IsNot Nothing Then values(cb.ValueMember) = cb.SelectedValue
        Next
        Dim runLength As Integer = CInt(nudRunLength.Value)
        For Each value As KeyValuePair(Of String, Object) In values
            row(value.Key) = value.Value
        Next
        GeneratedDataset.RunTableForm.GetInstance.UpdateDataSet()
        Dim details As DataRow = GeneratedDataset.RunTableDetailsForm.Table.FindByRunID(RunID)
        ' RunLength is written only when a details row exists for the run.
        If details IsNot Nothing Then
            details("RunLength") = runLength
            GeneratedDataset.RunTableDetailsForm.GetInstance.UpdateDataSet()
        End If
        If aiRow IsNot Nothing Then
            ' The archive index entry takes its name and description from the saved row, so it
            ' follows the same empty-name rule.
            aiRow("Name") = row("Name")
            aiRow("Description") = row("Description")
            ArchiveIndexDataset.CbmRunController.UpdateDataSet()
        End If
        listInProjectFile()
        ' Reloads the fields from the saved rows so they show what was actually stored.
        UpdateForm()
        RaiseEvent EventUpdateSimulation()
    End Sub

    Private Sub ButtonMerging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMerging.Click
        Using dlg As New Form
            Dim merge As New MergeComposer.UserControlMergeComposer
            ' Removes trailing dots from the button text, so "Merging..." becomes "Merging".
            dlg.Text = ButtonMerging.Text.TrimEnd("."c)
            dlg.ClientSize = merge.Size
            merge.Dock = DockStyle.Fill
            dlg.Controls.Add(merge)
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.ShowDialog(Me)
        End Using
        ' The merge composer can change run details, so they are reloaded after the dialog closes.
        GeneratedDataset.RunTableDetailsForm.GetInstance.LoadDataSet()
    End Sub

    ''' <summary>
    ''' Rebuilds the project file's simulation and run section and saves it after each add, delete
    ''' and save.
    ''' </summary>
    Private Sub listInProjectFile()
        Dim opts As Options = Options.getInstance("", True)
        opts.fillSimRunStandScection()
        opts.save()
    End Sub

    ''' <summary>
    ''' Hiding the form turns off selection handling, and showing it turns it on again and brings
    ''' the form to the front.
    ''' </summary>
    Private Sub FrmRun_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            Me.BringToFront()
            okToHandleIndexChanges = True
        Else
            okToHandleIndexChanges = False
        End If
    End Sub

    Public Property AllowClose() As Boolean
        Get
            Return okToClose
        End Get
        Set(ByVal Value As Boolean)
            okToClose = Value
        End Set
    End Property

    ''' <summary>
    ''' Clears the shared instance so getInstance does not return a disposed form.
    ''' </summary>
    Private Sub FrmRun_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        _theInstance = Nothing
    End Sub
End Class
