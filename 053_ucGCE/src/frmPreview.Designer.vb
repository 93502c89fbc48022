Partial Class frmPreview
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents pnlPreview As System.Windows.Forms.Panel

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPreview))
        Me.pnlPreview = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'pnlPreview
        '
        Me.pnlPreview.AccessibleDescription = resources.GetString("pnlPreview.AccessibleDescription")
        Me.pnlPreview.AccessibleName = resources.GetString("pnlPreview.AccessibleName")
        Me.pnlPreview.Anchor = CType(resources.GetObject("pnlPreview.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.pnlPreview.AutoScroll = CType(resources.GetObject("pnlPreview.AutoScroll"), Boolean)
        Me.pnlPreview.AutoScrollMargin = CType(resources.GetObject("pnlPreview.AutoScrollMargin"), System.Drawing.Size)
        Me.pnlPreview.AutoScrollMinSize = CType(resources.GetObject("pnlPreview.AutoScrollMinSize"), System.Drawing.Size)
        Me.pnlPreview.BackgroundImage = CType(resources.GetObject("pnlPreview.BackgroundImage"), System.Drawing.Image)
        Me.pnlPreview.Dock = CType(resources.GetObject("pnlPreview.Dock"), System.Windows.Forms.DockStyle)
        Me.pnlPreview.Enabled = CType(resources.GetObject("pnlPreview.Enabled"), Boolean)
        Me.pnlPreview.Font = CType(resources.GetObject("pnlPreview.Font"), System.Drawing.Font)
        Me.pnlPreview.ImeMode = CType(resources.GetObject("pnlPreview.ImeMode"), System.Windows.Forms.ImeMode)
        Me.pnlPreview.Location = CType(resources.GetObject("pnlPreview.Location"), System.Drawing.Point)
        Me.pnlPreview.Name = "pnlPreview"
        Me.pnlPreview.RightToLeft = CType(resources.GetObject("pnlPreview.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.pnlPreview.Size = CType(resources.GetObject("pnlPreview.Size"), System.Drawing.Size)
        Me.pnlPreview.TabIndex = CType(resources.GetObject("pnlPreview.TabIndex"), Integer)
        Me.pnlPreview.Text = resources.GetString("pnlPreview.Text")
        Me.pnlPreview.Visible = CType(resources.GetObject("pnlPreview.Visible"), Boolean)
        '
        'frmPreview
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.pnlPreview)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "frmPreview"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.ResumeLayout(False)

    End Sub
End Class
