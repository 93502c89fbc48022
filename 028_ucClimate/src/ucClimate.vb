' Shows and edits the yearly climate rows of one SPU group climate scenario in a grid. The
' constructor gets the scenario's rows from GeneratedDataset.ClimateForm as a DataView, copies
' them into a private DataTable, binds that table to dgClimate and applies a column style. The
' Edit, Cancel, Save and Delete buttons switch the grid's read-only state and which buttons are
' enabled. Saving replaces the scenario's stored rows with the table's current rows. The loading
' and saving steps catch and log their own exceptions, so a failure leaves the control partly
' filled instead of throwing.
Imports Logger
Imports StringUtilities
Public Class ucClimate

    ''' <summary>
    ''' Source rows for the scenario, read only by FillInternalTable.
    ''' </summary>
    Private dvClimate As DataView
    Private spuGrpClimateID As Integer
    ''' <summary>
    ''' Working copy bound to the grid; edits, deletes and saves all go through this table, not
    ''' through dvClimate.
    ''' </summary>
    Private dtClimate As DataTable

    Public Sub New(ByVal SPUGroupClimateScenarioID As Integer)
        MyBase.New()
        System.Threading.Thread.CurrentThread.CurrentUICulture = ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Try
            spuGrpClimateID = SPUGroupClimateScenarioID
            ' The scenario ID is narrowed to Short here and in SaveUpdates, which matches the
            ' Int16 ID column.
            dvClimate = GeneratedDataset.ClimateForm.GetClimateDataView(CType(SPUGroupClimateScenarioID, Short))
            ' The table must exist before FillInternalTable adds rows to it, and it must be filled
            ' before it is bound and styled.
            BuildInternalTable()
            FillInternalTable()
            dgClimate.DataSource = dtClimate
            SetTableStyleForClimate()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Error)
        End Try

    End Sub


    Private Sub BuildInternalTable()
        Try
            ' This name must match the MappingName in SetTableStyleForClimate, or the DataGrid
            ' ignores the style and shows its default columns.
            dtClimate = New DataTable("DtTempClimate")
            dtClimate.Columns.Add("SPUGroupClimateScenarioID", Type.GetType("System.Int16"))
            dtClimate.Columns.Add("MeanAnnualTemp", Type.GetType("System.Single"))
            dtClimate.Columns.Add("MeanAnnualPrecip", Type.GetType("System.Single"))
            dtClimate.Columns.Add("TimeStep", Type.GetType("System.Int16"))
            ' Both the copied rows and the rows typed into the grid get their scenario ID from
            ' this default, because neither FillInternalTable nor the grid sets the column.
            dtClimate.Columns("SPUGroupClimateScenarioID").DefaultValue = spuGrpClimateID
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Error)
        End Try
    End Sub

    Private Sub FillInternalTable()
        Dim av As DataRowView
        Dim newRow As DataRow
        Try
            For Each av In dvClimate
                newRow = dtClimate.NewRow
                newRow("MeanAnnualTemp") = av("MeanAnnualTemp")
                newRow("MeanAnnualPrecip") = av("MeanAnnualPrecip")
                newRow("TimeStep") = av("TimeStep")
                dtClimate.Rows.Add(newRow)
            Next
            ' Marks the copied rows Unchanged, so Cancel's RejectChanges rolls back to this loaded
            ' state instead of removing every row as Added.
            dtClimate.AcceptChanges()

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Error)
        End Try
    End Sub

    Private Sub SetTableStyleForClimate()
        Try
            Dim dgClimateStyle As New DataGridTableStyle
            With dgClimateStyle
                .AlternatingBackColor = System.Drawing.Color.GhostWhite
                .GridLineColor = System.Drawing.Color.LightBlue
                .HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
                .SelectionBackColor = System.Drawing.Color.Teal
                .SelectionForeColor = System.Drawing.Color.PaleGreen
                .MappingName = "DtTempClimate"
                .PreferredRowHeight = 15
                .AllowSorting = False
            End With
            'Add the table style for the first column
            Dim cMeanAnnualTemp As New DataGridTextBoxColumn
            With cMeanAnnualTemp
                .HeaderText = GetStringResource("TBToolAnnualTemperatureHeader")
                .MappingName = "MeanAnnualTemp"
                .Width = 135
            End With
            Dim cMeanAnnualPrecp As New DataGridTextBoxColumn
            With cMeanAnnualPrecp
                .HeaderText = GetStringResource("TBToolAnnualPrcipitationHeader")
                .MappingName = "MeanAnnualPrecip"
                .Width = 135
            End With
            Dim cTimeStep As New DataGridTextBoxColumn
            With cTimeStep
                .HeaderText = GetStringResource("TBToolAnnualTimeStepHeader")
                .MappingName = "TimeStep"
                .Width = 60
            End With
            'add them to the collection
            dgClimateStyle.GridColumnStyles.AddRange(New DataGridColumnStyle() {cMeanAnnualTemp, cMeanAnnualPrecp, cTimeStep})
            'add it to the grids table collection
            dgClimate.TableStyles.Add(dgClimateStyle)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Error)
        End Try
    End Sub

    Private Function SaveUpdates() As Boolean
        Dim dtr As DataRow
        Try
            ' Saving is a full replace: every stored row for the scenario is deleted first, then
            ' each live row of dtClimate is added back.
            GeneratedDataset.ClimateForm.DeleteRowsOnSPUClimateID(CType(spuGrpClimateID, Short))
            For Each dtr In dtClimate.Rows
                ' A Deleted row's current values can't be read, and such rows must not be written
                ' back anyway.
                If dtr.RowState <> DataRowState.Deleted Then
                    ' At the first failed AddRow the function returns without AcceptChanges, so
                    ' dtClimate keeps its pending changes.
                    If Not GeneratedDataset.ClimateForm.AddRow(dtr("SPUGroupClimateScenarioID"), dtr("TimeStep"), dtr("MeanAnnualPrecip"), dtr("MeanAnnualTemp")) Then Return False
                End If
            Next
            ' Removes Deleted rows for good and marks the rest Unchanged, so Cancel now returns to
            ' this saved state.
            dtClimate.AcceptChanges()
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Error)
        End Try
        ' Reached only after an exception has been logged.
        Return False
    End Function

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' Delete stays off during editing, because a deletion calls SaveUpdates and would write
        ' out the unsaved edits as well.
        dgClimate.ReadOnly = False
        btnSave.Enabled = True
        btnDel.Enabled = False
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Locks the grid and drops edits made since the last load or save.
        dtClimate.RejectChanges()
        dgClimate.ReadOnly = True
        btnSave.Enabled = False
        btnDel.Enabled = True
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' A failed save keeps the grid in edit, so the rows can be corrected and saved again.
        If Not SaveUpdates() Then Return
        dgClimate.ReadOnly = True
        btnSave.Enabled = False
        btnDel.Enabled = True
    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        ' CurrentRowIndex is -1 when the grid has no current row. The range check also skips an
        ' index at or past Count, for example 3 when the view holds three rows.
        Dim rowIndex As Integer = dgClimate.CurrentRowIndex
        If rowIndex >= 0 AndAlso rowIndex < dtClimate.DefaultView.Count Then
            ' The grid displays the table's default view, so deleting through DefaultView removes
            ' the row at the grid's current position.
            dtClimate.DefaultView(rowIndex).Delete()
            ' The deletion is written to the store at once instead of waiting for Save.
            SaveUpdates()
        End If
    End Sub

    Private Sub dgClimate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgClimate.KeyDown

    End Sub

End Class
