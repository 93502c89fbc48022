Option Strict Off
Option Explicit On
Partial Class ProgressForm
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
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgressBarTitle As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ProgressForm))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblProgressBarTitle = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.AccessibleDescription = resources.GetString("ProgressBar1.AccessibleDescription")
        Me.ProgressBar1.AccessibleName = resources.GetString("ProgressBar1.AccessibleName")
        Me.ProgressBar1.Anchor = CType(resources.GetObject("ProgressBar1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.BackgroundImage = CType(resources.GetObject("ProgressBar1.BackgroundImage"), System.Drawing.Image)
        Me.ProgressBar1.Dock = CType(resources.GetObject("ProgressBar1.Dock"), System.Windows.Forms.DockStyle)
        Me.ProgressBar1.Enabled = CType(resources.GetObject("ProgressBar1.Enabled"), Boolean)
        Me.ProgressBar1.Font = CType(resources.GetObject("ProgressBar1.Font"), System.Drawing.Font)
        Me.ProgressBar1.ImeMode = CType(resources.GetObject("ProgressBar1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ProgressBar1.Location = CType(resources.GetObject("ProgressBar1.Location"), System.Drawing.Point)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.RightToLeft = CType(resources.GetObject("ProgressBar1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ProgressBar1.Size = CType(resources.GetObject("ProgressBar1.Size"), System.Drawing.Size)
        Me.ProgressBar1.TabIndex = CType(resources.GetObject("ProgressBar1.TabIndex"), Integer)
        Me.ProgressBar1.Text = resources.GetString("ProgressBar1.Text")
        Me.ProgressBar1.Visible = CType(resources.GetObject("ProgressBar1.Visible"), Boolean)
        '
        'lblProgressBarTitle
        '
        Me.lblProgressBarTitle.AccessibleDescription = resources.GetString("lblProgressBarTitle.AccessibleDescription")
        Me.lblProgressBarTitle.AccessibleName = resources.GetString("lblProgressBarTitle.AccessibleName")
        Me.lblProgressBarTitle.Anchor = CType(resources.GetObject("lblProgressBarTitle.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lblProgressBarTitle.AutoSize = CType(resources.GetObject("lblProgressBarTitle.AutoSize"), Boolean)
        Me.lblProgressBarTitle.Dock = CType(resources.GetObject("lblProgressBarTitle.Dock"), System.Windows.Forms.DockStyle)
        Me.lblProgressBarTitle.Enabled = CType(resources.GetObject("lblProgressBarTitle.Enabled"), Boolean)
        Me.lblProgressBarTitle.Font = CType(resources.GetObject("lblProgressBarTitle.Font"), System.Drawing.Font)
        Me.lblProgressBarTitle.Image = CType(resources.GetObject("lblProgressBarTitle.Image"), System.Drawing.Image)
        Me.lblProgressBarTitle.ImageAlign = CType(resources.GetObject("lblProgressBarTitle.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lblProgressBarTitle.ImageIndex = CType(resources.GetObject("lblProgressBarTitle.ImageIndex"), Integer)
        Me.lblProgressBarTitle.ImeMode = CType(resources.GetObject("lblProgressBarTitle.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lblProgressBarTitle.Location = CType(resources.GetObject("lblProgressBarTitle.Location"), System.Drawing.Point)
        Me.lblProgressBarTitle.Name = "lblProgressBarTitle"
        Me.lblProgressBarTitle.RightToLeft = CType(resources.GetObject("lblProgressBarTitle.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lblProgressBarTitle.Size = CType(resources.GetObject("lblProgressBarTitle.Size"), System.Drawing.Size)
        Me.lblProgressBarTitle.TabIndex = CType(resources.GetObject("lblProgressBarTitle.TabIndex"), Integer)
        Me.lblProgressBarTitle.Text = resources.GetString("lblProgressBarTitle.Text")
        Me.lblProgressBarTitle.TextAlign = CType(resources.GetObject("lblProgressBarTitle.TextAlign"), System.Drawing.ContentAlignment)
        Me.lblProgressBarTitle.Visible = CType(resources.GetObject("lblProgressBarTitle.Visible"), Boolean)
        '
        'ProgressForm
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.lblProgressBarTitle)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "ProgressForm"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.ResumeLayout(False)

    End Sub

End Class
