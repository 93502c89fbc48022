' Shows a table of age and volume values as a chart on a form. PopulateGraph copies the input rows
' into a new table whose column names come from the string resources, sets up titles and axes, and
' adjusts the X axis before binding that table to the chart. FormatXAxis works on the table in
' place, so it must run before the table is bound.
Imports System.Threading
Imports SoftwareFX.ChartFX

Public Class frmAgeVolumeView

    Inherits System.Windows.Forms.Form

    Sub New()
        Thread.CurrentThread.CurrentUICulture = ci
        InitializeComponent()
    End Sub
    Sub New(ByVal name As String, ByVal dtData As DataTable)
        Me.New()
        Thread.CurrentThread.CurrentUICulture = ci
        Text = name
        PopulateGraph(dtData)
    End Sub
    ''' <summary>
    ''' For numeric data, makes sure there is a point at x = 0. For example, ages 10, 20 and 30 gain
    ''' a row (0, DBNull), so the curve starts at the origin.
    ''' </summary>
    Private Sub FormatXAxis(ByVal chartToBeFormatted As Chart, ByRef dtSource As DataTable, ByVal xColIndex As Integer)
        Dim c As Integer
        ' The first row decides the axis type; an empty table is treated as numeric.
        If dtSource.Rows.Count > 0 AndAlso TypeOf (dtSource.Rows(0).Item(0)) Is String Then
            chartToBeFormatted.DataType(xColIndex) = CType(1, DataType)
        Else
            chartToBeFormatted.DataType(xColIndex) = CType(3, DataType)
            Dim fieldName, Expr As String
            Expr = "[" & dtSource.Columns(xColIndex).ColumnName & "]"
            ' The brackets let Select handle localized column names that contain spaces or
            ' symbols.
            Dim drs As DataRow() = dtSource.Select(Expr & " = 0")
            If drs.Length <= 0 Then
                Dim drNew As DataRow
                drNew = dtSource.NewRow
                drNew(xColIndex) = 0
                For c = 1 To dtSource.Columns.Count - 1
                    drNew.Item(c) = DBNull.Value
                Next
                dtSource.Rows.Add(drNew)
                Dim srtExp As String
                srtExp = dtSource.Columns(xColIndex).ColumnName
                fieldName = "xCol"
                ' The column is renamed to a plain identifier only while the sort is set, and then
                ' its localized name is restored.
                dtSource.Columns(xColIndex).ColumnName = fieldName
                dtSource.DefaultView.Sort = fieldName
                dtSource.Columns(xColIndex).ColumnName = srtExp
            End If
            chartToBeFormatted.AxisX.LabelsFormat.Format = CType(1, AxisFormat)
        End If
    End Sub
    Private Sub Preparechart()
        Me.chPreview.Titles(0).Text = GetStringResource("GrowthCurveGraphTitle")
        Me.chPreview.Titles(1).Text = "<" & Text
        Me.chPreview.AxisX.LabelsFormat.Format = CType(1, AxisFormat)
        Me.chPreview.AxisY.LabelsFormat.Format = CType(1, AxisFormat)
        Me.chPreview.AxisX.Title.Text = GetStringResource("Age")
        Me.chPreview.AxisY.Title.Text = GetStringResource("Volume")
        Me.chPreview.Grid = CType(1, ChartGrid)
        Me.chPreview.ToolBar = True
        Me.chPreview.DataEditor = True
    End Sub
    Public Sub PopulateGraph(ByVal dtAgeVolume As DataTable)
        Dim drNew As DataRow
        Dim dtPreview As New DataTable("tblAgeVolume")
        dtPreview.Columns.Add(GetStringResource("Age"), Type.GetType("System.Int16"))
        dtPreview.Columns.Add(GetStringResource("Volume"), Type.GetType("System.Single"))
        Dim dr As DataRow
        For Each dr In dtAgeVolume.Rows
            drNew = dtPreview.NewRow
            ' CShort throws on DBNull or on ages outside the Int16 range, so a bad row stops the
            ' whole population.
            drNew.Item(GetStringResource("Age")) = CShort(dr.Item("Age"))
            drNew.Item(GetStringResource("Volume")) = CSng(dr.Item("Volume"))
            dtPreview.Rows.Add(drNew)
        Next
        Preparechart()
        ' This adds the zero row before the DataSource assignment, so the bound chart includes
        ' that row.
        FormatXAxis(chPreview, dtPreview, 0)
        chPreview.AxisY.LabelsFormat.Format = CType(1, AxisFormat)
        chPreview.DataSource = dtPreview
    End Sub


End Class
