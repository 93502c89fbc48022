' Search of disturbance group assumptions: opens the events summary of the chosen ones or the disturbance composer.
Public Class frmDistInfoSearch
    Inherits System.Windows.Forms.Form

    Public Event ViewEventsSummaryClicked(ByVal summary As ctrGraphSummary)
    Public Event LaunchDisturbanceEventsAssumptionComposer(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Filtered view over the disturbance group scenario table. Search rebuilds it on each call and
    ''' binds it to the list only when it has rows.
    ''' </summary>
    Private dvDistGrpAssumption As DataView

    Public Sub New()
        MyBase.New()
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        InitializeComponent()

        cbSPUGroup.DataSource = GeneratedDataset.SPUGroupForm.Table
        cbSPUGroup.DisplayMember = "Description"
        cbSPUGroup.ValueMember = "SPUGroupID"
        cbDT.DataSource = GeneratedDataset.DisturbanceTypeForm.Table
        cbDT.DisplayMember = "DistTypeName"
        cbDT.ValueMember = "DistTypeID"
        cbSPUGroup.Enabled = False
        cbDT.Enabled = False
        ' Runs once on open so the list is filled before any click.
        Search()
    End Sub

    Private Sub Search()
        ' The data source is cleared first because a bound ListBox does not allow its Items to be
        ' changed directly.
        lstDistGrp.DataSource = Nothing
        lstDistGrp.Items.Clear()
        dvDistGrpAssumption = New DataView(GeneratedDataset.DisturbanceGroupScenarioForm.Table)
        Dim filter As New List(Of String)
        ' Each ticked filter whose combo has a selection adds one clause. With none, the filter is
        ' empty and every row shows. Example: group 3 and type 1 give "[SPUGroupID] = 3 AND
        ' [DistTypeID] = 1".
        If chkSPUGroup.Checked AndAlso Not cbSPUGroup.SelectedValue Is Nothing Then filter.Add("[SPUGroupID] = " & CShort(cbSPUGroup.SelectedValue))
        If chkDisturbanceType.Checked AndAlso Not cbDT.SelectedValue Is Nothing Then filter.Add("[DistTypeID] = " & CShort(cbDT.SelectedValue))
        dvDistGrpAssumption.RowFilter = String.Join(" AND ", filter.ToArray())

        If dvDistGrpAssumption.Count = 0 Then
            ' The placeholder is a plain unbound item, so btnViewEvents_Click sees no data source
            ' and ignores it.
            lstDistGrp.Items.Add("(no disturbance group assumption found)")
        Else
            lstDistGrp.DataSource = dvDistGrpAssumption
            lstDistGrp.DisplayMember = "Name"
            lstDistGrp.ValueMember = "DisturbanceGroupScenarioID"
        End If
    End Sub

    Private Sub chkSPUGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSPUGroup.CheckedChanged
        cbSPUGroup.Enabled = chkSPUGroup.Checked
    End Sub

    Private Sub chkDisturbanceType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisturbanceType.CheckedChanged
        cbDT.Enabled = chkDisturbanceType.Checked
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Search()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        RaiseEvent LaunchDisturbanceEventsAssumptionComposer(sender, e)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The button and a double-click share this handler. All selected ids go into one summary.
    ''' </summary>
    Private Sub btnViewEvents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewEvents.Click, lstDistGrp.DoubleClick
        If lstDistGrp.DataSource Is Nothing OrElse lstDistGrp.SelectedIndices.Count = 0 Then Exit Sub
        Dim ids As New ArrayList
        For Each drv As DataRowView In lstDistGrp.SelectedItems
            ids.Add(CInt(drv("DisturbanceGroupScenarioID")))
        Next
        RaiseEvent ViewEventsSummaryClicked(New ctrGraphSummary(ids))
        ' The form is hidden rather than closed, unlike btnAdd_Click, so it can be shown again
        ' with its filters kept.
        Me.Hide()
    End Sub
End Class
