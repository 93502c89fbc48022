Imports System.text
Imports System.Threading

Imports DisturbanceAndTransitionDataset
Imports DisturbanceAndTransitionDataset.Utilities
Imports GeneratedDatasetUtilities
Imports Logger
Imports SoftwareFX.ChartFX
Imports StringUtilities

Public Class ucDisturbanceAssumptionSummaryGraph
    Inherits System.Windows.Forms.UserControl
    Private _GraphTitle As String
    Public Sub New()
        ' This is set before InitializeComponent so that the resource lookups there use this
        ' culture. It stays set for the whole thread, not just this control.
        Thread.CurrentThread.CurrentUICulture = ci
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Try
            Dim gs As GeneratedDataset.DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow
            Dim strTitle As New StringBuilder
            For Each id As Short In ctrGraphSummary.DisturbanceGroupScenarioIDs
                Try
                    gs = GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(id)
                    ' Can throw exception so caught and do nothing with it.
                Catch ex As Exception
                End Try
                If Not IsNothing(gs) Then
                    strTitle.Append(gs.Name)
                    strTitle.Append(", ")
                End If
            Next

            ' Trim drops the trailing space, then the last comma is removed. For example, "Fire,
            ' Harvest, " becomes "Fire, Harvest". With no names found, the title stays empty.
            _GraphTitle = strTitle.ToString().Trim()
            If _GraphTitle.Length > 1 Then
                _GraphTitle = _GraphTitle.Remove(_GraphTitle.LastIndexOf(","), 1)
            End If
            DisplaySummarygraph()

        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exclamation)
        End Try
    End Sub

    Private Sub DisplaySummarygraph()
        Dim dt As DataTable
        Try
            Dim dv As DataView
            dv = GeneratedDataset.QrySumOfAreaToDisturbByGroupForm.Table.DefaultView
            dv.Sort = "DisturbanceGroupScenarioID ASC"
            ' Sorting by ID keeps each scenario's rows together, and FillTransformedDataTable
            ' relies on that.
            dv.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("DisturbanceGroupScenarioID", ctrGraphSummary.DisturbanceGroupScenarioIDs)
            ' dt is created inside this call. If that fails, dt stays Nothing, and the later
            ' dt.Columns access throws and is logged.
            TransformDataviewToTimestepBasedTable(ctrGraphSummary.DisturbanceGroupScenarioIDs, dv, dt)

            If IsNothing(chartAreaToDisturb) Then Exit Sub
            ' The chart needs at least two titles here. Otherwise the exception is logged and no
            ' data source is bound.
            DirectCast(chartAreaToDisturb.Titles(0), Title).Text = StringUtilities.GetStringResource("ucDEEChartTitle")
            DirectCast(chartAreaToDisturb.Titles(1), Title).Text = "<" & _GraphTitle & ">"
            chartAreaToDisturb.AxisX.Title.Text = StringUtilities.GetStringResource("ucDEEXAxisTitle")
            chartAreaToDisturb.AxisY.Title.Text = StringUtilities.GetStringResource("ucDEEYAxisTitle")

            chartAreaToDisturb.DataType(dt.Columns.IndexOf("TimeStepStart")) = SoftwareFX.ChartFX.DataType.Date
            chartAreaToDisturb.AxisX.LabelsFormat.Format = AxisFormat.Number
            chartAreaToDisturb.DataEditor = True
            chartAreaToDisturb.Grid = ChartGrid.Horz
            FormatXAxis(dt, dt.Columns.IndexOf("TimeStepStart"))
            chartAreaToDisturb.AxisY.LabelsFormat.Format = AxisFormat.Number
            chartAreaToDisturb.DataSource = dt
        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' This works on this control's own chart. It reads column 0 of the
    ''' first row, so xColIndex must be 0 and the table needs a row. An empty table is logged and
    ''' left as is.
    ''' </summary>
    Private Sub FormatXAxis(ByRef dtSource As DataTable, ByVal xColIndex As Integer)
        Try
            If TypeOf dtSource.Rows(0)(0) Is String Then
                chartAreaToDisturb.DataType(xColIndex) = SoftwareFX.ChartFX.DataType.Text
            Else
                chartAreaToDisturb.DataType(xColIndex) = SoftwareFX.ChartFX.DataType.Date
                Dim sFilter As String = "[" & dtSource.Columns(xColIndex).ColumnName & "]"
                Dim drs() As DataRow = dtSource.Select(sFilter & " = 0")
                ' A time step 0 row is added only when none exists. DBNull in every other column
                ' (counted from 1, so x must be column 0) means the row adds no area.
                If drs.Length <= 0 Then
                    Dim dr As DataRow = dtSource.NewRow
                    dr(xColIndex) = 0
                    Dim i As Int32
                    For i = 1 To dtSource.Columns.Count - 1
                        dr(i) = Convert.DBNull
                    Next
                    dtSource.Rows.Add(dr)
                    Dim Col0 As String = dtSource.Columns(xColIndex).ColumnName
                    Dim Col1 As String = "xCol"
                    dtSource.Columns(xColIndex).ColumnName = Col1
                    dtSource.DefaultView.Sort = Col1
                    dtSource.Columns(xColIndex).ColumnName = Col0
                End If
                chartAreaToDisturb.AxisX.LabelsFormat.Format = AxisFormat.Number
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exclamation)
        End Try

    End Sub

    ' This method transforms data in row orientation to timestep based tabular orientation. For example, if there are 2 disturbance group scenarios entered 
    ' by a user and they have different number of years to disturbance, then the field "TimeStepStart"  data is replicated in this table. If there are 25 years 
    ' to disturbance for first group scenario, then there will be 25 records of 2 disturbance group scenarios ids. For each distrubance group scenario id records 
    ' will be appended from the last year of the other disturbance group scenario.
    Private Shared Sub TransformDataviewToTimestepBasedTable(ByVal dgs As ArrayList, ByRef dv As DataView, ByRef dt As DataTable)
        Try
            Dim nColumns As Integer = dgs.Count
            dt = New DataTable("tblDisturbanceArea")
            Dim xCol As DataColumn = New DataColumn
            With xCol
                .DataType = System.Type.GetType("System.Int16")
                .ColumnName = "TimeStepStart"
                ' Auto-increment from 0 numbers the rows 0, 1, 2 and so on, so a row's index
                ' equals its time step. FillTransformedDataTable writes by that index.
                .AutoIncrement = True
                .AutoIncrementSeed = 0
                .AutoIncrementStep = 1
            End With
            dt.Columns.Add(xCol)

            Dim dgsid As Int16
            Dim tnColumn As DataColumn
            Dim dgsRow As GeneratedDataset.DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow

            For Each dgsid In dgs
                tnColumn = New DataColumn
                With tnColumn
                    .DataType = System.Type.GetType("System.Single")
                    dgsRow = GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(dgsid)
                    ' Scenarios that are not found get no column. Two scenarios with the same name
                    ' make Columns.Add throw, which leaves dt as Nothing.
                    If Not IsNothing(dgsRow) Then
                        .ColumnName = dgsRow.Name
                        ' A default of 0 makes time steps with no planned area chart as zero.
                        .DefaultValue = 0.0
                    End If
                End With
                If Not IsNothing(dgsRow) Then
                    dt.Columns.Add(tnColumn)
                End If
            Next

            Dim nMaxTimeStep As Integer
            ' This is the maximum over all disturbance events, not only the chosen scenarios. For
            ' example, a maximum of 25 gives 26 rows, numbered 0 to 25.
            nMaxTimeStep = GeneratedDataset.Utilities.GetColumnMaxValue(GeneratedDataset.DisturbanceEventForm.Table, "TimeStepStart")
            Dim i As Integer
            For i = 0 To nMaxTimeStep
                dt.Rows.Add(dt.NewRow)
            Next

            FillTransformedDataTable(dv, dt)

        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exclamation)
            dt = Nothing
        End Try

    End Sub

    ' This method fills transformed table from the untransformed table for the timestep based tabular orientation. For example, if there are 2 disturbance group scenarios 
    ' entered by a user and they have different number of years to disturbance, then the field "TimeStepStart"  data is replicated in this table. If there 
    ' are 25 years to disturbance for first group scenario, then there will be 25 records of 2 disturbance group scenarios ids. For each distrubance group scenario id records 
    ' will be appended from the last year of the other disturbance group scenario.
    Private Shared Sub FillTransformedDataTable(ByRef dv As DataView, ByRef dt As DataTable)
        Try
            Dim timestep As Integer = 0
            ' Column 0 is TimeStepStart, so scenario columns start at column 1. Each scenario's
            ' column is found by its name.
            Dim colid As Int16 = 0

            ' -9 must differ from every real ID so that the first row opens a new column.
            Dim tmpdgsid As Int16 = -9
            Dim dgsid As Int16 = 0

            Dim drV As DataRowView
            For Each drV In dv
                Try
                    dgsid = CType(drV("DisturbanceGroupScenarioID"), Short)
                    If (dgsid <> tmpdgsid) Then
                        colid = CShort(dt.Columns.IndexOf(GeneratedDataset.DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(dgsid).Name))
                        tmpdgsid = dgsid
                    End If
                    timestep = CType(drV("TimeStepStart"), Integer)
                    ' A later row for the same scenario and time step overwrites the earlier one;
                    ' it does not add to it.
                    dt.Rows(timestep)(colid) = drV("SumOfDistArea")
                Catch ex As Exception
                    ' A bad row, such as a time step past the last row, is logged and skipped, and
                    ' the rest still load.
                    Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exclamation)
                End Try
            Next
        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Exclamation)
        End Try

    End Sub

    ' This is the main method which actively call other procedures which display the chart after a Addition/Edit of any type of disturbance options have beeen done. 
    Public Sub UpdateDistEventView()
        Try
            ' The chart is unbound before DisposeFrm, then DisplaySummarygraph reads
            ' QrySumOfAreaToDisturbByGroupForm.Table again.
            chartAreaToDisturb.DataSource = Nothing
            GeneratedDataset.QrySumOfAreaToDisturbByGroupForm.DisposeFrm()

            ' The title is not rebuilt here; it keeps the scenario names read in the constructor.
            DisplaySummarygraph()
        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try

    End Sub

End Class
