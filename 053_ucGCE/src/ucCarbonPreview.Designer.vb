Option Strict On
Option Explicit On 

Partial Class ucCarbonPreview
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
    Friend WithEvents lblNoData As System.Windows.Forms.Label
    Friend WithEvents chPreview As SoftwareFX.ChartFX.Chart

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ucCarbonPreview))
        Me.lblNoData = New System.Windows.Forms.Label
        Me.chPreview = New SoftwareFX.ChartFX.Chart
        Me.SuspendLayout()
        '
        'lblNoData
        '
        Me.lblNoData.AccessibleDescription = resources.GetString("lblNoData.AccessibleDescription")
        Me.lblNoData.AccessibleName = resources.GetString("lblNoData.AccessibleName")
        Me.lblNoData.Anchor = CType(resources.GetObject("lblNoData.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblNoData.AutoSize = CType(resources.GetObject("lblNoData.AutoSize"), Boolean)
        Me.lblNoData.Dock = CType(resources.GetObject("lblNoData.Dock"), System.Windows.Forms.DockStyle)
        Me.lblNoData.Enabled = CType(resources.GetObject("lblNoData.Enabled"), Boolean)
        Me.lblNoData.Font = CType(resources.GetObject("lblNoData.Font"), System.Drawing.Font)
        Me.lblNoData.Image = CType(resources.GetObject("lblNoData.Image"), System.Drawing.Image)
        Me.lblNoData.ImageAlign = CType(resources.GetObject("lblNoData.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblNoData.ImageIndex = CType(resources.GetObject("lblNoData.ImageIndex"), Integer)
        Me.lblNoData.ImeMode = CType(resources.GetObject("lblNoData.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblNoData.Location = CType(resources.GetObject("lblNoData.Location"), System.Drawing.Point)
        Me.lblNoData.Name = "lblNoData"
        Me.lblNoData.RightToLeft = CType(resources.GetObject("lblNoData.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblNoData.Size = CType(resources.GetObject("lblNoData.Size"), System.Drawing.Size)
        Me.lblNoData.TabIndex = CType(resources.GetObject("lblNoData.TabIndex"), Integer)
        Me.lblNoData.Text = resources.GetString("lblNoData.Text")
        Me.lblNoData.TextAlign = CType(resources.GetObject("lblNoData.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblNoData.Visible = CType(resources.GetObject("lblNoData.Visible"), Boolean)
        '
        'chPreview
        '
        Me.chPreview.AccessibleDescription = resources.GetString("chPreview.AccessibleDescription")
        Me.chPreview.AccessibleName = resources.GetString("chPreview.AccessibleName")
        Me.chPreview.Anchor = CType(resources.GetObject("chPreview.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chPreview.AutoScroll = CType(resources.GetObject("chPreview.AutoScroll"), Boolean)
        Me.chPreview.AutoScrollMargin = CType(resources.GetObject("chPreview.AutoScrollMargin"), System.Drawing.Size)
        Me.chPreview.AutoScrollMinSize = CType(resources.GetObject("chPreview.AutoScrollMinSize"), System.Drawing.Size)
        Me.chPreview.AxisX.LabelsFormat.Format = SoftwareFX.ChartFX.AxisFormat.Date
        Me.chPreview.DesignTimeData = "C:\Program Files\ChartFX for .NET 6.2\Wizard\NormalStacked.txt"
        Me.chPreview.Dock = CType(resources.GetObject("chPreview.Dock"), System.Windows.Forms.DockStyle)
        Me.chPreview.Enabled = CType(resources.GetObject("chPreview.Enabled"), Boolean)
        Me.chPreview.Font = CType(resources.GetObject("chPreview.Font"), System.Drawing.Font)
        Me.chPreview.ImeMode = CType(resources.GetObject("chPreview.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chPreview.Location = CType(resources.GetObject("chPreview.Location"), System.Drawing.Point)
        Me.chPreview.Name = "chPreview"
        Me.chPreview.NSeries = 3
        Me.chPreview.NValues = 7
        Me.chPreview.RightToLeft = CType(resources.GetObject("chPreview.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chPreview.Size = CType(resources.GetObject("chPreview.Size"), System.Drawing.Size)
        Me.chPreview.TabIndex = CType(resources.GetObject("chPreview.TabIndex"), Integer)
        Me.chPreview.Visible = CType(resources.GetObject("chPreview.Visible"), Boolean)
        '
        'ucCarbonPreview
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.chPreview)
        Me.Controls.Add(Me.lblNoData)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Name = "ucCarbonPreview"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
        Me.ResumeLayout(False)

    End Sub

End Class
