' Edits stand initialization assumption records for the current project: a list shows each record
' and ten combo boxes plus name and description boxes show the scenario IDs and text of the
' selected one. Selecting a list entry loads its row and recomputes whether Save should be
' enabled. Handlers on the group box's controls re-run that check on each user edit. Add, Delete
' and Save change the record in GeneratedDataset and keep a matching StandInitController row in
' ArchiveIndexDataset in step, linking the record to the project. A single instance is created
' lazily and cleared when disposed.
Imports System.Threading
Imports [Global]
Imports ArchiveIndexDataset

''' <summary>
''' Provides simulation composer for stand initialization
''' </summary>
''' <remarks>
''' There are two types of activities involved with the SimulationComposer.FrmStand user control:
''' 1) Interaction with the user.  The class responds to internal UI events.
''' 2) Interaction with other sections of the Form.  Access is provided through public properties
'''    and events.
''' </remarks>
Public Class FrmStand

#Region "Form UI"

    ''' <summary>
    ''' Cached singleton. FrmStand_Disposed sets it back to Nothing, so the next getInstance call
    ''' builds a fresh form instead of returning a disposed one.
    ''' </summary>
    Private Shared _theInstance As FrmStand

#Region "Private data members"

    ''' <summary>
    ''' Set True when the constructor finishes binding, then mirrors the form's visibility in
    ''' FrmStand_VisibleChanged; nothing in this class reads it.
    ''' </summary>
    Public okToHandleIndexChanges As Boolean = False
    Public okToClose As Boolean = False

    ''' <summary>
    ''' ID of the selected stand initialization row, or -1 when nothing valid is selected. The
    ''' selection handler and UpdateForm do nothing further while it is -1, and RowModified, Save
    ''' and Delete look up their row by it.
    ''' </summary>
    Private StandInitID As Integer = -1

#End Region

    ''' <summary>
    ''' Implements the singleton pattern for this form
    ''' </summary>
    ''' <returns>The one and only instance of this form</returns>
    ''' <remarks>
    ''' This form is to be managed as a singleton.  Only one instance may exist in a given application session
    ''' because access to form controls is synchronized and restricted only to this instance.
    ''' </remarks>
    Public Shared Function getInstance() As FrmStand
        ' Lazy creation on first call; later calls return the same object until it is disposed.
        If _theInstance Is Nothing Then
            _theInstance = New FrmStand
        End If
        Return _theInstance
    End Function

    ''' <summary>
    ''' Bind the list and the combo boxes to the tables of the generated dataset
    ''' </summary>
    Private Sub initBindingAll()
        Try
            ' Detaches any change handlers before rebinding, so data-source changes are not read
            ' as user edits.
            DisableUserInput()
            ' The list is bound before ValueMember is set. The selection handler's ValueMember
            ' check treats any SelectedValue produced before that as no selection.
            lstStds.DataSource = GeneratedDataset.StandInitializationForm.Table
            lstStds.DisplayMember = "Name"
            lstStds.ValueMember = "StandInitID"
            cbBioConv.DataSource = GeneratedDataset.RunBiomassConversionScenarioForm.Table
            cbBioConv.DisplayMember = "Name"
            cbBioConv.ValueMember = "RunBiomassConversionScenarioID"
            cbBioTurnover.DataSource = GeneratedDataset.RunBiomassTurnoverScenarioForm.Table
            cbBioTurnover.DisplayMember = "Name"
            cbBioTurnover.ValueMember = "RunBiomassTurnoverScenarioID"
            cbClimate.DataSource = GeneratedDataset.RunClimateScenarioForm.Table
            cbClimate.DisplayMember = "Name"
            cbClimate.ValueMember = "RunClimateScenarioID"
            cbGrowth.DataSource = GeneratedDataset.RunGrowthScenarioForm.Table
            cbGrowth.DisplayMember = "Name"
            cbGrowth.ValueMember = "RunGrowthScenarioID"
            cbDom.DataSource = GeneratedDataset.RunDOMTurnoverScenarioForm.Table
            cbDom.DisplayMember = "Name"
            cbDom.ValueMember = "RunDOMTurnoverScenarioID"
            cbDm.DataSource = GeneratedDataset.RunDMScenarioForm.Table
            cbDm.DisplayMember = "Name"
            cbDm.ValueMember = "RunDMScenarioID"
            cbGrowthMultiplier.DataSource = GeneratedDataset.RunGrowthMultScenarioForm.Table
            cbGrowthMultiplier.DisplayMember = "Name"
            cbGrowthMultiplier.ValueMember = "RunGrowthMultiplierScenarioID"
            cbStandInitDistAssumption.DataSource = GeneratedDataset.StandInitDistScenarioForm.Table
            cbStandInitDistAssumption.DisplayMember = "Name"
            cbStandInitDistAssumption.ValueMember = "StandInitDistAssumptionID"
            cbStandInitGCAssumption.DataSource = GeneratedDataset.StandInitHistoricGCScenarioForm.Table
            cbStandInitGCAssumption.DisplayMember = "Name"
            cbStandInitGCAssumption.ValueMember = "StandInitGCAssumptionID"
            cbStandInitNonForestAssumption.DataSource = GeneratedDataset.StandInitNonForestScenarioForm.Table
            cbStandInitNonForestAssumption.DisplayMember = "Name"
            cbStandInitNonForestAssumption.ValueMember = "StandInitNonForestAssumptionID"
            ' Setting -1 first makes SelectedIndexChanged fire even when index 0 was already
            ' selected, so the first row always loads. A project without stand initializations
            ' leaves the list empty.
            If lstStds.Items.Count > 0 Then
                lstStds.SelectedIndex = -1
                lstStds.SelectedIndex = 0
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub lstStds_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstStds.SelectedIndexChanged
        ' SelectedValue is converted only when the list is fully bound to StandInitID. Otherwise
        ' the form is reset to the no-selection state with its input controls disabled.
        If (Not lstStds.SelectedValue Is Nothing) And (lstStds.ValueMember = "StandInitID") Then
            Integer.TryParse(lstStds.SelectedValue, StandInitID)
        Else
            StandInitID = -1
            DisableUserInput()
        End If
        If StandInitID <> -1 Then
            ' Handlers are detached before UpdateForm writes to the controls, so the programmatic
            ' changes don't trigger comboBoxChanged or textBoxChanged. The Save state is then set
            ' once from RowModified, and the controls are re-enabled and handlers reattached last.
            DisableUserInput()
            UpdateForm()
            If RowModified(StandInitID) Then
                ButtonSave.Enabled = True
            Else
                ButtonSave.Enabled = False
            End If
            EnableComboBoxes()
            EnableUserInputDetection()
        End If
    End Sub

    Private Sub UpdateForm()
        Try
            If StandInitID <> -1 Then
                ' Select(...)(0) expects exactly one row with this ID; a missing row throws, and
                ' with no Catch here the exception goes to the caller after Finally runs.
                Dim dr As DataRow = GeneratedDataset.StandInitializationForm.Table.Select("StandInitID = " & StandInitID)(0)
                txtName.Text = dr("Name").ToString
                txtDes.Text = dr("Description").ToString
                ' Added is True only right after ButtonAddNew_Click. In that case the just-filled
                ' name and description and every combo are blanked, so the new record appears
                ' empty rather than showing the defaults AddRow stored.
                If Not Added Then
                    'populate the controls with values from the database
                    cbBioConv.SelectedValue = dr("RunBiomassConversionScenarioID")
                    cbBioTurnover.SelectedValue = dr("RunBiomassTurnoverScenarioID")
                    cbClimate.SelectedValue = dr("RunClimateScenarioID")
                    cbGrowth.SelectedValue = dr("RunGrowthScenarioID")
                    cbDom.SelectedValue = dr("RunDOMTurnoverScenarioID")
                    cbDm.SelectedValue = dr("RunDMScenarioID")
                    cbGrowthMultiplier.SelectedValue = dr("RunGrowthMultiplierScenarioID")
                    cbStandInitDistAssumption.SelectedValue = dr("StandInitDistAssumptionID")
                    cbStandInitGCAssumption.SelectedValue = dr("StandInitGCAssumptionID")
                    cbStandInitNonForestAssumption.SelectedValue = dr("StandInitNonForestAssumptionID")
                Else
                    'starting fresh, wipe out all the old values on the form
                    txtName.Text = ""
                    txtDes.Text = ""
                    cbBioConv.SelectedItem = Nothing
                    cbBioTurnover.SelectedItem = Nothing
                    cbClimate.SelectedItem = Nothing
                    cbGrowth.SelectedItem = Nothing
                    cbDom.SelectedItem = Nothing
                    cbDm.SelectedItem = Nothing
                    cbGrowthMultiplier.SelectedItem = Nothing
                    cbStandInitDistAssumption.SelectedItem = Nothing
                    cbStandInitGCAssumption.SelectedItem = Nothing
                    cbStandInitNonForestAssumption.SelectedItem = Nothing
                End If
            End If
        Finally
            ' Runs even on an exception, so the blank-form behaviour applies to exactly one load
            ' after an Add.
            Added = False
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes Save's enabled state from the current text and combo values on every keystroke in
    ''' a text box.
    ''' </summary>
    Private Sub textBoxChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If RowModified(StandInitID) Then
            ButtonSave.Enabled = True
        Else
            ButtonSave.Enabled = False
        End If
    End Sub

    Private Sub comboBoxChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If RowModified(StandInitID) Then
            ButtonSave.Enabled = True
        Else
            ButtonSave.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Records whether the change handlers are attached. It keeps AddHandler from subscribing
    ''' twice, which would run each handler twice per change, and keeps RemoveHandler from running
    ''' when nothing is attached.
    ''' </summary>
    Private handlers_added As Boolean = False

    Private Sub EnableUserInputDetection()
        ' Already attached: leave as is.
        If handlers_added Then Exit Sub
        ' Only direct children of the group box are scanned. Controls inside a nested container
        ' inside it are never wired or disabled here.
        For Each c As Control In GroupBoxStandInitializationAssumption.Controls
            If TypeOf c Is ComboBox Then
                Dim cb As ComboBox = CType(c, ComboBox)
                AddHandler cb.SelectedIndexChanged, AddressOf comboBoxChanged
            ElseIf TypeOf c Is TextBox Then
                Dim tb As TextBox = CType(c, TextBox)
                AddHandler tb.TextChanged, AddressOf textBoxChanged
            End If
        Next
        handlers_added = True
    End Sub

    Private Sub DisableUserInput()
        ' Returns early when no handlers are attached. In that case the controls' Enabled state is
        ' left unchanged too, so this call disables controls only after EnableUserInputDetection
        ' has run.
        If Not handlers_added Then Exit Sub
        For Each c As Control In GroupBoxStandInitializationAssumption.Controls
            If TypeOf c Is ComboBox Then
                Dim cb As ComboBox = CType(c, ComboBox)
                RemoveHandler cb.SelectedIndexChanged, AddressOf comboBoxChanged
            ElseIf TypeOf c Is TextBox Then
                Dim tb As TextBox = CType(c, TextBox)
                RemoveHandler tb.TextChanged, AddressOf textBoxChanged
            End If
            ' Every direct child is disabled, buttons included, until EnableComboBoxes turns the
            ' non-button ones back on.
            c.Enabled = False
        Next
        handlers_added = False
    End Sub

    Private Sub EnableComboBoxes()
        For Each c As Control In GroupBoxStandInitializationAssumption.Controls
            ' Enables text boxes as well as combo boxes. Buttons keep whatever Enabled state they
            ' have, so the Save state set from RowModified is not overridden.
            If Not TypeOf c Is Button Then c.Enabled = True
        Next
    End Sub

    Private Sub ButtonAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddNew.Click

        ' Passed to AddRow, which by the comment below hands back the new record's ID in it. That
        ' ID is then stored in the archive row's InputStandInitializationID.
        Dim id As Integer = -1
        Dim simulationID As Integer
        ' The defaults for the new record are the first row of each scenario table, converted to
        ' Short. Select()(0) throws if any of these tables is empty, and then no record is added.
        Dim biomassconversionscenarioid As Short = GeneratedDataset.RunBiomassConversionScenarioForm.Table.Select()(0)("RunBiomassConversionScenarioID")
        Dim biomassturnoverscenarioid As Short = GeneratedDataset.RunBiomassTurnoverScenarioForm.Table.Select()(0)("RunBiomassTurnoverScenarioID")
        Dim climatescenarioid As Short = GeneratedDataset.RunClimateScenarioForm.Table.Select()(0)("RunClimateScenarioID")
        Dim dmscenarioid As Short = GeneratedDataset.RunDMScenarioForm.Table.Select()(0)("RunDMScenarioID")
        Dim domscenarioid As Short = GeneratedDataset.RunDOMTurnoverScenarioForm.Table.Select()(0)("RunDOMTurnoverScenarioID")
        Dim growthscenarioid As Short = GeneratedDataset.RunGrowthScenarioForm.Table.Select()(0)("RunGrowthScenarioID")
        Dim growthmultscenarioid As Short = GeneratedDataset.RunGrowthMultScenarioForm.Table.Select()(0)("RunGrowthMultiplierScenarioID")
        Dim initdistscenarioid As Short = GeneratedDataset.StandInitDistScenarioForm.Table.Select()(0)("StandInitDistAssumptionID")
        Dim inithistgcscenarioid As Short = GeneratedDataset.StandInitHistoricGCScenarioForm.Table.Select()(0)("StandInitGCAssumptionID")
        Dim initnonforestscenarioid As Short = GeneratedDataset.StandInitNonForestScenarioForm.Table.Select()(0)("StandInitNonForestAssumptionID")

        'Create a new entry and receive the id of that entry
        GeneratedDataset.StandInitializationForm.AddRow(id, _
                                                      StringUtilities.GetStringResource("NewStandInitializationAssumptionName"), _
                                                      StringUtilities.GetStringResource("NewStandInitializationAssumptionName"), _
                                                      biomassconversionscenarioid, biomassturnoverscenarioid, climatescenarioid, dmscenarioid, domscenarioid, growthscenarioid, 1, growthmultscenarioid, _
                                                      initdistscenarioid, inithistgcscenarioid, initnonforestscenarioid, True, True)

        ' The current project ID is used as InputDBID. Delete and Save look up the archive row
        ' with the same InputDBID and InputStandInitializationID pair.
        simulationID = Options.getInstance("", True).ProjectID
        Dim inputID As Integer = simulationID
        Dim cid As Integer = 0
        ArchiveIndexDataset.StandInitController.AddRow(cid, StringUtilities.GetStringResource("NewStandInitializationAssumptionName"), _
                                                      StringUtilities.GetStringResource("NewStandInitializationAssumptionName"), _
                                                      StringUtilities.GetStringResource("PM_ProjectManagerPerson"), 2, CDate("12:00:00 AM"), CDate("12:00:00 AM"), 0, inputID, id, 1)

        ' Refreshes the archive index data after the new controller row is added.
        ArchiveIndexDataset.Utilities.DoRefreshAll()
        ' Must be set before the selection change below. The resulting SelectedIndexChanged
        ' reaches UpdateForm, which then blanks the controls and clears the flag.
        Added = True
        ' Moves to the last list entry. This raises SelectedIndexChanged only if the index
        ' actually changes.
        lstStds.SelectedIndex = lstStds.Items.Count - 1
    End Sub


    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        ' Cleared first, so the reselection after a delete loads the stored values instead of
        ' blanking the form.
        Added = False
        ' Any simulation assumption row that references this ID blocks the delete. The message
        ' names only the first such simulation.
        Dim rows As DataRow() = GeneratedDataset.SimulationAssumptionForm.Table.Select("StandInitID = " & StandInitID.ToString)
        If rows.Length > 0 Then
            Dim name As String = GeneratedDataset.StandInitializationForm.Table.Select("StandInitID = " & StandInitID)(0)("Name")
            MessageBox.Show("StandInitID " & name & " appears in simulation " & rows(0)("Name").ToString & " and may not be deleted. Remove it from this simulation assumption first if you want to delete it.")
        Else
            Dim simulationID As Integer = Options.getInstance("", True).ProjectID
            Dim inputID As Integer = simulationID
            Dim rows2() As DataRow = ArchiveIndexDataset.StandInitController.Table.Select("InputDBID = " + inputID.ToString + " AND InputStandInitializationID = " & StandInitID)
            ' The archive link is removed only when exactly one row matches. With zero or several
            ' matches the record is still deleted but the controller rows are left untouched.
            If rows2.Length() = 1 Then
                Dim row As DataRow
                row = rows2(0)
                row.Delete()
                ArchiveIndexDataset.StandInitController.UpdateDataSet()
            End If

            GeneratedDataset.StandInitializationForm.DeleteRow(StandInitID, True, True)
            ' Selects the last remaining entry, if any, so the form shows a surviving record.
            If lstStds.Items.Count > 0 Then lstStds.SelectedIndex = lstStds.Items.Count - 1
        End If
    End Sub
    ''' <summary>
    ''' Returns True when any control value differs from the stored row. A combo with no selection
    ''' or an empty text box takes the row's own value, so it never counts as a change. For example,
    ''' with stored Name "A" and txtName cleared, nam becomes "A", the comparison holds and the
    ''' method returns False.
    ''' </summary>
    Private Function RowModified(ByVal StandInitID As Integer) As Boolean
        ' Throws if the ID has no row. The handlers calling this are attached only after a valid
        ' selection has loaded.
        Dim row As DataRow = GeneratedDataset.StandInitializationForm.Table.Select(String.Format("StandInitID = {0}", StandInitID))(0)
        Dim bioconvID As Short = If(cbBioConv.SelectedValue Is Nothing, row("RunBiomassConversionScenarioID"), cbBioConv.SelectedValue)
        Dim bioturnid As Short = If(cbBioTurnover.SelectedValue Is Nothing, row("RunBiomassTurnoverScenarioID"), cbBioTurnover.SelectedValue)
        Dim climid As Short = If(cbClimate.SelectedValue Is Nothing, row("RunClimateScenarioID"), cbClimate.SelectedValue)
        Dim dmid As Short = If(cbDm.SelectedValue Is Nothing, row("RunDMScenarioID"), cbDm.SelectedValue)
        Dim domid As Short = If(cbDom.SelectedValue Is Nothing, row("RunDOMTurnoverScenarioID"), cbDom.SelectedValue)
        Dim groid As Short = If(cbGrowth.SelectedValue Is Nothing, row("RunGrowthScenarioID"), cbGrowth.SelectedValue)
        Dim grmultID As Short = If(cbGrowthMultiplier.SelectedValue Is Nothing, row("RunGrowthMultiplierScenarioID"), cbGrowthMultiplier.SelectedValue)
        Dim distID As Short = If(cbStandInitDistAssumption.SelectedValue Is Nothing, row("StandInitDistAssumptionID"), cbStandInitDistAssumption.SelectedValue)
        Dim histID As Short = If(cbStandInitGCAssumption.SelectedValue Is Nothing, row("StandInitGCAssumptionID"), cbStandInitGCAssumption.SelectedValue)
        Dim nonfID As Short = If(cbStandInitNonForestAssumption.SelectedValue Is Nothing, row("StandInitNonForestAssumptionID"), cbStandInitNonForestAssumption.SelectedValue)
        Dim nam As String = If(txtName.Text = "", row("Name"), txtName.Text)
        Dim des As String = If(txtDes.Text = "", row("Description"), txtDes.Text)
        ' The row values are compared with the Short and String locals through late-bound
        ' equality. Every field must match for the method to return False.
        Return Not CBool(row("RunBiomassConversionScenarioID") = bioconvID AndAlso row("RunBiomassTurnoverScenarioID") = bioturnid _
                         AndAlso row("RunClimateScenarioID") = climid AndAlso row("RunDMScenarioID") = dmid AndAlso row("RunDOMTurnoverScenarioID") = domid _
                         AndAlso row("RunGrowthScenarioID") = groid AndAlso row("RunGrowthMultiplierScenarioID") = grmultID _
                         AndAlso row("StandInitDistAssumptionID") = distID AndAlso row("StandInitGCAssumptionID") = histID _
                         AndAlso row("StandInitNonForestAssumptionID") = nonfID AndAlso row("Name") = nam AndAlso row("Description") = des)
    End Function

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        ' The archive row for this record and project is looked up first, to check whether the
        ' linked stand initialization may still be edited.
        Dim aiRows() As DataRow = ArchiveIndexDataset.StandInitController.Table.Select("InputDBID = " & Options.getInstance("", True).ProjectID & " AND InputStandInitializationID = " & StandInitID)
        ' The editability check runs only when exactly one archive row matches. With no link, the
        ' save proceeds without asking.
        If aiRows.Length = 1 AndAlso Not ProjectStatus.ProjectStatus.isStandInitializationEditable(CInt(aiRows(0)("StandInitializationID"))) Then
            ' Asks a Yes/No question with No as the default button. No returns without saving; Yes
            ' raises EventResetSimulation before the row is overwritten.
            If MessageBox.Show(String.Format(StringUtilities.GetStringResource("NonEditableRecord"), StringUtilities.GetStringResource("StandInitializationAssumption")), _
                    String.Format(StringUtilities.GetStringResource("AddUpdateMsgBoxTitle"), StringUtilities.GetStringResource("StandInitializationAssumption")), _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
            RaiseEvent EventResetSimulation()
        End If
        Added = False
        Dim row As DataRow = GeneratedDataset.StandInitializationForm.Table.Select("StandInitID = " & StandInitID)(0)
        ' Resolves the values exactly as RowModified does. Blank controls keep the stored values,
        ' so saving never writes an empty name, an empty description or a missing scenario ID.
        Dim bioconvID As Short = If(cbBioConv.SelectedValue Is Nothing, row("RunBiomassConversionScenarioID"), cbBioConv.SelectedValue)
        Dim bioturnid As Short = If(cbBioTurnover.SelectedValue Is Nothing, row("RunBiomassTurnoverScenarioID"), cbBioTurnover.SelectedValue)
        Dim climid As Short = If(cbClimate.SelectedValue Is Nothing, row("RunClimateScenarioID"), cbClimate.SelectedValue)
        Dim dmid As Short = If(cbDm.SelectedValue Is Nothing, row("RunDMScenarioID"), cbDm.SelectedValue)
        Dim domid As Short = If(cbDom.SelectedValue Is Nothing, row("RunDOMTurnoverScenarioID"), cbDom.SelectedValue)
        Dim groid As Short = If(cbGrowth.SelectedValue Is Nothing, row("RunGrowthScenarioID"), cbGrowth.SelectedValue)
        Dim grmultID As Short = If(cbGrowthMultiplier.SelectedValue Is Nothing, row("RunGrowthMultiplierScenarioID"), cbGrowthMultiplier.SelectedValue)
        Dim distID As Short = If(cbStandInitDistAssumption.SelectedValue Is Nothing, row("StandInitDistAssumptionID"), cbStandInitDistAssumption.SelectedValue)
        Dim histID As Short = If(cbStandInitGCAssumption.SelectedValue Is Nothing, row("StandInitGCAssumptionID"), cbStandInitGCAssumption.SelectedValue)
        Dim nonfID As Short = If(cbStandInitNonForestAssumption.SelectedValue Is Nothing, row("StandInitNonForestAssumptionID"), cbStandInitNonForestAssumption.SelectedValue)
        Dim nam As String = If(txtName.Text = "", row("Name"), txtName.Text)
        Dim des As String = If(txtDes.Text = "", row("Description"), txtDes.Text)
        ' The literal 1 is passed in the same position as in the AddRow call in
        ' ButtonAddNew_Click.
        GeneratedDataset.StandInitializationForm.UpdateRow(StandInitID, nam, _
                                                      des, bioconvID, bioturnid, climid, dmid, domid, groid, _
                                                     1, grmultID, distID, histID, nonfID, True, True)
        Dim simulationID As Integer = Options.getInstance("", True).ProjectID
        Dim inputID As Integer = simulationID
        ' Copies the new name and description onto the matching archive row so the two datasets
        ' show the same text. Its other columns are not touched.
        Dim rows2() As DataRow = ArchiveIndexDataset.StandInitController.Table.Select("InputDBID = " + inputID.ToString + " AND InputStandInitializationID = " & StandInitID)
        If rows2.Length() = 1 Then
            Dim row2 As DataRow
            row2 = rows2(0)
            row2("Name") = nam
            row2("Description") = des
            ArchiveIndexDataset.StandInitController.UpdateDataSet()
        End If
        ' Reloads the controls from the updated row; Added is already False, so the stored values
        ' are shown. EnableUserInputDetection does nothing if the handlers are still attached.
        UpdateForm()
        EnableUserInputDetection()
    End Sub

#End Region

    Private Sub FrmStand_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' Bringing the control to the front when shown keeps it on top of sibling sections in the
        ' containing form.
        If Me.Visible Then
            Me.BringToFront()
            okToHandleIndexChanges = True
        Else
            okToHandleIndexChanges = False
        End If
    End Sub

    ''' <summary>
    ''' Public wrapper over okToClose; nothing in this class reads it.
    ''' </summary>
    Public Property AllowClose() As Boolean
        Get
            Return okToClose
        End Get
        Set(ByVal Value As Boolean)
            okToClose = Value
        End Set
    End Property
    ''' <summary>
    ''' Public flag read by UpdateForm. ButtonAddNew_Click sets it; UpdateForm, Delete and Save
    ''' clear it.
    ''' </summary>
    Public Added As Boolean = False
    Public Event CloseStandInitAssumptionComposer()

    ''' <summary>
    ''' Private, so instances come only through getInstance.
    ''' </summary>
    Private Sub New()
        MyBase.New()
        ' The UI culture is set before InitializeComponent so that control text the designer loads
        ' comes from StringUtilities' culture.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        InitializeComponent()
        Try
            ' initBindingAll logs its own exceptions. If one escapes anyway,
            ' okToHandleIndexChanges stays False.
            initBindingAll()
            okToHandleIndexChanges = True
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Public Event EventUpdateSimulation()
    ''' <summary>
    ''' Raised by ButtonSave_Click only after the user agrees to change a record that is no longer
    ''' editable.
    ''' </summary>
    Public Event EventResetSimulation()

    Private Sub FrmStand_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Clears the cached singleton so a disposed form is not handed out again.
        _theInstance = Nothing
    End Sub
End Class
