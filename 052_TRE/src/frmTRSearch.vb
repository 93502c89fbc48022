' Lists SPU group TR scenario rows from GeneratedDataset in a search dialog, filtered by an SPU
' group, a disturbance type, or both, chosen in two combo boxes. The constructor binds the combos
' and a shared DataView, then forces an index change so both selected IDs are stored before any
' search runs. The first Search click turns searching on, and from then on changing either combo
' reruns the filter at once. Edit raises TRClicked with the chosen row's ID and hides the form,
' while Add raises the composer event and closes it.
Imports System.Threading

Public Class frmTRSearch
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'Set Current UI 
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        '-- Initialize Bindings
        InitBindAll()

        '-- Set Tool Tips
        SetToolTips()

        '-- Force set to retrieve type 
        ForceComboBoxIndexChange()

    End Sub

#End Region

#Region " Class Declarations "
    ''' <summary>
    ''' Holds the last ID read from the combo, which the search routine puts into the row filter.
    ''' </summary>
    Dim selSpuGrpID As Short
    Dim selDistTypeID As Short
    Dim dvSpuGrpTrAssumption As DataView
    ''' <summary>
    ''' Stays False until the first Search click, so combo changes during construction only store
    ''' IDs and do not search.
    ''' </summary>
    Dim updateDoSearch As Boolean
#End Region

#Region " Class Definitions "
    Private Shared ReadOnly UN_DEFINED As Short = -9
#End Region

#Region " Delegations "
    ''' <summary>
    ''' Clears the list, narrows the shared view by the checked criteria and rebinds it. For
    ''' example, with SPU group 3 and type 1 both checked, the filter is "[SPUGroupID] = 3 AND
    ''' [DistTypeID] = 1".
    ''' </summary>
    Private Sub DelegateSpuTrAssumptionSearchRoutine()
        ' The DataSource has to be released first, because a bound ListBox does not allow its
        ' Items to be cleared directly.
        lstSpuGrpTr.DataSource = Nothing
        lstSpuGrpTr.Items.Clear()

        '-- Determine Filter Condition and Create New Dataview
        If chkSPUGroup.Checked AndAlso chkDisturbanceType.Checked Then
            dvSpuGrpTrAssumption.RowFilter = "[SPUGroupID] = " & selSpuGrpID & " AND " & "[DistTypeID] = " & selDistTypeID
        ElseIf chkDisturbanceType.Checked Then
            dvSpuGrpTrAssumption.RowFilter = "[DistTypeID] = " & selDistTypeID
        ElseIf chkSPUGroup.Checked Then
            dvSpuGrpTrAssumption.RowFilter = "[SPUGroupID] = " & selSpuGrpID
        End If

        '-- Reset Default Set
        If Not (chkSPUGroup.Checked) AndAlso Not (chkDisturbanceType.Checked) Then
            ' Replaces the filtered view with a fresh one, so a filter left over from an earlier
            ' search no longer applies.
            dvSpuGrpTrAssumption = New DataView(GeneratedDataset.SPUGroupTRScenarioForm.Table)
        End If

        '-- Configure Listbox
        If dvSpuGrpTrAssumption.Count = 0 Then
            ' The message is added as a plain item and DataSource stays Nothing, which is what
            ' btnEdit_Click tests for before it reads a value.
            Dim sres As String = StringUtilities.GetStringResource("TRESearchResult")
            lstSpuGrpTr.Items.Add(sres)
            Exit Sub
        Else
            lstSpuGrpTr.DataSource = dvSpuGrpTrAssumption
            lstSpuGrpTr.DisplayMember = "Name"
            ' Makes SelectedValue return the scenario ID that btnEdit_Click raises.
            lstSpuGrpTr.ValueMember = "SPUGroupTRScenarioID"
        End If

    End Sub
#End Region

#Region "Events"

    Public Event TRClicked(ByVal SpuGrpTrAssumptionID As Short)
    Public Event LaunchDisturbanceEventsAssumptionComposer(ByVal sender As Object, ByVal e As System.EventArgs)
    

#End Region

#Region " Form Control Navigation Events "

    Private Sub cbSPUGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSPUGroup.SelectedIndexChanged
        Try
            ' A failed conversion is swallowed by the empty Catch, so the previous ID stays in
            ' use.
            selSpuGrpID = CShort(cbSPUGroup.SelectedValue)
            If updateDoSearch Then Me.DelegateSpuTrAssumptionSearchRoutine()

        Catch ex As Exception
            '--- Do Nothing
        End Try

    End Sub

    Private Sub cbDT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDT.SelectedIndexChanged
        Try
            selDistTypeID = CShort(cbDT.SelectedValue)
            If updateDoSearch Then Me.DelegateSpuTrAssumptionSearchRoutine()

        Catch ex As Exception
            '--- Do Nothing
        End Try

    End Sub

    Private Sub chkSPUGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSPUGroup.CheckedChanged
        ' Only enables the combo. The search runs again on the next Search click or combo change.
        cbSPUGroup.Enabled = chkSPUGroup.Checked

    End Sub

    Private Sub chkDisturbanceType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisturbanceType.CheckedChanged
        cbDT.Enabled = chkDisturbanceType.Checked

    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        updateDoSearch = True
        '-- Perform Search
        Me.DelegateSpuTrAssumptionSearchRoutine()

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        '-- Raise Event to Launch Composer
        RaiseEvent LaunchDisturbanceEventsAssumptionComposer(sender, e)

        '-- Close Form
        Me.Close()

    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        '-- Check to See if Something is Selected
        If lstSpuGrpTr.SelectedIndex = -1 OrElse lstSpuGrpTr.DataSource Is Nothing Then Exit Sub
        '-- Get and Raise Event with Selected ID
        Dim id As Short = CShort(lstSpuGrpTr.SelectedValue)
        ' The ID comes from the SPUGroupTRScenarioID column set as ValueMember.
        RaiseEvent TRClicked(id)

        '-- Hide it
        Me.Hide()

    End Sub

#End Region


#Region "Procedures"

    Private Sub InitBindAll()
        '-- load up the combo boxes
        cbSPUGroup.DataSource = GeneratedDataset.SPUGroupForm.Table
        cbSPUGroup.DisplayMember = "Description"
        cbSPUGroup.ValueMember = "SPUGroupID"

        cbDT.DataSource = GeneratedDataset.DisturbanceTypeForm.Table
        cbDT.DisplayMember = "DistTypeName"
        cbDT.ValueMember = "DistTypeID"

        '-- Create the Default View
        dvSpuGrpTrAssumption = New DataView(GeneratedDataset.SPUGroupTRScenarioForm.Table)

    End Sub

    Private Sub SetToolTips()

        ToolTip1.SetToolTip(cbDT, StringUtilities.GetStringResource("TREttCbDT"))
        ToolTip1.SetToolTip(cbSPUGroup, StringUtilities.GetStringResource("TREttCbSPUGroup"))

        ToolTip1.SetToolTip(btnSearch, StringUtilities.GetStringResource("TREListSPUGrpTRAssumptions"))
        ToolTip1.SetToolTip(lstSpuGrpTr, StringUtilities.GetStringResource("TRESelectSPUGrpTRAssumptions"))

        ToolTip1.SetToolTip(btnAdd, StringUtilities.GetStringResource("TRELaunchComposer"))
        ToolTip1.SetToolTip(btnEdit, StringUtilities.GetStringResource("TRELaunchEditor"))


    End Sub

    Private Sub ForceComboBoxIndexChange()
        Try
            ' Going to -1 first means the move to 0 always raises SelectedIndexChanged, even if
            ' binding has already selected the first row.
            cbSPUGroup.SelectedIndex = -1
            cbSPUGroup.SelectedIndex = 0

            cbDT.SelectedIndex = -1
            cbDT.SelectedIndex = 0

        Catch ex As Exception
            '--do nothing
        End Try

    End Sub

#End Region

End Class
