''' <summary>
''' Draws a chart of total inventory area for each stand age, read from tblInventory through a
''' separate ODBC connection built from the shared Options settings. The constructor hooks GraphIt
''' to the editor's DatesetIsUpdated event and also draws once right away, so the chart is rebuilt
''' whenever the editor raises that event. GraphIt gets the grouped table from
''' SumAreaGroupedByAgeclass, marks Age as X values and the summed area as Y values, and lets
''' FormatXAxis adjust the table before binding. Any failure replaces the chart with a label showing
''' the error.
''' </summary>
Public Class ucInventoryGraph

    Private _dtSourceEditor As ucInventoryEditor

#Region "Constructors"

    Public Sub New(ByVal summaryPage As ucInventoryEditor)
        ' The UI culture is set before InitializeComponent, so resources loaded by the designer
        ' code use that culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        InitializeComponent()
        Me._dtSourceEditor = summaryPage
        AddHandler Me._dtSourceEditor.DatesetIsUpdated, AddressOf GraphIt
        GraphIt()
    End Sub

#End Region

#Region "Methods"
    Private Sub GraphIt()
        Try
            Dim dtGraph As DataTable = Me.SumAreaGroupedByAgeclass()

            Me.chart.Titles(0).Text = StringUtilities.GetStringResource("ucInventoryGraphTitle")
            Me.chart.DataType(dtGraph.Columns.IndexOf("Age")) = SoftwareFX.ChartFX.DataType.XValue
            ' The area column is found by the same localized string used as its alias in the SQL
            ' query, so the two must match or IndexOf returns -1.
            Me.chart.DataType(dtGraph.Columns.IndexOf(StringUtilities.GetStringResource("ucInventoryTotalArea"))) = SoftwareFX.ChartFX.DataType.Value
            Me.chart.AxisX.LabelsFormat.Format = SoftwareFX.ChartFX.AxisFormat.Number
            Me.chart.DataEditor = True
            Me.chart.Grid = SoftwareFX.ChartFX.ChartGrid.Horz
            FormatXAxis(dtGraph, dtGraph.Columns.IndexOf("Age"))
            Me.chart.AxisY.LabelsFormat.Format = SoftwareFX.ChartFX.AxisFormat.Number
            Me.chart.AxisX.Title.Text = StringUtilities.GetStringResource("ucInventoryGraphXAxisLabel")
            Me.chart.AxisY.Title.Text = StringUtilities.GetStringResource("ucInventoryGraphYAxisLabel")
            Me.chart.DataSource = dtGraph
            Me.chart.Visible = True
            Me.lblFailedToGraph.Visible = False
            Me.chart.Dock = DockStyle.Fill
            Me.pnlGraph.Controls.Add(Me.chart)


        Catch ex As Exception
            ' The error text is built here in English, not read from the string resources.
            Me.lblFailedToGraph.Text = "Could not generate a graph because of the following error" & Chr(13) & Chr(10) & ex.Message & _
            Chr(13) & Chr(10) & "Please review the data using the summary page"
            Me.lblFailedToGraph.Visible = True
            Me.chart.Visible = False
            Me.lblFailedToGraph.Dock = DockStyle.Fill
            Me.pnlGraph.Controls.Add(Me.lblFailedToGraph)
        End Try

    End Sub

    ''' <summary>
    ''' The function fixes the x axis display for graphing stand / regen age
    ''' </summary>
    ''' <param name="dtSource">Ref to the graph data table</param>
    ''' <param name="xColIndex">the column index for the stand age column</param>
    ''' <remarks></remarks>
    Private Sub FormatXAxis(ByRef dtSource As DataTable, ByVal xColIndex As Integer)

        ' Only the first cell is checked, and column 0 is Age in the query. An empty table throws
        ' here, and GraphIt shows that error in the label.
        If TypeOf dtSource.Rows(0).Item(0) Is String Then
            chart.DataType(xColIndex) = SoftwareFX.ChartFX.DataType.Label
        Else
            chart.DataType(xColIndex) = SoftwareFX.ChartFX.DataType.XValue
            Dim selectFilter As String = "[" & dtSource.Columns(xColIndex).ColumnName & "]"
            Dim selectRows() As DataRow = dtSource.Select(selectFilter & " = 0")
            ' With ages 10 and 20 and no age 0, a row with Age 0 and null areas is added so the
            ' axis starts at zero.
            If selectRows.Length <= 0 Then
                Dim newRow As DataRow = dtSource.NewRow
                newRow.Item(xColIndex) = 0
                For i As Integer = 1 To dtSource.Columns.Count - 1
                    newRow.Item(i) = Convert.DBNull
                Next
                dtSource.Rows.Add(newRow)

                Dim origionalSortColumn As String = dtSource.Columns(xColIndex).ColumnName
                Dim temporaryXsortColumn As String = "xCol"
                ' The view is sorted on the X column under the temporary name xCol. The original
                ' name is then put back so later lookups by name still work.
                dtSource.Columns(xColIndex).ColumnName = temporaryXsortColumn
                dtSource.DefaultView.Sort = temporaryXsortColumn
                dtSource.Columns(xColIndex).ColumnName = origionalSortColumn
            End If
            chart.AxisX.LabelsFormat.Format = SoftwareFX.ChartFX.AxisFormat.Number
        End If
    End Sub

    Private Function SumAreaGroupedByAgeclass(ByVal dt As DataTable) As DataTable


    End Function

    Private Function SumAreaGroupedByAgeclass() As DataTable
        Try
            ' Rows are grouped by Age, so each distinct age becomes one X point with its summed
            ' area.
            Dim sql As String = "SELECT tblInventory.Age, Sum(tblInventory.Area) AS [" & StringUtilities.GetStringResource("ucInventoryTotalArea") & "] FROM (tblInventory) GROUP BY tblInventory.Age "

            ' The connection string is the prefix from Options followed by the full path of the
            ' input database file.
            Dim cnInventory As New Odbc.OdbcConnection(Options.getInstance("", True).ConnectionStringWithoutPath & System.IO.Path.Combine(Options.getInstance("", True).InputDbPath, Options.getInstance("", True).InputDbFileName))
            Dim da As New Odbc.OdbcDataAdapter(sql, cnInventory)
            Dim dt As New DataTable
            cnInventory.Open()
            ' The inner Finally closes the connection even when Fill fails.
            Try
                da.Fill(dt)
            Finally
                cnInventory.Close()
            End Try
            Return dt
        Catch ex As Exception
            ' The wrapped message gets a localized heading, and GraphIt shows it in the failure
            ' label.
            Throw New Exception(StringUtilities.GetStringResource("ucIGcouldNotGetSumOfArea") & Chr(13) & Chr(10) & Chr(13) & Chr(10) & ex.Message & Chr(13) & Chr(10))
        End Try
    End Function

#End Region
End Class
