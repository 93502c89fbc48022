Partial Public Class frmChartFX

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlToDisplay = New System.Windows.Forms.Panel
        Me.pnlExtendedGraph = New System.Windows.Forms.Panel
        Me.rdiGraph = New System.Windows.Forms.RadioButton
        Me.rdiGrid = New System.Windows.Forms.RadioButton
        Me.rdiReport = New System.Windows.Forms.RadioButton
        Me.chkDivideByArea = New System.Windows.Forms.CheckBox
        Me.llblExport = New System.Windows.Forms.LinkLabel
        Me.llblRefreshCache = New System.Windows.Forms.LinkLabel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.Splitter4 = New System.Windows.Forms.Splitter
        Me.Splitter5 = New System.Windows.Forms.Splitter
        Me.pnlMainContainer = New System.Windows.Forms.Panel
        Me.pnlChart = New System.Windows.Forms.Panel
        Me.chartNormal = New SoftwareFX.ChartFX.Chart
        Me.pnlChartPerHectare = New System.Windows.Forms.Panel
        Me.chartPerHectare = New SoftwareFX.ChartFX.Chart
        Me.pnlTableNormal = New System.Windows.Forms.Panel
        Me.dgrNormal = New System.Windows.Forms.DataGrid
        Me.pnlTablePerHectare = New System.Windows.Forms.Panel
        Me.dgrPerHectare = New System.Windows.Forms.DataGrid
        Me.pnlReportNormal = New System.Windows.Forms.Panel
        Me.reportNormal = New SoftwareFX.ChartFX.Chart
        Me.pnlReportPerHectare = New System.Windows.Forms.Panel
        Me.reportPerHectare = New SoftwareFX.ChartFX.Chart
        Me.pnlNoData = New System.Windows.Forms.Panel
        Me.lblNoData = New System.Windows.Forms.Label
        Me.pnlDifferentGraphTypes = New System.Windows.Forms.Panel
        Me.lblDifferentGraphType = New System.Windows.Forms.Label
        Me.pnlDifferentXAxisTypes = New System.Windows.Forms.Panel
        Me.lblDifferentXAxisTypes = New System.Windows.Forms.Label
        Me.pnlUnforseenError = New System.Windows.Forms.Panel
        Me.lblUnforseenError = New System.Windows.Forms.Label
        Me.cmnGraphOptions = New System.Windows.Forms.ContextMenu
        Me.ttOnFrmChartFX = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.dgrNormal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrPerHectare, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlExtendedGraph
        '
        Me.pnlExtendedGraph.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdiGraph, Me.rdiGrid, Me.rdiReport, Me.chkDivideByArea, Me.llblExport, Me.llblRefreshCache})
        Me.pnlExtendedGraph.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlExtendedGraph.Location = New System.Drawing.Point(0, 0)
        Me.pnlExtendedGraph.Name = "pnlExtendedGraph"
        Me.pnlExtendedGraph.Size = New System.Drawing.Size(640, 28)
        Me.rdiGraph.Checked = True
        Me.rdiGraph.Location = New System.Drawing.Point(6, 4)
        Me.rdiGraph.Name = "rdiGraph"
        Me.rdiGraph.Size = New System.Drawing.Size(64, 20)
        Me.rdiGraph.Text = "Graph"
        Me.rdiGrid.Location = New System.Drawing.Point(72, 4)
        Me.rdiGrid.Name = "rdiGrid"
        Me.rdiGrid.Size = New System.Drawing.Size(56, 20)
        Me.rdiGrid.Text = "Grid"
        Me.rdiReport.Location = New System.Drawing.Point(130, 4)
        Me.rdiReport.Name = "rdiReport"
        Me.rdiReport.Size = New System.Drawing.Size(64, 20)
        Me.rdiReport.Text = "Table"
        Me.chkDivideByArea.Location = New System.Drawing.Point(200, 4)
        Me.chkDivideByArea.Name = "chkDivideByArea"
        Me.chkDivideByArea.Size = New System.Drawing.Size(110, 20)
        Me.chkDivideByArea.Text = "Per hectare"
        Me.llblExport.Location = New System.Drawing.Point(316, 6)
        Me.llblExport.Name = "llblExport"
        Me.llblExport.Size = New System.Drawing.Size(56, 18)
        Me.llblExport.Text = "Export"
        Me.llblRefreshCache.Location = New System.Drawing.Point(378, 6)
        Me.llblRefreshCache.Name = "llblRefreshCache"
        Me.llblRefreshCache.Size = New System.Drawing.Size(100, 18)
        Me.llblRefreshCache.Text = "Refresh cache"
        Me.ttOnFrmChartFX.SetToolTip(Me.llblRefreshCache, "Read the results databases again on the next draw")
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(640, 3)
        '
        'content panels
        '
        Me.pnlChart.Controls.Add(Me.chartNormal)
        Me.pnlChart.Name = "pnlChart"
        Me.chartNormal.Name = "chartNormal"
        Me.pnlChartPerHectare.Controls.Add(Me.chartPerHectare)
        Me.pnlChartPerHectare.Controls.Add(Me.Splitter4)
        Me.pnlChartPerHectare.Name = "pnlChartPerHectare"
        Me.chartPerHectare.Name = "chartPerHectare"
        Me.pnlTableNormal.Controls.Add(Me.dgrNormal)
        Me.pnlTableNormal.Controls.Add(Me.Splitter2)
        Me.pnlTableNormal.Name = "pnlTableNormal"
        Me.dgrNormal.DataMember = ""
        Me.dgrNormal.Name = "dgrNormal"
        Me.dgrNormal.ReadOnly = True
        Me.pnlTablePerHectare.Controls.Add(Me.dgrPerHectare)
        Me.pnlTablePerHectare.Controls.Add(Me.Splitter5)
        Me.pnlTablePerHectare.Name = "pnlTablePerHectare"
        Me.dgrPerHectare.DataMember = ""
        Me.dgrPerHectare.Name = "dgrPerHectare"
        Me.dgrPerHectare.ReadOnly = True
        Me.pnlReportNormal.Controls.Add(Me.reportNormal)
        Me.pnlReportNormal.Controls.Add(Me.Splitter3)
        Me.pnlReportNormal.Name = "pnlReportNormal"
        Me.reportNormal.Name = "reportNormal"
        Me.reportNormal.DataEditor = True
        Me.pnlReportPerHectare.Controls.Add(Me.reportPerHectare)
        Me.pnlReportPerHectare.Name = "pnlReportPerHectare"
        Me.reportPerHectare.Name = "reportPerHectare"
        Me.reportPerHectare.DataEditor = True
        For Each splitter As System.Windows.Forms.Splitter In New System.Windows.Forms.Splitter() {Me.Splitter2, Me.Splitter3, Me.Splitter4, Me.Splitter5}
            splitter.Dock = System.Windows.Forms.DockStyle.Top
            splitter.Size = New System.Drawing.Size(640, 3)
        Next
        Me.pnlNoData.Controls.Add(Me.lblNoData)
        Me.pnlNoData.Name = "pnlNoData"
        Me.lblNoData.Name = "lblNoData"
        Me.lblNoData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.pnlDifferentGraphTypes.Controls.Add(Me.lblDifferentGraphType)
        Me.pnlDifferentGraphTypes.Name = "pnlDifferentGraphTypes"
        Me.lblDifferentGraphType.Name = "lblDifferentGraphType"
        Me.lblDifferentGraphType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.pnlDifferentXAxisTypes.Controls.Add(Me.lblDifferentXAxisTypes)
        Me.pnlDifferentXAxisTypes.Name = "pnlDifferentXAxisTypes"
        Me.lblDifferentXAxisTypes.Name = "lblDifferentXAxisTypes"
        Me.lblDifferentXAxisTypes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.pnlUnforseenError.Controls.Add(Me.lblUnforseenError)
        Me.pnlUnforseenError.Name = "pnlUnforseenError"
        Me.lblUnforseenError.Name = "lblUnforseenError"
        Me.lblUnforseenError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMainContainer
        '
        Me.pnlMainContainer.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlChart, Me.pnlChartPerHectare, Me.pnlTableNormal, Me.pnlTablePerHectare, Me.pnlReportNormal, Me.pnlReportPerHectare, Me.pnlNoData, Me.pnlDifferentGraphTypes, Me.pnlDifferentXAxisTypes, Me.pnlUnforseenError})
        Me.pnlMainContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMainContainer.Name = "pnlMainContainer"
        '
        'pnlToDisplay
        '
        Me.pnlToDisplay.Controls.Add(Me.pnlMainContainer)
        Me.pnlToDisplay.Controls.Add(Me.Splitter1)
        Me.pnlToDisplay.Controls.Add(Me.pnlExtendedGraph)
        Me.pnlToDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlToDisplay.Name = "pnlToDisplay"
        Me.pnlToDisplay.Size = New System.Drawing.Size(640, 480)
        '
        'frmChartFX
        '
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.pnlToDisplay)
        Me.Name = "frmChartFX"
        CType(Me.dgrNormal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrPerHectare, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
