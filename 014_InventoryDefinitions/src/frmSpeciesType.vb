Option Explicit On 

Public Class frmSpeciesType

    ''' <summary>
    ''' Delete and change events on this table light up Save and enable Cancel, so any edit made
    ''' through the grid marks the control as having unsaved work.
    ''' </summary>
    Private WithEvents m_SpeciesTypeTable As GeneratedDataset.SpeciesTypeData.tblSpeciesTypeDataTable = GeneratedDataset.SpeciesTypeForm.Table
    Private undoDelete As Boolean = False
    Private dvFordgSpecies As DataView

    ''' <summary>
    ''' The UI culture is set before InitializeComponent so resources apply in that culture; the
    ''' list and grid bindings follow.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci
        InitializeComponent()

        'here we initializing the listbox with data
        'strat with a copy of the species types default table
        Dim dv2 As New DataView(ArchiveIndexDataset.SpeciesTypeDefaultForm.Table)

        lstDefSpecies.DataSource = dv2
        lstDefSpecies.DisplayMember = "SpeciesTypeName"
        lstDefSpecies.ValueMember = "SpeciesTypeID"
        dv2.Sort = "SpeciesTypeName ASC"
        With GeneratedDataset.SpeciesTypeForm.Table
            ' Columns mapped as Hidden get no column style in the grid, so SpeciesTypeName is left
            ' to show.
            .Columns("SpeciesTypeID").ColumnMapping = System.Data.MappingType.Hidden
            .Columns("ForestTypeID").ColumnMapping = System.Data.MappingType.Hidden
            .Columns("CanFI_Code").ColumnMapping = System.Data.MappingType.Hidden
            .Columns("DefaultSpeciesTypeID").ColumnMapping = System.Data.MappingType.Hidden
            .Columns("GenusID").ColumnMapping = System.Data.MappingType.Hidden
        End With
        dvFordgSpecies = New DataView(GeneratedDataset.SpeciesTypeForm.Table)
        dvFordgSpecies.AllowNew = False
        ' Rows with SpeciesTypeID 1 or 2 never appear in the grid.
        dvFordgSpecies.RowFilter = "SpeciesTypeID > 2"
        dgSpecies.DataSource = dvFordgSpecies

        ' create a datagrid table style (a datagrid may have one or more)... 
        Dim cts1 As New DataGridTableStyle
        ' reset the tablestyles of the grid, in case it already existed... 
        dgSpecies.TableStyles.Clear()
        ' then add our new tablestyle to the grid 
        dgSpecies.TableStyles.Add(cts1)


        ' now the new tablestyle has the same properties as the grid's 
        ' original style, you can change any of them here... 
        With cts1
            .AlternatingBackColor = Color.GhostWhite
            .GridLineColor = Color.LightBlue
            .HeaderFont = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
            .SelectionBackColor = Color.Teal
            .SelectionForeColor = Color.PaleGreen
            .PreferredColumnWidth = 100
            .PreferredRowHeight = 15

            ' This is a key property. This forst sytle in this collection will  
            ' get applied to the table with the same name. The rest will get ignored 
            .MappingName = dvFordgSpecies.Table.TableName
            ' Item by name needs the column style generated once MappingName matched the bound
            ' table, so these lines must stay after it.
            .GridColumnStyles.Item("SpeciesTypeName").HeaderText = GetStringResource("InvDefSpeciesTypeTabName")
            .GridColumnStyles.Item("SpeciesTypeName").Width = 300
            ' The name column stays read-only even after Edit clears the grid's ReadOnly.
            .GridColumnStyles.Item("SpeciesTypeName").ReadOnly = True
        End With
        ' Mono's DataGridBoolColumn starts out as if row 0 were in an edit with no state, and
        ' paints row 0 unticked until an edit there ends: it is ended (aborted) here at once.
        If dvFordgSpecies.Count > 0 Then dgSpecies.EndEdit(cts1.GridColumnStyles.Item("Softwood"), 0, True)
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            'Get the values selected in the listbox
            Dim lstValues As ArrayList = New ArrayList()
            Dim drv As DataRowView

            Dim drvItem As Object
            ' With MultiExtended selection this may hold several rows or none; an empty selection
            ' still opens the dialog with an empty list.
            For Each drvItem In lstDefSpecies.SelectedItems
                drv = CType(drvItem, DataRowView)
                lstValues.Add(drv.Row("SpeciesTypeID"))
            Next

            Dim fm As New FrmAddingSpeciesOption(lstValues)
            ' The grid is unbound while the dialog adds the species, as in Cancel: added to an
            ' empty grid, they made Mono's DataGrid, if still bound, fail on a row it had not built
            ' and stop following clicks.
            dgSpecies.SetDataBinding(Nothing, "")
            fm.ShowDialog()
            fm.Dispose()
            dgSpecies.SetDataBinding(dvFordgSpecies, "")

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            dgSpecies.ReadOnly = False
            btnCancel.Enabled = True
            btnEdit.Enabled = False

            ' Prevent the user from adding new rows to the data. 
            Dim cm As CurrencyManager = CType(BindingContext.Item(dgSpecies.DataSource, dgSpecies.DataMember), CurrencyManager)
            ' The grid is already editable here; if this cast fails, the exception is only logged
            ' and new rows stay allowed.
            CType(cm.List, DataView).AllowNew = False

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Reloading discards unsaved edits. The grid is unbound while the table is cleared and
            ' refilled (Mono's DataGrid, if still bound, moves to a row it has not rebuilt yet and
            ' stays empty), then rebound so it shows the reloaded rows.
            dgSpecies.SetDataBinding(Nothing, "")
            GeneratedDataset.SpeciesTypeForm.GetInstance.LoadDataSet()
            dgSpecies.SetDataBinding(dvFordgSpecies, "")
            dgSpecies.ReadOnly = True
            ' The buttons are reset after the reload so any change events it raises cannot leave
            ' Save lit.
            btnSave.BackColor = System.Drawing.SystemColors.ActiveCaption
            btnSave.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
            btnSave.Enabled = False
            btnEdit.Enabled = True
            btnCancel.Enabled = False
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' If the update throws, the buttons keep their state so the user can retry. The grid is
            ' unbound while the update accepts the changes, as in Cancel: after the current last
            ' row was deleted, Mono's DataGrid, if still bound, fails on that row and stops
            ' following clicks.
            dgSpecies.SetDataBinding(Nothing, "")
            GeneratedDataset.SpeciesTypeForm.GetInstance.UpdateDataSet()
            dgSpecies.SetDataBinding(dvFordgSpecies, "")
            btnSave.BackColor = System.Drawing.SystemColors.ActiveCaption
            btnSave.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
            btnSave.Enabled = False
            btnCancel.Enabled = False
            btnEdit.Enabled = True
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmSpeciesType_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        m_SpeciesTypeTable = Nothing
    End Sub

    Private Sub m_SpeciesTypeTable_tblSpeciesTypeRowDeleted(ByVal sender As Object, ByVal e As GeneratedDataset.SpeciesTypeData.tblSpeciesTypeRowChangeEvent) Handles m_SpeciesTypeTable.tblSpeciesTypeRowDeleted
        Try
            btnSave.Enabled = True
            btnCancel.Enabled = True
            btnSave.BackColor = System.Drawing.SystemColors.Info
            btnSave.ForeColor = System.Drawing.SystemColors.InfoText
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub m_SpeciesTypeTable_tblSpeciesTypeRowChanged(ByVal sender As Object, ByVal e As GeneratedDataset.SpeciesTypeData.tblSpeciesTypeRowChangeEvent) Handles m_SpeciesTypeTable.tblSpeciesTypeRowChanged
        Try
            btnSave.Enabled = True
            btnCancel.Enabled = True
            btnSave.BackColor = System.Drawing.SystemColors.Info
            btnSave.ForeColor = System.Drawing.SystemColors.InfoText
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub
End Class
