<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDisturbanceAssumptionSummaryGraph
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlForGraph As System.Windows.Forms.Panel
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents chartAreaToDisturb As SoftwareFX.ChartFX.Chart = New SoftwareFX.ChartFX.Chart

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ucDisturbanceAssumptionSummaryGraph))
        Dim ImageBorder1 As SoftwareFX.ChartFX.Borders.ImageBorder = New SoftwareFX.ChartFX.Borders.ImageBorder(SoftwareFX.ChartFX.Borders.ImageBorderType.Metal)
        Dim TitleDockable3 As SoftwareFX.ChartFX.TitleDockable = New SoftwareFX.ChartFX.TitleDockable
        Me.pnlForGraph = New System.Windows.Forms.Panel
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        chartAreaToDisturb = New SoftwareFX.ChartFX.Chart
        Me.pnlForGraph.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForGraph
        '
        Me.pnlForGraph.AccessibleDescription = resources.GetString("pnlForGraph.AccessibleDescription")
        Me.pnlForGraph.AccessibleName = resources.GetString("pnlForGraph.AccessibleName")
        Me.pnlForGraph.Anchor = CType(resources.GetObject("pnlForGraph.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.pnlForGraph.AutoScroll = CType(resources.GetObject("pnlForGraph.AutoScroll"), Boolean)
        Me.pnlForGraph.AutoScrollMargin = CType(resources.GetObject("pnlForGraph.AutoScrollMargin"), System.Drawing.Size)
        Me.pnlForGraph.AutoScrollMinSize = CType(resources.GetObject("pnlForGraph.AutoScrollMinSize"), System.Drawing.Size)
        Me.pnlForGraph.BackgroundImage = CType(resources.GetObject("pnlForGraph.BackgroundImage"), System.Drawing.Image)
        Me.pnlForGraph.Controls.Add(chartAreaToDisturb)
        Me.pnlForGraph.Dock = CType(resources.GetObject("pnlForGraph.Dock"), System.Windows.Forms.DockStyle)
        Me.pnlForGraph.Enabled = CType(resources.GetObject("pnlForGraph.Enabled"), Boolean)
        Me.pnlForGraph.Font = CType(resources.GetObject("pnlForGraph.Font"), System.Drawing.Font)
        Me.pnlForGraph.ImeMode = CType(resources.GetObject("pnlForGraph.ImeMode"), System.Windows.Forms.ImeMode)
        Me.pnlForGraph.Location = CType(resources.GetObject("pnlForGraph.Location"), System.Drawing.Point)
        Me.pnlForGraph.Name = "pnlForGraph"
        Me.pnlForGraph.RightToLeft = CType(resources.GetObject("pnlForGraph.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.pnlForGraph.Size = CType(resources.GetObject("pnlForGraph.Size"), System.Drawing.Size)
        Me.pnlForGraph.TabIndex = CType(resources.GetObject("pnlForGraph.TabIndex"), Integer)
        Me.pnlForGraph.Text = resources.GetString("pnlForGraph.Text")
        Me.pnlForGraph.Visible = CType(resources.GetObject("pnlForGraph.Visible"), Boolean)
        '
        'chartAreaToDisturb
        '
        chartAreaToDisturb.AccessibleDescription = resources.GetString("chartAreaToDisturb.AccessibleDescription")
        chartAreaToDisturb.AccessibleName = resources.GetString("chartAreaToDisturb.AccessibleName")
        chartAreaToDisturb.Anchor = CType(resources.GetObject("chartAreaToDisturb.Anchor"), System.Windows.Forms.AnchorStyles)
        chartAreaToDisturb.AutoScroll = CType(resources.GetObject("chartAreaToDisturb.AutoScroll"), Boolean)
        chartAreaToDisturb.AutoScrollMargin = CType(resources.GetObject("chartAreaToDisturb.AutoScrollMargin"), System.Drawing.Size)
        chartAreaToDisturb.AutoScrollMinSize = CType(resources.GetObject("chartAreaToDisturb.AutoScrollMinSize"), System.Drawing.Size)
        ImageBorder1.Color = System.Drawing.Color.Transparent
        ImageBorder1.Type = SoftwareFX.ChartFX.Borders.ImageBorderType.Metal
        chartAreaToDisturb.BorderObject = ImageBorder1
        chartAreaToDisturb.Dock = CType(resources.GetObject("chartAreaToDisturb.Dock"), System.Windows.Forms.DockStyle)
        chartAreaToDisturb.Enabled = CType(resources.GetObject("chartAreaToDisturb.Enabled"), Boolean)
        chartAreaToDisturb.Font = CType(resources.GetObject("chartAreaToDisturb.Font"), System.Drawing.Font)
        chartAreaToDisturb.ImeMode = CType(resources.GetObject("chartAreaToDisturb.ImeMode"), System.Windows.Forms.ImeMode)
        chartAreaToDisturb.Location = CType(resources.GetObject("chartAreaToDisturb.Location"), System.Drawing.Point)
        chartAreaToDisturb.Name = "chartAreaToDisturb"
        chartAreaToDisturb.NSeries = 3
        chartAreaToDisturb.NValues = 7
        chartAreaToDisturb.Palette = "ChartFX5.ChartFX5"
        chartAreaToDisturb.RightToLeft = CType(resources.GetObject("chartAreaToDisturb.RightToLeft"), System.Windows.Forms.RightToLeft)
        chartAreaToDisturb.Size = CType(resources.GetObject("chartAreaToDisturb.Size"), System.Drawing.Size)
        chartAreaToDisturb.Stacked = SoftwareFX.ChartFX.Stacked.Normal
        chartAreaToDisturb.TabIndex = CType(resources.GetObject("chartAreaToDisturb.TabIndex"), Integer)
        chartAreaToDisturb.Titles.AddRange(New SoftwareFX.ChartFX.TitleDockable() {TitleDockable3})
        chartAreaToDisturb.Visible = CType(resources.GetObject("chartAreaToDisturb.Visible"), Boolean)
        '
        'ucDisturbanceAssumptionSummaryGraph
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.pnlForGraph)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Name = "ucDisturbanceAssumptionSummaryGraph"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
        Me.pnlForGraph.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
