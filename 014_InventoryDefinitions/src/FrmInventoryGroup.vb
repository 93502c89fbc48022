' Shows inventory groups in a list box and, in a grid, the rows of the group-lookup table for the
' selected group. The list box and the grid each get a DataView over a GeneratedDataset table, and
' the grid's view is kept in a field so that selection can filter it and deletes can read rows
' from it. Edit, Cancel and Save switch the form between read-only and edit mode, while change
' events from the group table highlight Save. Opening the add dialog unbinds both controls and
' then rebuilds their views. AddDialogBusy stops the handlers from acting while that dialog is
' open.
Partial Public Class FrmInventoryGroup

    ''' <summary>
    ''' Declared WithEvents so the group table's tblInventoryGroupRowChanged and
    ''' tblInventoryGroupRowDeleted events reach the handlers below.
    ''' </summary>
    Private WithEvents InventoryGroupTable As GeneratedDataset.InventoryGroupData.tblInventoryGroupDataTable = GeneratedDataset.InventoryGroupForm.Table
    Dim dvInventoryGroupLookup As DataView
    ''' <summary>
    ''' True only while FrmAddingInventoryGroup is shown modally; each button and table-event
    ''' handler checks it and does nothing while it is set.
    ''' </summary>
    Dim AddDialogBusy As Boolean = False
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        InitializeComponent()

        lbInventoryGroup.DataSource = _
          New DataView(GeneratedDataset.InventoryGroupForm.Table)
        lbInventoryGroup.DisplayMember = "Name"
        lbInventoryGroup.ValueMember = "InventoryGroupID"

        ' Kept in a field because lbInventoryGroup_SelectedIndexChanged sets its RowFilter and
        ' btnDelete_Click reads rows from it by grid index.
        dvInventoryGroupLookup = New DataView(GeneratedDataset.InventoryGroupLookupForm.Table)
        dvInventoryGroupLookup.Sort = "InventoryGroupID ASC"
        ' Without this the grid would show a blank row for adding new lookup rows.
        dvInventoryGroupLookup.AllowNew = False
        dgInventoryGroupLookup.DataSource = dvInventoryGroupLookup
        SetGridStyle()
    End Sub
    Private Sub btnSaveDT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveDT.Click
        Try
            Dim z As New FrmAddingInventoryGroup
            ' Both controls are unbound while the dialog runs, so changes made to the tables in
            ' the dialog do not drive bound controls.
            dgInventoryGroupLookup.DataSource = Nothing
            lbInventoryGroup.DataSource = Nothing
            AddDialogBusy = True
            z.ShowDialog()
            AddDialogBusy = False

            ' Rebinding repeats the constructor's setup on new views, and the new grid view has no
            ' RowFilter until the list box selection changes again.
            lbInventoryGroup.DataSource = _
             New DataView(GeneratedDataset.InventoryGroupForm.Table)
            lbInventoryGroup.DisplayMember = "Name"
            lbInventoryGroup.ValueMember = "InventoryGroupID"

            dvInventoryGroupLookup = New DataView(GeneratedDataset.InventoryGroupLookupForm.Table)
            dvInventoryGroupLookup.Sort = "InventoryGroupID ASC"
            dvInventoryGroupLookup.AllowNew = False
            dgInventoryGroupLookup.DataSource = dvInventoryGroupLookup
            SetGridStyle()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub SetGridStyle()
        Dim ts1 As New DataGridTableStyle
        ' Cleared first because this runs from both the constructor and btnSaveDT_Click, and the
        ' collection must not hold two styles with the same MappingName.
        dgInventoryGroupLookup.TableStyles.Clear()
        With ts1
            .AlternatingBackColor = System.Drawing.Color.GhostWhite
            .GridLineColor = System.Drawing.Color.LightBlue
            .HeaderFont = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
            .SelectionBackColor = System.Drawing.Color.Teal
            .SelectionForeColor = System.Drawing.Color.PaleGreen
            .MappingName = GeneratedDataset.InventoryGroupLookupForm.Table.TableName
            ' Added once it is named: Mono makes a style's columns when a style of the bound
            ' table's name is added, not when an added style is renamed.
            dgInventoryGroupLookup.TableStyles.Add(ts1)
            .PreferredColumnWidth = 100
            .PreferredRowHeight = 15
            .AllowSorting = False
            ' Both key columns are read-only, so edit mode can change only the grid's other
            ' columns.
            .GridColumnStyles.Item("InventoryGroupID").HeaderText = StringUtilities.GetStringResource("InvDefInventoryGroupID")
            .GridColumnStyles.Item("InventoryGroupID").Width = 300
            .GridColumnStyles.Item("InventoryGroupID").ReadOnly = True
            .GridColumnStyles.Item("InventoryID").HeaderText = StringUtilities.GetStringResource("InvDefInventoryID")
            .GridColumnStyles.Item("InventoryID").Width = 300
            .GridColumnStyles.Item("InventoryID").ReadOnly = True
        End With
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            If Not AddDialogBusy Then
                dgInventoryGroupLookup.ReadOnly = False
                btnCancel.Enabled = True
                btnEdit.Enabled = False
                btnDelete.Enabled = False
                btnSave.Enabled = True
                ' Calls the row-changed handler directly to give Save and Cancel the changed look;
                ' the handler ignores its arguments, so Nothing is accepted.
                InventoryGroupTable_tblInventoryGroupRowChanged(Nothing, Nothing)
                ' The grid's list is dvInventoryGroupLookup, and AllowNew is set again so edit
                ' mode shows no new-row line; a list that is not a DataView makes the cast throw,
                ' which is caught and logged below.
                Dim c As CurrencyManager = CType(Me.BindingContext(dgInventoryGroupLookup.DataSource, dgInventoryGroupLookup.DataMember), CurrencyManager)
                CType(c.List, DataView).AllowNew = False
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            If Not AddDialogBusy Then
                ' Reloading discards unsaved edits. The grid is unbound while its table is cleared
                ' and refilled (Mono's DataGrid, if still bound, stays empty), and rebinding makes
                ' it show the reloaded rows.
                dgInventoryGroupLookup.SetDataBinding(Nothing, "")
                ' The reload runs between the two binding calls, and the same view is rebound, so
                ' any RowFilter set from the list box is kept.
                GeneratedDataset.InventoryGroupLookupForm.GetInstance.LoadDataSet()
                dgInventoryGroupLookup.SetDataBinding(dvInventoryGroupLookup, "")
                dgInventoryGroupLookup.ReadOnly = True
                ' Returns Save to the same unchanged look that btnSave_Click sets.
                btnSave.BackColor = System.Drawing.SystemColors.ActiveCaption
                btnSave.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
                btnSave.Enabled = False
                btnEdit.Enabled = True
                btnDelete.Enabled = True
                btnCancel.Enabled = False
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If Not AddDialogBusy Then
                ' Changes are written first and the transaction is committed afterwards; if either
                ' throws, the buttons stay in edit state, so the user can save again or cancel.
                GeneratedDataset.InventoryGroupLookupForm.GetInstance.UpdateDataSet()
                GeneratedDataset.Utilities.CommitTransaction()
                btnSave.BackColor = System.Drawing.SystemColors.ActiveCaption
                btnSave.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
                btnSave.Enabled = False
                btnCancel.Enabled = False
                btnEdit.Enabled = True
                btnDelete.Enabled = True
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub FrmInventoryGroup_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        InventoryGroupTable = Nothing
    End Sub

    ''' <summary>
    ''' Raised by the group table, not the lookup table bound to the grid.
    ''' </summary>
    Private Sub InventoryGroupTable_tblInventoryGroupRowChanged(ByVal sender As System.Object, ByVal e As GeneratedDataset.InventoryGroupData.tblInventoryGroupRowChangeEvent) Handles InventoryGroupTable.tblInventoryGroupRowChanged
        Try
            If Not AddDialogBusy Then
                btnSave.Enabled = True
                btnCancel.Enabled = True
                btnSave.BackColor = System.Drawing.SystemColors.Info
                btnSave.ForeColor = System.Drawing.SystemColors.InfoText
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same effect as the changed handler, so deleting a group row also offers Save and Cancel.
    ''' </summary>
    Private Sub InventoryGroupTable_tblInventoryGroupRowDeleted(ByVal sender As System.Object, ByVal e As GeneratedDataset.InventoryGroupData.tblInventoryGroupRowChangeEvent) Handles InventoryGroupTable.tblInventoryGroupRowDeleted
        Try
            If Not AddDialogBusy Then
                btnSave.Enabled = True
                btnCancel.Enabled = True
                btnSave.BackColor = System.Drawing.SystemColors.Info
                btnSave.ForeColor = System.Drawing.SystemColors.InfoText
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If AddDialogBusy Then Return
        Dim InventoryID As Short
        Dim strQuestion As String
        Dim strMessageBoxTitle As String
        ' CurrentRowIndex is -1 when the grid has no current row.
        Dim rowIdx As Integer = dgInventoryGroupLookup.CurrentRowIndex
        If rowIdx < 0 Then Return
        ' The grid index is used on dvInventoryGroupLookup because the grid shows that view in its
        ' filtered and sorted order. CShort throws OverflowException for IDs outside -32768 to
        ' 32767.
        InventoryID = CShort(dvInventoryGroupLookup.Item(rowIdx).Row("InventoryGroupID"))
        ' The resource strings are format templates whose placeholder is filled from a second
        ' resource.
        strQuestion = StringUtilities.GetStringResource("ConfirmToDeleteInventory")
        strQuestion = String.Format(strQuestion, StringUtilities.GetStringResource("DisturbanceType"))
        strMessageBoxTitle = StringUtilities.GetStringResource("DelteInventoryTitle")
        strMessageBoxTitle = String.Format(strMessageBoxTitle, StringUtilities.GetStringResource("frmIDDistTypes"))
        If (MessageBox.Show(strQuestion, strMessageBoxTitle, _
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                       MessageBoxDefaultButton.Button2)) _
                  = Windows.Forms.DialogResult.Yes Then
            ' The row is identified by the pair of group ID and InventoryID, and nothing is
            ' deleted unless the user answers Yes; No is the default button.
            GeneratedDataset.InventoryGroupLookupForm.DeleteRow(InventoryID, CInt(dvInventoryGroupLookup.Item(rowIdx).Row("InventoryID")))
        End If

    End Sub

    Private Sub lbInventoryGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbInventoryGroup.SelectedIndexChanged
        Dim child As DataRowView = CType(lbInventoryGroup.SelectedItem, DataRowView)

        ' The view can still be Nothing if this event fires during construction, after the list
        ' box is bound but before the grid view is created.
        If (dvInventoryGroupLookup Is Nothing = False) And (child Is Nothing = False) Then
            ' For example, a selected group with ID 7 gives the filter "InventoryGroupID = 7", so
            ' the grid shows only that group's rows.
            dvInventoryGroupLookup.RowFilter = "InventoryGroupID = " & child("InventoryGroupID")
        End If
    End Sub

    Private Sub ButtonDeleteGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDeleteGroup.Click
        Dim strQuestion As String
        Dim strMessageBoxTitle As String
        Dim dr As DataRowView = CType(lbInventoryGroup.SelectedItem, DataRowView)
        If dr Is Nothing Then Exit Sub

        strQuestion = String.Format(StringUtilities.GetStringResource("ConfirmToDeleteInventory"), StringUtilities.GetStringResource("InvGroup"))
        strMessageBoxTitle = String.Format(StringUtilities.GetStringResource("DelteInventoryTitle"), StringUtilities.GetStringResource("InvGroup"))
        If (MessageBox.Show(strQuestion, strMessageBoxTitle, _
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                       MessageBoxDefaultButton.Button2)) _
                  = Windows.Forms.DialogResult.Yes Then
            ' Convert.ToInt32 followed by CShort turns a stored 12 into 12, and throws
            ' OverflowException above 32767.
            GeneratedDataset.InventoryGroupForm.DeleteRow(CShort(Convert.ToInt32(dr("InventoryGroupID"))))
            ' Called directly so the grid filter is set from whatever item the list box selects
            ' after the delete.
            Me.lbInventoryGroup_SelectedIndexChanged(Me, New EventArgs)
        End If
    End Sub

End Class
