Partial Public Class ucInventoryGraph
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents chart As SoftwareFX.ChartFX.Chart
    Friend WithEvents pnlFilters As System.Windows.Forms.Panel
    Friend WithEvents pnlGraph As System.Windows.Forms.Panel
    Friend WithEvents lblToBeRemoved As System.Windows.Forms.Label
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblFailedToGraph As System.Windows.Forms.Label

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucInventoryGraph))
        Dim ImageBorder1 As SoftwareFX.ChartFX.Borders.ImageBorder = New SoftwareFX.ChartFX.Borders.ImageBorder(SoftwareFX.ChartFX.Borders.ImageBorderType.MapLeaf)
        Dim TitleDockable1 As SoftwareFX.ChartFX.TitleDockable = New SoftwareFX.ChartFX.TitleDockable
        Me.chart = New SoftwareFX.ChartFX.Chart
        Me.pnlFilters = New System.Windows.Forms.Panel
        Me.lblToBeRemoved = New System.Windows.Forms.Label
        Me.pnlGraph = New System.Windows.Forms.Panel
        Me.lblFailedToGraph = New System.Windows.Forms.Label
        Me.pnlFilters.SuspendLayout()
        Me.SuspendLayout()
        '
        'chart
        '
        Me.chart.AccessibleDescription = Nothing
        Me.chart.AccessibleName = Nothing
        resources.ApplyResources(Me.chart, "chart")
        ImageBorder1.Color = System.Drawing.Color.Transparent
        ImageBorder1.Type = SoftwareFX.ChartFX.Borders.ImageBorderType.MapLeaf
        Me.chart.BorderObject = ImageBorder1
        Me.chart.Font = Nothing
        Me.chart.Name = "chart"
        Me.chart.NSeries = 0
        Me.chart.NValues = 0
        Me.chart.Stacked = SoftwareFX.ChartFX.Stacked.Normal
        Me.chart.Titles.AddRange(New SoftwareFX.ChartFX.TitleDockable() {TitleDockable1})
        '
        'pnlFilters
        '
        Me.pnlFilters.AccessibleDescription = Nothing
        Me.pnlFilters.AccessibleName = Nothing
        resources.ApplyResources(Me.pnlFilters, "pnlFilters")
        Me.pnlFilters.BackgroundImage = Nothing
        Me.pnlFilters.Controls.Add(Me.lblToBeRemoved)
        Me.pnlFilters.Font = Nothing
        Me.pnlFilters.Name = "pnlFilters"
        '
        'lblToBeRemoved
        '
        Me.lblToBeRemoved.AccessibleDescription = Nothing
        Me.lblToBeRemoved.AccessibleName = Nothing
        resources.ApplyResources(Me.lblToBeRemoved, "lblToBeRemoved")
        Me.lblToBeRemoved.Name = "lblToBeRemoved"
        '
        'pnlGraph
        '
        Me.pnlGraph.AccessibleDescription = Nothing
        Me.pnlGraph.AccessibleName = Nothing
        resources.ApplyResources(Me.pnlGraph, "pnlGraph")
        Me.pnlGraph.BackgroundImage = Nothing
        Me.pnlGraph.Font = Nothing
        Me.pnlGraph.Name = "pnlGraph"
        '
        'lblFailedToGraph
        '
        Me.lblFailedToGraph.AccessibleDescription = Nothing
        Me.lblFailedToGraph.AccessibleName = Nothing
        resources.ApplyResources(Me.lblFailedToGraph, "lblFailedToGraph")
        Me.lblFailedToGraph.ForeColor = System.Drawing.Color.Red
        Me.lblFailedToGraph.Name = "lblFailedToGraph"
        '
        'ucInventoryGraph
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.pnlFilters)
        Me.Controls.Add(Me.lblFailedToGraph)
        Me.Controls.Add(Me.pnlGraph)
        Me.Font = Nothing
        Me.Name = "ucInventoryGraph"
        Me.pnlFilters.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
