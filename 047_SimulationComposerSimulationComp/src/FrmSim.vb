' Simulation composer: each simulation is a stand initialization plus a run, kept in the input DB and the archive index.
Imports System.Threading
Imports [Global]

Public Class FrmSim

    ''' <summary>
    ''' The single shared instance handed out by getInstance; the Disposed handler sets it back to
    ''' Nothing so that the next call builds a fresh form.
    ''' </summary>
    Private Shared _theInstance As FrmSim

    ''' <summary>
    ''' Gates lstSims_SelectedIndexChanged. It stays False while the constructor binds the controls,
    ''' because setting DataSource can raise SelectedIndexChanged. It is also False while the form
    ''' is hidden, so list changes then do not reload the editor fields.
    ''' </summary>
    Public okToHandleIndexChanges As Boolean = False
    Public okToClose As Boolean = False
    ''' <summary>
    ''' The key of the simulation being edited, or -1 for none. UpdateForm recomputes it on every
    ''' selection, and Delete and Save act on it.
    ''' </summary>
    Private SimulationID As Integer = -1
    ''' <summary>
    ''' Written into both the new input row and its archive-index row in ButtonAddNew_Click.
    ''' </summary>
    Private Const RulesVersionID As Integer = 4

    Public Event CloseSimAssumptionComposer()
    Public Event EventResetSimulation()

    ''' <summary>
    ''' Builds the form on the first call, or after the previous instance was disposed, and returns
    ''' the same instance on every later call.
    ''' </summary>
    Public Shared Function getInstance() As FrmSim
        If _theInstance Is Nothing Then
            _theInstance = New FrmSim
        End If
        Return _theInstance
    End Function

    Private Sub New()
        MyBase.New()
        ' Set before InitializeComponent so that the localized resources the designer code loads
        ' come from this culture.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        InitializeComponent()
        ' Binding must come before UpdateForm so the lists hold rows. Any failure is only logged,
        ' and the form is still returned.
        Try
            initBindingAll()
            okToHandleIndexChanges = True
            UpdateForm()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each control shows Name and carries its table's ID column as SelectedValue. UpdateForm and
    ''' the button handlers read those IDs back.
    ''' </summary>
    Private Sub initBindingAll()
        lstSims.DataSource = GeneratedDataset.SimulationAssumptionForm.Table
        lstSims.DisplayMember = "Name"
        lstSims.ValueMember = "SimulationID"
        cbStandInit.DataSource = GeneratedDataset.StandInitializationForm.Table
        cbStandInit.DisplayMember = "Name"
        cbStandInit.ValueMember = "StandInitID"
        cbRun.DataSource = GeneratedDataset.RunTableForm.Table
        cbRun.DisplayMember = "Name"
        cbRun.ValueMember = "RunID"
    End Sub

    Private Sub lstSims_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSims.SelectedIndexChanged
        If Not okToHandleIndexChanges Then Exit Sub
        UpdateForm()
    End Sub

    Private Sub UpdateForm()
        SimulationID = -1
        ' SelectedValue is the ID only once ValueMember is set. If TryParse fails, it sets
        ' SimulationID to 0 rather than leaving -1.
        If lstSims.SelectedValue IsNot Nothing AndAlso lstSims.ValueMember = "SimulationID" Then Integer.TryParse(lstSims.SelectedValue.ToString, SimulationID)
        Dim row As DataRow = GeneratedDataset.SimulationAssumptionForm.Table.FindBySimulationID(SimulationID)
        GroupBoxSimulationAssumption.Enabled = row IsNot Nothing
        ButtonDelete.Enabled = row IsNot Nothing
        ' When no row matches, the editor group and Delete are disabled and the fields keep
        ' whatever they showed before.
        If row Is Nothing Then Exit Sub
        txtName.Text = row("Name").ToString
        txtDes.Text = row("Description").ToString
        cbStandInit.SelectedValue = row("StandInitID")
        cbRun.SelectedValue = row("RunID")
        ' A DBNull timestep leaves the up-down at its previous value.
        If Not IsDBNull(row("NumberOfYearsInTimestep")) Then nudYearsInTimestep.Value = CDec(row("NumberOfYearsInTimestep"))
    End Sub

    ''' <summary>
    ''' Scopes every archive-index lookup to the current project's input database.
    ''' </summary>
    Private Shared Function ProjectID() As Integer
        Return Options.getInstance("", True).ProjectID
    End Function

    ''' <summary>
    ''' Builds a filter such as "InputDBID = 3 AND InputCBMRunID = 12". A row is returned only on
    ''' exactly one match; none or duplicates give Nothing.
    ''' </summary>
    Private Shared Function archiveRow(ByVal table As DataTable, ByVal inputColumn As String, ByVal inputID As Integer) As DataRow
        Dim rows() As DataRow = table.Select("InputDBID = " & ProjectID() & " AND " & inputColumn & " = " & inputID)
        If rows.Length = 1 Then Return rows(0)
        Return Nothing
    End Function

    ''' <summary>
    ''' A missing archive row maps to ID 0, which is then stored as the link.
    ''' </summary>
    Private Shared Function archiveID(ByVal row As DataRow, ByVal idColumn As String) As Integer
        If row Is Nothing Then Return 0
        Return CInt(row(idColumn))
    End Function

    Private Sub ButtonAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddNew.Click
        Try
            ' Select() with no filter returns all rows, and (0) takes the first. An empty table
            ' throws here, the catch logs it, and nothing is added.
            Dim standInitID As Integer = GeneratedDataset.StandInitializationForm.Table.Select()(0)("StandInitID")
            Dim runID As Integer = GeneratedDataset.RunTableForm.Table.Select()(0)("RunID")
            Dim name As String = StringUtilities.GetStringResource("NewSimulationAssumptionName")
            Dim id As Integer
            ' The new simulation starts on the first stand initialization and the first run. id is
            ' then used as the new row's key, both for the archive link and for the selection.
            If GeneratedDataset.SimulationAssumptionForm.AddRow(id, name, name, standInitID, runID, " ", " ", RulesVersionID, 1, True, True) Then
                Dim aiSimID As Integer
                ' The archive-index row points back to the input row through id. The stand
                ' initialization and run are translated to their archive IDs, or 0 when there is
                ' no unique match, and the row is queued for processing.
                ArchiveIndexDataset.SimulationController.AddRow(aiSimID, name, name, StringUtilities.GetStringResource("PM_ProjectManagerPerson"), _
                    archiveID(archiveRow(ArchiveIndexDataset.StandInitController.Table, "InputStandInitializationID", standInitID), "StandInitializationID"), _
                    archiveID(archiveRow(ArchiveIndexDataset.CbmRunController.Table, "InputCBMRunID", runID), "CBMRunID"), _
                    ProjectID(), id, " ", " ", " ", " ", 1, RulesVersionID, False, False, False, Date.MinValue, Date.MinValue, _
                    ArchiveIndexDataset.Utilities.ScheduleStatus.QueuedForProcessing, 1)
                ' The project file is rewritten before the new row is selected, so it already
                ' lists the simulation.
                listInProjectFile()
                lstSims.SelectedValue = id
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        ' The archive-index row is found through InputSimulationID and removed first, then the
        ' input row. Afterwards the project file and the form are refreshed.
        Dim aiRow As DataRow = archiveRow(ArchiveIndexDataset.SimulationController.Table, "InputSimulationID", SimulationID)
        If aiRow IsNot Nothing Then ArchiveIndexDataset.SimulationController.DeleteRow(CInt(aiRow("SimulationID")))
        GeneratedDataset.SimulationAssumptionForm.DeleteRow(SimulationID, True, True)
        listInProjectFile()
        UpdateForm()
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        Dim aiRow As DataRow = archiveRow(ArchiveIndexDataset.SimulationController.Table, "InputSimulationID", SimulationID)
        ' Editability is judged on the archive ID, which is 0 when no archive row exists. On Yes,
        ' EventResetSimulation is raised and the save goes on; on No, nothing is saved.
        If Not ProjectStatus.ProjectStatus.isSimulationEditable(archiveID(aiRow, "SimulationID")) Then
            If MessageBox.Show(String.Format(StringUtilities.GetStringResource("NonEditableRecord"), StringUtilities.GetStringResource("SimulationAssumption")), _
                    String.Format(StringUtilities.GetStringResource("AddUpdateMsgBoxTitle"), StringUtilities.GetStringResource("SimulationAssumption")), _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
            RaiseEvent EventResetSimulation()
        End If
        Dim row As DataRow = GeneratedDataset.SimulationAssumptionForm.Table.FindBySimulationID(SimulationID)
        ' An empty combo falls back to the stored ID.
        Dim standInitID As Integer = If(cbStandInit.SelectedValue Is Nothing, row("StandInitID"), cbStandInit.SelectedValue)
        Dim runID As Integer = If(cbRun.SelectedValue Is Nothing, row("RunID"), cbRun.SelectedValue)
        ' CInt on a Decimal rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4.
        Dim years As Integer = CInt(nudYearsInTimestep.Value)
        ' An empty name keeps the stored name; the description may be saved blank.
        Dim nam As String = If(txtName.Text = "", row("Name").ToString, txtName.Text)
        Dim des As String = txtDes.Text
        ' The results DB name, results path and rules version are carried over unchanged. The
        ' archive row is updated only when the input update succeeds and an archive row exists.
        If GeneratedDataset.SimulationAssumptionForm.UpdateRow(SimulationID, nam, des, standInitID, runID, row("ResultsDBName").ToString, _
                row("ResultsDBPath").ToString, CInt(row("RulesVersionID")), years, True, True) AndAlso aiRow IsNot Nothing Then
            aiRow("Name") = nam
            aiRow("Description") = des
            aiRow("StandInitializationID") = archiveID(archiveRow(ArchiveIndexDataset.StandInitController.Table, "InputStandInitializationID", standInitID), "StandInitializationID")
            aiRow("CBMRunID") = archiveID(archiveRow(ArchiveIndexDataset.CbmRunController.Table, "InputCBMRunID", runID), "CBMRunID")
            aiRow("YearsInTimestep") = years
            ' Writes the archive-row edits made above to the archive index.
            ArchiveIndexDataset.SimulationController.UpdateDataSet()
        End If
        listInProjectFile()
        UpdateForm()
    End Sub

    ''' <summary>
    ''' Regenerates the project options' simulation, run and stand section from the current data,
    ''' then saves the options.
    ''' </summary>
    Private Sub listInProjectFile()
        Dim opts As Options = Options.getInstance("", True)
        opts.fillSimRunStandScection()
        opts.save()
    End Sub

    Private Sub FrmSim_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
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
    ''' Lets getInstance build a new form after this one is disposed.
    ''' </summary>
    Private Sub FrmSim_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        _theInstance = Nothing
    End Sub
End Class
