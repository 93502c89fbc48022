' Manages disturbance types: a list box shows the default types, and a read-only grid shows the
' types of the shared table whose ID is above zero, in ID order. Edit unlocks the grid.
' Row-changed and row-deleted events from the shared table enable Save and Cancel and highlight
' Save. Save pushes the table through UpdateDataSet and then commits the transaction, while Cancel
' reloads the dataset and rebinds the grid, which discards unsaved edits. Add opens a dialog
' seeded with the chosen default type, and Delete removes a row by its ID after a confirmation
' prompt, then refreshes the dependent disturbance datasets.
#Region "NameSpace Imports"
Imports Logger
Imports System.Resources.ResourceManager
Imports System.Globalization.CultureInfo
Imports StringUtilities
Imports ucFTC
Imports SIConstants
Imports Logger.Log
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports dgUtil
#End Region

Public Class frmDType

    ''' <summary>
    ''' View the grid is bound to; Delete turns the grid's current row index into a row through this
    ''' view, so its filter and sort must stay the same as what the grid shows.
    ''' </summary>
    Private dvDistType As DataView

    Sub New()

        ' This call is required by the Windows Form Designer.
        System.Threading.Thread.CurrentThread.CurrentUICulture = ci
        InitializeComponent()

        ' Binds list box to data table. Gets string for display as well as Cul ID. 
        lbDTDef.DataSource = New DataView(ArchiveIndexDataset.DisturbanceTypeDefaultForm.Table)
        ' The list shows names, while SelectedValue yields the ID that the Add button casts to
        ' Int16.
        lbDTDef.DisplayMember = "DistTypeName"
        lbDTDef.ValueMember = "DistTypeID"

        ' These mappings are set on the shared table itself, so they apply wherever that table is
        ' used, not only on this form.
        GeneratedDataset.DisturbanceTypeForm.Table.Columns("DistTypeID").ColumnMapping = MappingType.Hidden
        GeneratedDataset.DisturbanceTypeForm.Table.Columns("OnOffSwitch").ColumnMapping = MappingType.Hidden
        GeneratedDataset.DisturbanceTypeForm.Table.Columns("DefaultDistTypeID").ColumnMapping = MappingType.Hidden
        GeneratedDataset.DisturbanceTypeForm.Table.Columns("IsStandReplacing").ColumnMapping = MappingType.Hidden
        GeneratedDataset.DisturbanceTypeForm.Table.Columns("IsMultiYear").ColumnMapping = MappingType.Hidden

        ' Set a dataview to table for grid presentation.
        dvDistType = New DataView(GeneratedDataset.DisturbanceTypeForm.Table)
        ' With AllowNew off, the grid offers no blank append row.
        dvDistType.AllowNew = False
        ' Rows with an ID of 0 or less are left out, so only the table's positive IDs are listed.
        dvDistType.RowFilter = "[DistTypeID] > 0"
        dvDistType.Sort = "DistTypeID ASC"
        dgDistType.DataSource = dvDistType
        'set grid style
        SetTableStyleForOptionClassifiers()

    End Sub

    Private Sub SetTableStyleForOptionClassifiers()
        Try

            ' Clearing first keeps repeated calls from stacking several styles on the grid.
            dgDistType.TableStyles.Clear()
            Dim myTableStyle As New DataGridTableStyle()
            With myTableStyle
                .AlternatingBackColor = Color.GhostWhite
                .GridLineColor = Color.LightBlue
                .HeaderFont = New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)
                .SelectionBackColor = Color.Teal
                .SelectionForeColor = Color.PaleGreen
                ' The style takes effect only when MappingName equals the bound table's name.
                .MappingName = GeneratedDataset.DisturbanceTypeForm.Table.TableName
                .PreferredColumnWidth = 35
                .PreferredRowHeight = 15
                .AllowSorting = False
            End With

            Dim myDTNameTextBoxColumn As New DataGridTextBoxColumn()
            Dim myDTDescriptionBoxColumn As New DataGridTextBoxColumn()

            With myDTNameTextBoxColumn
                .HeaderText = GetStringResource("InvDefDistTypeNameColumnHeader")
                .MappingName = "DistTypeName"
                .Width = 125
            End With


            With myDTDescriptionBoxColumn
                .HeaderText = GetStringResource("InvDefDistTypeDescriptionColumnHeader")
                .MappingName = "Description"
                .Width = 130
            End With

            ' Only the name (125 wide) and description (130 wide) columns are defined for display.
            myTableStyle.GridColumnStyles.AddRange(New DataGridColumnStyle() {myDTNameTextBoxColumn, myDTDescriptionBoxColumn})


            dgDistType.TableStyles.Add(myTableStyle)

        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub btnSaveDT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveDT.Click
        Try
            ' The dialog gets the selected default type's ID, and Using disposes the dialog once
            ' ShowDialog returns; nothing here reloads the grid afterwards.
            Using frm As FrmAddingDistType = New FrmAddingDistType(CType(lbDTDef.SelectedValue, Int16))
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Exclamation)
        End Try
    End Sub
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click

        Try
            dgDistType.ReadOnly = False
            btnCancel.Enabled = True
            btnEdit.Enabled = False
            btnDelete.Enabled = False
            btnSave.Enabled = True

            ' Calls the row-changed handler directly with Nothing arguments, so Save is
            ' highlighted as soon as editing starts, before any row changes.
            distTypeTable_tblDisturbanceTypeRowChanged(Nothing, Nothing)

            ' The currency manager's list is the bound view, so this sets AllowNew off again on
            ' the same view that the grid uses.
            Dim cm As CurrencyManager = Me.BindingContext(dgDistType.DataSource, dgDistType.DataMember)
            Dim dv As DataView = cm.List
            dv.AllowNew = False

        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Exclamation)
        End Try


    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Reloading replaces the table contents and throws away unsaved grid edits; rebinding
            ' then resets the grid onto the reloaded view.
            GeneratedDataset.DisturbanceTypeForm.GetInstance.LoadDataSet()
            dgDistType.SetDataBinding(dvDistType, "")
            dgDistType.ReadOnly = True

            btnSave.BackColor = SystemColors.ActiveCaption
            btnSave.ForeColor = SystemColors.ActiveCaptionText
            btnSave.Enabled = False
            btnEdit.Enabled = True
            btnDelete.Enabled = True
            btnCancel.Enabled = False

        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Exclamation)
        End Try


    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try

            ' The update must run before the commit; if UpdateDataSet throws, the commit is
            ' skipped and the buttons stay in their editing state.
            GeneratedDataset.DisturbanceTypeForm.GetInstance.UpdateDataSet()

            GeneratedDataset.Utilities.CommitTransaction()

            btnSave.BackColor = SystemColors.ActiveCaption
            btnSave.ForeColor = SystemColors.ActiveCaptionText
            btnSave.Enabled = False
            btnCancel.Enabled = False
            btnEdit.Enabled = True
            btnDelete.Enabled = True

        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' WithEvents field on the shared table, so row changes or deletions made through any code path
    ''' raise the two handlers below.
    ''' </summary>
    Private WithEvents distTypeTable As GeneratedDataset.DisturbanceTypeData.tblDisturbanceTypeDataTable = GeneratedDataset.DisturbanceTypeForm.Table

    Private Sub frmDType_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Setting a WithEvents field to Nothing detaches its handlers, so the disposed form no
        ' longer receives events from the shared table.
        distTypeTable = Nothing
    End Sub

    Private Sub distTypeTable_tblDisturbanceTypeRowChanged(ByVal sender As Object, ByVal e As GeneratedDataset.DisturbanceTypeData.tblDisturbanceTypeRowChangeEvent) Handles distTypeTable.tblDisturbanceTypeRowChanged
        Try
            btnSave.Enabled = True
            btnCancel.Enabled = True
            btnSave.BackColor = SystemColors.Info
            btnSave.ForeColor = SystemColors.InfoText
        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Behaves the same as the row-changed handler, so deleting a row also marks the form as having
    ''' unsaved changes.
    ''' </summary>
    Private Sub distTypeTable_tblDisturbanceTypeRowDeleted(ByVal sender As Object, ByVal e As GeneratedDataset.DisturbanceTypeData.tblDisturbanceTypeRowChangeEvent) Handles distTypeTable.tblDisturbanceTypeRowDeleted
        Try
            btnSave.Enabled = True
            btnCancel.Enabled = True
            btnSave.BackColor = SystemColors.Info
            btnSave.ForeColor = SystemColors.InfoText
        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Exclamation)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim RowIndex As Integer = dgDistType.CurrentRowIndex()
        ' Guards against having no current row (-1) and against an index past the view's end.
        If RowIndex < 0 OrElse RowIndex >= dvDistType.Count Then
            Exit Sub
        End If
        ' The ID is read through the view rather than the raw table, so the filter and sort decide
        ' which row the index means; with IDs 3, 5 and 9 shown, index 1 gives 5.
        Dim DistTypeID As Int16 = CType(dvDistType.Item(RowIndex).Row("DistTypeID"), Int16)
        Dim DeleteInventoryMessage As String = String.Format(GetStringResource("ConfirmToDeleteInventory"), _
                                                             GetStringResource("DisturbanceType"))
        Dim DeleteInventoryTitle As String = String.Format(GetStringResource("DelteInventoryTitle"), _
                                                           GetStringResource("frmIDDistTypes"))

        ' Button2 makes No the default, so pressing Enter does not delete.
        If MessageBox.Show(DeleteInventoryMessage, DeleteInventoryTitle, MessageBoxButtons.YesNo, _
                          MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

            GeneratedDataset.DisturbanceTypeForm.DeleteRow(DistTypeID, False, False)
        End If

        ' These refreshes run even when the user answers No.
        GeneratedDataset.RefreshAll.RefreshDisturbanceAndTransitionDs()
        GeneratedDataset.RefreshAll.RefreshDisturbanceMatrixDs()

    End Sub


End Class
