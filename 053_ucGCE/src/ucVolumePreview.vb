' Shows the age-volume table held by ucGCDetail as an area chart, or a no-data label when that
' table has no rows. The constructor sets the UI culture, builds the designer controls and then
' calls PopulateGraph. PopulateGraph first sets titles and axis text, then picks chart or label,
' sets series data types, lets FormatXAxis add an x = 0 row to numeric data, and binds the table
' last. Any exception along that path is shown in an error message box rather than raised.
Imports InventoryDefinitionDataset.GCFormDataTable
Imports InventoryDefinitionDataset
Imports InventoryDefinitionDataset.GCForm

Public Class ucVolumePreview

    Public Sub New()
        MyBase.New()

        ' The culture is set before InitializeComponent and PopulateGraph so that resource strings
        ' loaded during construction use it.
        Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        PopulateGraph()

    End Sub

    Private Sub DisplayChart()
        chPreview.Visible = True
        chPreview.BringToFront()
        chPreview.Dock = DockStyle.Fill
        chPreview.Gallery = SoftwareFX.ChartFX.Gallery.Area
        chPreview.Location = New Point(0, 0)
        chPreview.PerformLayout()
    End Sub
    Private Sub DisplayPanel()
        lblNoData.Visible = True
        lblNoData.BringToFront()
        lblNoData.Dock = DockStyle.Fill
        lblNoData.Location = New Point(0, 0)
        lblNoData.Size = New Size(416, 339)
    End Sub

    ''' <summary>
    ''' Sets the x column's chart data type from the first row's first value. For non-string data it
    ''' inserts a row with x = 0 and every other column null when no row already has 0, so the area
    ''' starts at zero. For example, x values 5, 10 and 20 gain a 0 row, and the default view sorts
    ''' them as 0, 5, 10, 20. An empty table is left unchanged.
    ''' </summary>
    Private Sub FormatXAxis(ByVal chartToBeFormatted As SoftwareFX.ChartFX.Chart, ByRef dtSource As DataTable, ByVal xColIndex As Int32)
        Dim nDisplayRows As Int32
        Dim year0Row As DataRow
        Dim keyColumn As String
        Dim theValue As String
        Dim t As Integer
        Dim tempCol As String
        If dtSource.Rows.Count = 0 Then
            Exit Sub
        End If
        If TypeOf dtSource.Rows(0).Item(0) Is System.String Then
            chartToBeFormatted.DataType(xColIndex) = SoftwareFX.ChartFX.DataType.String
        Else
            chartToBeFormatted.DataType(xColIndex) = SoftwareFX.ChartFX.DataType.Number

            'add zero row to make chart look good
            keyColumn = "[" & dtSource.Columns(xColIndex).ColumnName & "]"
            nDisplayRows = dtSource.Select(keyColumn & " = " & "0").Length
            If nDisplayRows <= 0 Then
                year0Row = dtSource.NewRow
                year0Row.Item(xColIndex) = 0
                For t = 1 To dtSource.Columns.Count - 1
                    year0Row.Item(t) = Convert.DBNull
                Next
                dtSource.Rows.Add(year0Row)

                'now sort by key
                tempCol = dtSource.Columns(xColIndex).ColumnName
                ' The view sort is set while the column temporarily carries the plain name xCol,
                ' then the original name is restored.
                theValue = "xCol"
                dtSource.Columns(xColIndex).ColumnName = theValue
                dtSource.DefaultView.Sort = theValue
                dtSource.Columns(xColIndex).ColumnName = tempCol

            End If
            'chart properties
            chartToBeFormatted.AxisX.LabelsFormat.Format = SoftwareFX.ChartFX.AxisFormat.General

        End If
    End Sub
    Private Sub Preparechart()
        'title of chart
        chPreview.Titles(0).Text = StringUtilities.GetStringResource("ucVolumePreviewTitle")
        ' If no GC matches ucGCDetail.GCID, Name is read from Nothing, and the resulting exception
        ' reaches the message box in PopulateGraph.
        chPreview.Titles(1).Text = "<" & GeneratedDataset.GCForm.Table.FindByGCID(ucGCDetail.GCID).Name & ">"
        'set-up labels
        chPreview.AxisX.LabelsFormat.Format = SoftwareFX.ChartFX.AxisFormat.General
        chPreview.AxisY.LabelsFormat.Format = SoftwareFX.ChartFX.AxisFormat.General
        chPreview.AxisX.Title.Text = StringUtilities.GetStringResource("ucVolumePreviewXAxis")
        chPreview.AxisY.Title.Text = StringUtilities.GetStringResource("ucVolumePreviewYAxis")
        chPreview.Grid = SoftwareFX.ChartFX.ChartGrid.Horizontal
        chPreview.ToolBar = True
        chPreview.DataEditor = True

    End Sub
    Public Sub PopulateGraph()
        Dim c As Integer
        Try
            'show  chpreview
            Preparechart()
            Dim dt As DataTable = ucGCDetail.DtAgeVolAll
            If dt.Rows.Count = 0 Then
                DisplayPanel()
            Else
                DisplayChart()
            End If
            If dt.Columns.Count > 1 Then
                For c = 1 To dt.Columns.Count - 1
                    chPreview.DataSourceSettings.DataType(c) = CType(0, SoftwareFX.ChartFX.DataType)
                Next
                chPreview.DataSourceSettings.DataType(dt.Columns.Count - 1) = CType(-2, SoftwareFX.ChartFX.DataType)
            End If
            FormatXAxis(chPreview, dt, 0)
            chPreview.AxisY.LabelsFormat.Format = SoftwareFX.ChartFX.AxisFormat.General
            chPreview.DataSource = dt

        Catch eX As Exception
            MessageBox.Show(eX.Message, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


End Class
