Public Class FrmNonForestComposer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Maps a control's Name to its binding, so a lookup-table column whose name equals a control
    ''' name is loaded and saved through that control.
    ''' </summary>
    Private StandInitNonForestParametersBindingLookup As Dictionary(Of String, StandInitNonForestParameterBinding)
    Private DistTypeIDToDistTypeNameLookup As New Dictionary(Of Integer, String)
    Private DistTypeNameToDistTypeIDLookup As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Guard flag, set true around save and delete; while true, the selection handler and
    ''' UpdateForm do nothing.
    ''' </summary>
    Private updatingStandInitDistScenario As Boolean
    ''' <summary>
    ''' ID of the scenario whose rows are shown; -1 until a list selection sets it, so queries made
    ''' before then match no row.
    ''' </summary>
    Private StandInitNonForestAssumptionID As Integer = -1

    ''' <summary>
    ''' Raises the control when it becomes visible, and toggles okToHandleIndexChanges to follow
    ''' visibility.
    ''' </summary>
    Private Sub FrmNonForestComposer_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Me.BringToFront()
            okToHandleIndexChanges = True
        Else
            okToHandleIndexChanges = False
        End If
    End Sub

    Private okToClose As Boolean
    ''' <summary>
    ''' Exposes okToClose so that a host can set it and read it back; this class itself never
    ''' changes it.
    ''' </summary>
    Public Property AllowClose() As Boolean
        Get
            Return okToClose
        End Get
        Set(ByVal value As Boolean)
            okToClose = value
        End Set
    End Property

    Private Shared _theInstance As FrmNonForestComposer
    ''' <summary>
    ''' Clearing the shared reference on dispose makes the next getInstance call build a fresh
    ''' control instead of returning a disposed one.
    ''' </summary>
    Private Sub FrmNonForestComposer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        _theInstance = Nothing
    End Sub
    Private okToHandleIndexChanges As Boolean = False
    ''' <summary>
    ''' Lazily creates the one shared instance; callers always receive the same object until it is
    ''' disposed.
    ''' </summary>
    Public Shared Function getInstance() As FrmNonForestComposer
        If _theInstance Is Nothing Then
            _theInstance = New FrmNonForestComposer
        End If
        Return _theInstance
    End Function

    Public Sub New()

        '有关本用户控件的页面属性，请参阅 MSDN 库中“使用 Windows 窗体用户控件”中的帮助主题。


        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add the bindings
        StandInitNonForestParametersBindingLookup = New Dictionary(Of String, StandInitNonForestParameterBinding)
        ' Dictionary.Add throws on a duplicate key, so each bound control must have a distinct
        ' Name, and each name must match a column of the lookup table to take part in load and
        ' save.
        StandInitNonForestParametersBindingLookup.Add(SW_FoliageBiomassCarbon.Name, New StandInitNonForestParameterBinding(SW_FoliageBiomassCarbon))

        StandInitNonForestParametersBindingLookup.Add(SW_MerchantableBiomassCarbon.Name, New StandInitNonForestParameterBinding(SW_MerchantableBiomassCarbon))
        StandInitNonForestParametersBindingLookup.Add(SW_SubMerchantableBiomassCarbon.Name, New StandInitNonForestParameterBinding(SW_SubMerchantableBiomassCarbon))
        StandInitNonForestParametersBindingLookup.Add(SW_OtherBiomassCarbon.Name, New StandInitNonForestParameterBinding(SW_OtherBiomassCarbon))
        StandInitNonForestParametersBindingLookup.Add(SW_CoarseRootBiomassCarbon.Name, New StandInitNonForestParameterBinding(SW_CoarseRootBiomassCarbon))
        StandInitNonForestParametersBindingLookup.Add(SW_FineRootBiomassCarbon.Name, New StandInitNonForestParameterBinding(SW_FineRootBiomassCarbon))

        StandInitNonForestParametersBindingLookup.Add(HW_FoliageBiomassCarbon.Name, New StandInitNonForestParameterBinding(HW_FoliageBiomassCarbon))
        StandInitNonForestParametersBindingLookup.Add(HW_MerchantableBiomassCarbon.Name, New StandInitNonForestParameterBinding(HW_MerchantableBiomassCarbon))
        StandInitNonForestParametersBindingLookup.Add(HW_SubMerchantableBiomassCarbon.Name, New StandInitNonForestParameterBinding(HW_SubMerchantableBiomassCarbon))
        StandInitNonForestParametersBindingLookup.Add(HW_OtherBiomassCarbon.Name, New StandInitNonForestParameterBinding(HW_OtherBiomassCarbon))
        StandInitNonForestParametersBindingLookup.Add(HW_CoarseRootBiomassCarbon.Name, New StandInitNonForestParameterBinding(HW_CoarseRootBiomassCarbon))
        StandInitNonForestParametersBindingLookup.Add(HW_FineRootBiomassCarbon.Name, New StandInitNonForestParameterBinding(HW_FineRootBiomassCarbon))

        StandInitNonForestParametersBindingLookup.Add(VFSoilPoolC_AG.Name, New StandInitNonForestParameterBinding(VFSoilPoolC_AG))
        StandInitNonForestParametersBindingLookup.Add(VFSoilPoolC_BG.Name, New StandInitNonForestParameterBinding(VFSoilPoolC_BG))
        StandInitNonForestParametersBindingLookup.Add(FSoilPoolC_AG.Name, New StandInitNonForestParameterBinding(FSoilPoolC_AG))
        StandInitNonForestParametersBindingLookup.Add(FSoilPoolC_BG.Name, New StandInitNonForestParameterBinding(FSoilPoolC_BG))
        StandInitNonForestParametersBindingLookup.Add(MSoilPoolC.Name, New StandInitNonForestParameterBinding(MSoilPoolC))
        StandInitNonForestParametersBindingLookup.Add(SSoilPoolC_AG.Name, New StandInitNonForestParameterBinding(SSoilPoolC_AG))
        StandInitNonForestParametersBindingLookup.Add(SSoilPoolC_BG.Name, New StandInitNonForestParameterBinding(SSoilPoolC_BG))

        StandInitNonForestParametersBindingLookup.Add(StemSnagPoolC_SW.Name, New StandInitNonForestParameterBinding(StemSnagPoolC_SW))
        StandInitNonForestParametersBindingLookup.Add(BranchSnagPoolC_SW.Name, New StandInitNonForestParameterBinding(BranchSnagPoolC_SW))
        StandInitNonForestParametersBindingLookup.Add(StemSnagPoolC_HW.Name, New StandInitNonForestParameterBinding(StemSnagPoolC_HW))
        StandInitNonForestParametersBindingLookup.Add(BranchSnagPoolC_HW.Name, New StandInitNonForestParameterBinding(BranchSnagPoolC_HW))
        StandInitNonForestParametersBindingLookup.Add(BlackCPool.Name, New StandInitNonForestParameterBinding(BlackCPool))
        StandInitNonForestParametersBindingLookup.Add(PSoilPoolC.Name, New StandInitNonForestParameterBinding(PSoilPoolC))

        StandInitNonForestParametersBindingLookup.Add(UNFCCForestType.Name, New StandInitNonForestParameterBinding(UNFCCForestType))

        StandInitNonForestParametersBindingLookup.Add(isKF33.Name, New StandInitNonForestParameterBinding(isKF33))
        StandInitNonForestParametersBindingLookup.Add(UNFCCCYear.Name, New StandInitNonForestParameterBinding(UNFCCCYear))
        StandInitNonForestParametersBindingLookup.Add(isKF34.Name, New StandInitNonForestParameterBinding(isKF34))
        StandInitNonForestParametersBindingLookup.Add(UNFCCProjectType.Name, New StandInitNonForestParameterBinding(UNFCCProjectType))
        StandInitNonForestParametersBindingLookup.Add(projectID.Name, New StandInitNonForestParameterBinding(projectID))
        StandInitNonForestParametersBindingLookup.Add(CreationDisturbance.Name, New StandInitNonForestParameterBinding(CreationDisturbance))
        StandInitNonForestParametersBindingLookup.Add(YearsSinceLUC.Name, New StandInitNonForestParameterBinding(YearsSinceLUC))


        ' Add any initialization after the InitializeComponent() call.
        ' Load data
        Dim dv As DataView = ArchiveIndexDataset.Utilities.ExecuteQuery("SELECT * FROM tblUNFCCCLandClass").DefaultView
        ' Fills the land-class combo from tblUNFCCCLandClass, showing Name and storing
        ' UNFCCCLandClassID as the selected value.
        UNFCCForestType.DataSource = dv
        UNFCCForestType.DisplayMember = "Name"
        UNFCCForestType.ValueMember = "UNFCCCLandClassID"

        ' Populate the combo boxes
        CreationDisturbance.DataSource = GeneratedDataset.DisturbanceTypeForm.Table.DefaultView
        ' Shows disturbance type names while the stored value is the DistTypeID.
        CreationDisturbance.DisplayMember = "DistTypeName"
        CreationDisturbance.ValueMember = "DistTypeID"

    End Sub

    ''' <summary>
    ''' Binds the scenario list once the control loads; UpdateParametersTab then disables the
    ''' parameter tab if no inventory group is selected yet.
    ''' </summary>
    Private Sub FrmNonForestComposer_Load(sender As Object, e As EventArgs) Handles Me.Load
        ListBoxStandInitNonForestScenario.DataSource = GeneratedDataset.StandInitNonForestScenarioForm.Table
        ListBoxStandInitNonForestScenario.DisplayMember = "Name"
        UpdateParametersTab()
    End Sub

    ''' <summary>
    ''' Loads the lookup row for the current scenario and selected inventory group into the bound
    ''' controls, then enables the tab; with no group selected it only disables the tab.
    ''' </summary>
    Private Sub UpdateParametersTab()
        If ComboBoxInventoryGroup.SelectedItem IsNot Nothing Then
            Dim InventoryGroupID As Integer = 0
            With CType(ComboBoxInventoryGroup.SelectedItem, InventoryGroupContainer).InventoryGroupRow
                InventoryGroupID = Convert.ToInt32(.Item("InventoryGroupID"))
            End With

            ' Read from the database
            Dim row As DataRow = GeneratedDataset.StandInitNonForestLookupForm.Table.Select("StandInitNonForestAssumptionID =" & StandInitNonForestAssumptionID & " AND InventoryGroupID =" & InventoryGroupID)(0)
            For Each col As DataColumn In GeneratedDataset.StandInitNonForestLookupForm.Table.Columns
                If StandInitNonForestParametersBindingLookup.ContainsKey(col.ColumnName) Then
                    ' Every value is passed to the binding as a string, including DBNull, which
                    ' ToString turns into an empty string.
                    StandInitNonForestParametersBindingLookup(col.ColumnName).Data = row.Item(col.ColumnName).ToString
                End If
            Next
            TabControlParameters.Enabled = True
        Else
            TabControlParameters.Enabled = False
        End If
    End Sub

    Private Sub ButtonAddScenario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddScenario.Click
        Dim newInvGroup As New List(Of Integer)
        ' These inventory group IDs are handed to the dialog as its starting group list.
        Dim initialIDs() As Integer = {0, 6, 7, 8, 9, 10, 16, 22}
        newInvGroup.AddRange(initialIDs)
        Dim flexibleInventoryForm = New InventoryGroupTools.InventoryGroupDialog(True, _
                         [Global].StringUtilities.GetStringResource("NonForestDomScenario"), _
                         [Global].StringUtilities.GetStringResource("NonForestDomScenario"), newInvGroup)
        Dim result As System.Windows.Forms.DialogResult = flexibleInventoryForm.ShowDialog
        If result = Windows.Forms.DialogResult.OK Then
            ' user wants to add a stand initialization for the new inventory group
            Dim StandInitNonForestAssumptionID As Int16 = -1
            ' Add the non-forest scenario
            If GeneratedDataset.StandInitNonForestScenarioForm.AddRow(StandInitNonForestAssumptionID, _
                                  flexibleInventoryForm.GroupName, _
                                  flexibleInventoryForm.Description, _
                                  True, _
                                  True) Then

                ' Add the inventory groups to the non-forest scenario
                For Each i As Integer In flexibleInventoryForm.NewInventoryGroupIDs
                    ' now add a corresponding row to tblStandInitNonForestLookup
                    If Not GeneratedDataset.StandInitNonForestLookupForm.AddDefaultRow(StandInitNonForestAssumptionID, CShort(i)) Then
                        ' A failed lookup insert stops the loop with an exception, so groups after
                        ' it get no row and the lookup form's UpdateDataSet below is not reached.
                        Throw New Exception("Failed to insert row to tblStandInitNonForestLookup")
                    End If
                Next
            Else
                Throw New Exception("Insert to tblStandInitHistoricGCScenario failed")
            End If
            ' Only the lookup form is pushed here; afterward the list is rebound to the scenario
            ' table so the new scenario appears.
            GeneratedDataset.StandInitNonForestLookupForm.GetInstance.UpdateDataSet()
            ListBoxStandInitNonForestScenario.DataSource = GeneratedDataset.StandInitNonForestScenarioForm.Table
            ListBoxStandInitNonForestScenario.DisplayMember = "Name"
        End If
    End Sub

    Private Sub ButtonRemoveScenario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemoveScenario.Click
        ' Raising the guard keeps selection events that fire while rows are deleted from reloading
        ' the form against a half-removed scenario.
        updatingStandInitDistScenario = True
        Dim rowCount As Integer = GeneratedDataset.StandInitializationForm.Table.Select("StandInitNonForestAssumptionID = " & StandInitNonForestAssumptionID).Length

        Dim choice As DialogResult = DialogResult.Yes
        If rowCount > 0 Then
           choice = MessageBox.Show(String.Format([Global].StringUtilities.GetStringResource("CascadeDeleteWarning"), _
                   rowCount, "tblStandInitialization"), [Global].StringUtilities.GetStringResource("TitleCascadeDeleteWarning"), MessageBoxButtons.YesNo)
        End If
        If choice = Windows.Forms.DialogResult.Yes Then
            ' Marks matching scenario rows deleted and pushes the deletion before DeleteRow is
            ' called for the same ID.
            Dim rows = GeneratedDataset.StandInitNonForestScenarioForm.Table.Select("StandInitNonForestAssumptionID = " & StandInitNonForestAssumptionID)
            For i As Integer = 0 To rows.Length - 1
                rows(i).Delete()
            Next
            GeneratedDataset.StandInitNonForestScenarioForm.GetInstance.UpdateDataSet()

            GeneratedDataset.StandInitNonForestScenarioForm.DeleteRow(CShort(StandInitNonForestAssumptionID), True, True)
            ' Both cached forms are disposed after the delete.
            GeneratedDataset.StandInitNonForestScenarioForm.DisposeFrm()
            GeneratedDataset.StandInitNonForestLookupForm.DisposeFrm()
            TextBoxGroupDescription.Text = ""
            TextBoxGroupName.Text = ""
        End If
        ' The guard is lowered even when the user answered No, and in both cases the first
        ' scenario is selected again.
        updatingStandInitDistScenario = False
        If ListBoxStandInitNonForestScenario.Items.Count > 0 Then
            ListBoxStandInitNonForestScenario.SelectedIndex = 0
            ' The handler is called directly because assigning SelectedIndex = 0 raises no event
            ' when the index was already 0, and the form must still be refreshed.
            Me.ListBoxStandInitNonForestScenario_SelectedIndexChanged(Me, New System.EventArgs)
        End If
    End Sub

    Private Sub ListBoxStandInitNonForestScenario_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxStandInitNonForestScenario.SelectedIndexChanged
        ' With no ValueMember set, SelectedValue is the bound DataRowView itself, which the cast
        ' below relies on; `And` evaluates both operands, unlike AndAlso.
        If ListBoxStandInitNonForestScenario.SelectedValue IsNot Nothing And Not updatingStandInitDistScenario Then
            With CType(ListBoxStandInitNonForestScenario.SelectedValue, DataRowView)
                ' Storing the ID here is what later queries for groups, parameters, save and
                ' delete filter on.
                Me.StandInitNonForestAssumptionID = CInt(.Item("StandInitNonForestAssumptionID"))
                TextBoxGroupName.Text = .Item("Name").ToString
                TextBoxGroupDescription.Text = .Item("Description").ToString
                UpdateForm()
            End With
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the inventory-group combo from the lookup rows of the current scenario, one entry
    ''' per matching inventory group row.
    ''' </summary>
    Private Sub UpdateForm()
        If updatingStandInitDistScenario Then
            Return
        End If
        ComboBoxInventoryGroup.Items.Clear()
        ComboBoxInventoryGroup.Text = ""
        For Each standInitRow As DataRow In GeneratedDataset.StandInitNonForestLookupForm.Table.Select("StandInitNonForestAssumptionID = " & Me.StandInitNonForestAssumptionID)
            For Each invGrpRow As DataRow In GeneratedDataset.InventoryGroupForm.Table.Select("InventoryGroupID = " & standInitRow.Item("InventoryGroupID"))
                ComboBoxInventoryGroup.Items.Add(New InventoryGroupContainer(invGrpRow))
            Next
        Next
        If ComboBoxInventoryGroup.Items.Count > 0 Then
            ' Selecting the last group raises the combo's SelectedIndexChanged, which loads its
            ' parameters through UpdateParametersTab.
            ComboBoxInventoryGroup.SelectedIndex = ComboBoxInventoryGroup.Items.Count - 1
        End If
        ' An empty combo leaves no text, so the parameter tab is disabled until a group exists.
        If ComboBoxInventoryGroup.Text = "" Then
            TabControlParameters.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Saves the scenario's name and description first, then the selected group's parameters; the
    ''' guard stays raised until the end or an early return.
    ''' </summary>
    Private Sub ButtonSaveParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveParameters.Click
        updatingStandInitDistScenario = True
        Dim scenarioRows() As DataRow = GeneratedDataset.StandInitNonForestScenarioForm.Table.Select("StandInitNonForestAssumptionID = " & StandInitNonForestAssumptionID)
        ' No scenario row for the current ID (for example the initial -1) means there is nothing
        ' to save.
        If scenarioRows.Length = 0 Then
            updatingStandInitDistScenario = False
            Return
        End If
        Dim row As DataRow = scenarioRows(0)
        row.Item("Name") = TextBoxGroupName.Text
        row.Item("Description") = TextBoxGroupDescription.Text
        ' The name and description are pushed before the parameters, so they stay saved even if a
        ' parameter conversion later fails.
        GeneratedDataset.StandInitNonForestScenarioForm.GetInstance.UpdateDataSet()

        If ComboBoxInventoryGroup.SelectedItem IsNot Nothing Then
            Dim InventoryGroupID As Integer = 0
            With CType(ComboBoxInventoryGroup.SelectedItem, InventoryGroupContainer).InventoryGroupRow
                InventoryGroupID = Convert.ToInt32(.Item("InventoryGroupID"))
            End With

            Dim selectedRecord As DataRow = GeneratedDataset.StandInitNonForestLookupForm.Table.Select("StandInitNonForestAssumptionID =" & StandInitNonForestAssumptionID & " AND InventoryGroupID =" & InventoryGroupID)(0)
            For Each col As DataColumn In GeneratedDataset.StandInitNonForestLookupForm.Table.Columns
                If StandInitNonForestParametersBindingLookup.ContainsKey(col.ColumnName) Then
                    Try
                        ' Assigning the binding's string to a typed column converts it; a value
                        ' the column can't accept raises ArgumentException.
                        selectedRecord.Item(col.ColumnName) = StandInitNonForestParametersBindingLookup(col.ColumnName).Data
                    Catch ex As ArgumentException
                        ' On a failed conversion, columns already assigned in this loop stay
                        ' changed in the row but are not pushed, and the user is told which column
                        ' failed.
                        MessageBox.Show("Could not convert value " & StandInitNonForestParametersBindingLookup(col.ColumnName).Data & " for " & col.ColumnName)
                        updatingStandInitDistScenario = False
                        Return
                    End Try
                End If
            Next
            GeneratedDataset.StandInitNonForestLookupForm.GetInstance.UpdateDataSet()
        End If
        updatingStandInitDistScenario = False
        ' Reloading the tab shows the values as the row now holds them after type conversion.
        UpdateParametersTab()
    End Sub

    ''' <summary>
    ''' Each group selection, including the one UpdateForm makes, reloads the parameter tab for that
    ''' group.
    ''' </summary>
    Private Sub ComboBoxInventoryGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxInventoryGroup.SelectedIndexChanged
        UpdateParametersTab()
    End Sub
End Class
