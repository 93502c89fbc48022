''' <summary>
''' A user control that shows GC groups in a list box and, in a grid, the lookup rows that pair the
''' selected group with GC IDs. Both controls are bound to DataViews over shared tables held by
''' GeneratedDataset. Choosing a group sets a row filter on the grid's view. The Edit, Save, Cancel
''' and Delete buttons switch each other on and off, and change events from the group table
''' highlight Save. While the add dialog is open, AddDialogBusy is set and both controls are
''' unbound, so handlers ignore events raised during that time.
''' </summary>
Public Class FrmGCGroup
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' View behind the grid, sorted by GCGroupID and filtered to the selected group. It is replaced
    ''' with a new view after the add dialog closes.
    ''' </summary>
    Private dvGCGroupLookup As DataView
    ''' <summary>
    ''' Declared WithEvents so the tblGCGroupRowChanged and tblGCGroupRowDeleted handlers below
    ''' receive events from the shared group table.
    ''' </summary>
    Private WithEvents gcGroupTable As GeneratedDataset.GCGroupData.tblGCGroupDataTable = GeneratedDataset.GCGroupForm.Table
    ''' <summary>
    ''' True only while FrmAddingGCGroup is shown modally. Every handler that checks it does nothing
    ''' during that time.
    ''' </summary>
    Private AddDialogBusy As Boolean = False
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        'initilization of the dataGrid
        Me.lbGCGroup.DataSource = New DataView(GeneratedDataset.GCGroupForm.Table)
        Me.lbGCGroup.DisplayMember = "GCGroupName"
        Me.lbGCGroup.ValueMember = "GCGroupID"

        ' Binding the list box above can raise SelectedIndexChanged before this view exists. That
        ' is why the selection handler checks this field for Nothing.
        dvGCGroupLookup = New DataView(GeneratedDataset.GCGroupLookupForm.Table)
        dvGCGroupLookup.Sort = "GCGroupID ASC"
        ' With AllowNew off, the grid shows no blank row for appending lookup rows.
        dvGCGroupLookup.AllowNew = False

        Me.dgGCGroupLookup.DataSource = dvGCGroupLookup
        Dim calcGridLayout As New DataGridTableStyle

        Me.dgGCGroupLookup.TableStyles.Clear()
        Me.dgGCGroupLookup.TableStyles.Add(calcGridLayout)

        With calcGridLayout
            .AlternatingBackColor = Drawing.Color.GhostWhite
            .GridLineColor = Drawing.Color.LightBlue
            .HeaderFont = New Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Regular)
            .SelectionBackColor = Drawing.Color.Teal
            .SelectionForeColor = Drawing.Color.PaleGreen
            .MappingName = GeneratedDataset.GCGroupLookupForm.Table.TableName
            .PreferredColumnWidth = 100
            .PreferredRowHeight = 15
            ' Column-header sorting is off, so the grid keeps the ascending GCGroupID order set on
            ' the view.
            .AllowSorting = False
            ' Both key columns are read-only at the column level, so they stay uneditable even
            ' after Edit makes the grid writable.
            .GridColumnStyles("GCGroupID").HeaderText = StringUtilities.GetStringResource("InvDefGrowthCurveGroupID")
            .GridColumnStyles("GCGroupID").Width = 300
            .GridColumnStyles("GCGroupID").ReadOnly = True
            .GridColumnStyles("GCID").HeaderText = StringUtilities.GetStringResource("InvDefGrowthCurveID")
            .GridColumnStyles("GCID").Width = 300
            .GridColumnStyles("GCID").ReadOnly = True
        End With


    End Sub

    ''' <summary>
    ''' Opens the add dialog with both controls unbound, then builds fresh views and rebinds them.
    ''' The rebuild happens whatever the dialog returns.
    ''' </summary>
    Private Sub btnAddNewGCGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNewGCGroup.Click
        Try
            Dim command As New FrmAddingGCGroup
            ' The controls are unbound before the dialog can change the shared tables, so the list
            ' and grid are not refreshed mid-dialog.
            lbGCGroup.DataSource = Nothing
            dgGCGroupLookup.DataSource = Nothing

            AddDialogBusy = True
            If command.ShowDialog() = Windows.Forms.DialogResult.OK Then

            End If
            command.Dispose()
            AddDialogBusy = False
            lbGCGroup.DataSource = New DataView(GeneratedDataset.GCGroupForm.Table)
            Me.lbGCGroup.DisplayMember = "GCGroupName"
            Me.lbGCGroup.ValueMember = "GCGroupID"
            dvGCGroupLookup = New DataView(GeneratedDataset.GCGroupLookupForm.Table)
            dvGCGroupLookup.Sort = "GCGroupID ASC"
            dvGCGroupLookup.AllowNew = False
            dgGCGroupLookup.DataSource = dvGCGroupLookup
            ' Selects the last group, for example index 4 when there are 5 groups. With the flag
            ' already cleared, the selection handler then filters the new view. If the list is
            ' empty, this sets -1, which clears the selection.
            lbGCGroup.SelectedIndex = lbGCGroup.Items.Count - 1
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Starts edit mode by making the grid writable and swapping which buttons are enabled.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            If AddDialogBusy = False Then

                dgGCGroupLookup.ReadOnly = False
                btnCancel.Enabled = True
                btnEdit.Enabled = False
                btnDelete.Enabled = False
                btnSave.Enabled = True
                ' Calls the row-changed handler directly to reuse its Save highlighting. That
                ' handler never reads its arguments, so passing Nothing is fine.
                gcGroupTable_tblGCGroupRowChanged(Nothing, Nothing)
                Dim c As CurrencyManager = BindingContext(dgGCGroupLookup.DataSource, dgGCGroupLookup.DataMember)

                ' The list behind the grid's CurrencyManager is the lookup view. Turning AllowNew
                ' off here keeps the new-row line hidden while editing.
                CType(c.List, DataView).AllowNew = False
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            If AddDialogBusy = False Then
                ' Reloading discards unsaved edits. The grid is unbound while its table is cleared
                ' and refilled (Mono's DataGrid, if still bound, stays empty), and rebinding makes
                ' it show the reloaded rows.
                dgGCGroupLookup.SetDataBinding(Nothing, "")
                GeneratedDataset.GCGroupLookupForm.GetInstance.LoadDataSet()
                dgGCGroupLookup.SetDataBinding(dvGCGroupLookup, "")
                ' Returns to the same read-only, default-coloured button state that a successful
                ' save leaves.
                dgGCGroupLookup.ReadOnly = True
                btnSave.BackColor = SystemColors.ActiveCaption
                btnSave.ForeColor = SystemColors.ActiveCaptionText
                btnSave.Enabled = False
                btnEdit.Enabled = True
                btnDelete.Enabled = True
                btnCancel.Enabled = False
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If AddDialogBusy = False Then
                ' Pending changes are written first and then committed. If either step throws, the
                ' exception is logged and the buttons stay in edit state, so the user can retry or
                ' cancel.
                GeneratedDataset.GCGroupLookupForm.GetInstance.UpdateDataSet()
                GeneratedDataset.Utilities.CommitTransaction()
                btnSave.BackColor = SystemColors.ActiveCaption
                btnSave.ForeColor = SystemColors.ActiveCaptionText
                btnSave.Enabled = False
                btnCancel.Enabled = False
                btnEdit.Enabled = True
                btnDelete.Enabled = True
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Setting the WithEvents field to Nothing detaches both table handlers. Later changes to the
    ''' shared table then no longer reach this control's buttons.
    ''' </summary>
    Private Sub FrmGCGroup_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        gcGroupTable = Nothing
    End Sub

    ''' <summary>
    ''' Marks unsaved changes by enabling Save and Cancel and giving Save the Info colours. Cancel
    ''' and Save restore the normal colours.
    ''' </summary>
    Private Sub gcGroupTable_tblGCGroupRowChanged(ByVal sender As Object, ByVal e As GeneratedDataset.GCGroupData.tblGCGroupRowChangeEvent) Handles gcGroupTable.tblGCGroupRowChanged
        Try
            If AddDialogBusy = False Then
                btnSave.Enabled = True
                btnCancel.Enabled = True
                btnSave.BackColor = SystemColors.Info
                btnSave.ForeColor = SystemColors.InfoText
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as the row-changed handler, but for rows deleted from the group table.
    ''' </summary>
    Private Sub gcGroupTable_tblGCGroupRowDeleted(ByVal sender As Object, ByVal e As GeneratedDataset.GCGroupData.tblGCGroupRowChangeEvent) Handles gcGroupTable.tblGCGroupRowDeleted
        Try
            If AddDialogBusy = False Then
                btnSave.Enabled = True
                btnCancel.Enabled = True
                btnSave.BackColor = SystemColors.Info
                btnSave.ForeColor = SystemColors.InfoText
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the grid's current lookup row after the user confirms. No is the default button.
    ''' Unlike the other handlers, this one has no Try block.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If AddDialogBusy = False Then
            Dim GCGroupID As Short
            ' CurrentRowIndex is -1 when no row is current. Otherwise it is a position in the
            ' filtered, sorted view, which is why the row is read through dvGCGroupLookup and not
            ' the table.
            Dim index As Integer = dgGCGroupLookup.CurrentRowIndex
            If index < 0 Then Exit Sub
            GCGroupID = dvGCGroupLookup.Item(index).Row.Item("GCGroupID")
            Dim message As String = String.Format(StringUtilities.GetStringResource("ConfirmToDeleteInventory"), StringUtilities.GetStringResource("DisturbanceType"))
            Dim Title As String = String.Format(StringUtilities.GetStringResource("DelteInventoryTitle"), StringUtilities.GetStringResource("frmIDDistTypes"))
            If MessageBox.Show(message, Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                GeneratedDataset.GCGroupLookupForm.DeleteRow(GCGroupID, dvGCGroupLookup.Item(index).Row.Item("GCID"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Filters the grid to the selected group. For a group with ID 3, the filter becomes "GCGroupID
    ''' = 3".
    ''' </summary>
    Private Sub lbGCGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbGCGroup.SelectedIndexChanged
        If AddDialogBusy = False Then
            Dim selectedGCGroup As DataRowView
            selectedGCGroup = lbGCGroup.SelectedItem()
            If ((dvGCGroupLookup Is Nothing) = False) _
            And _
            ((selectedGCGroup Is Nothing) = False) Then
                dvGCGroupLookup.RowFilter = "GCGroupID = " & selectedGCGroup.Item("GCGroupID")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected group after confirmation. It does not check AddDialogBusy.
    ''' </summary>
    Private Sub ButtonDeleteGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDeleteGroup.Click
        Dim selectedGCGroup As DataRowView
        selectedGCGroup = lbGCGroup.SelectedItem()
        If (selectedGCGroup Is Nothing) = False Then
            Dim message As String = String.Format(StringUtilities.GetStringResource("ConfirmToDeleteInventory"), StringUtilities.GetStringResource("GCgroup"))
            Dim Title As String = String.Format(StringUtilities.GetStringResource("DelteInventoryTitle"), StringUtilities.GetStringResource("GCgroup"))
            If MessageBox.Show(message, Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The ID is converted to Int32 first and then narrowed with CShort. A value
                ' outside the Short range throws OverflowException.
                Dim GCGroupID As Short = CShort(Convert.ToInt32(selectedGCGroup.Item("GCGroupID")))
                GeneratedDataset.GCGroupForm.DeleteRow(GCGroupID)
                ' Runs the selection handler again so the grid is filtered to whichever group is
                ' selected after the deletion.
                lbGCGroup_SelectedIndexChanged(Me, New System.EventArgs)
            End If
        End If
    End Sub
End Class
