Partial Class ucDistUnrealized
  Inherits System.Windows.Forms.UserControl
  'UserControl overrides dispose to clean up the component list.
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub
  Friend WithEvents clbOnlyTheLonly As System.Windows.Forms.CheckedListBox

  Friend WithEvents ttQDescription As System.Windows.Forms.ToolTip
  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer
  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ucDistUnrealized))
    Me.clbOnlyTheLonly = New System.Windows.Forms.CheckedListBox
    Me.ttQDescription = New System.Windows.Forms.ToolTip(Me.components)
    Me.SuspendLayout()
    '
    'clbOnlyTheLonly
    '
    Me.clbOnlyTheLonly.AccessibleDescription = resources.GetString("clbOnlyTheLonly.AccessibleDescription")
    Me.clbOnlyTheLonly.AccessibleName = resources.GetString("clbOnlyTheLonly.AccessibleName")
    Me.clbOnlyTheLonly.Anchor = CType(resources.GetObject("clbOnlyTheLonly.Anchor"), System.Windows.Forms.AnchorStyles)
    Me.clbOnlyTheLonly.BackgroundImage = CType(resources.GetObject("clbOnlyTheLonly.BackgroundImage"), System.Drawing.Image)
    Me.clbOnlyTheLonly.CheckOnClick = True
    Me.clbOnlyTheLonly.ColumnWidth = CType(resources.GetObject("clbOnlyTheLonly.ColumnWidth"), Integer)
    Me.clbOnlyTheLonly.Dock = CType(resources.GetObject("clbOnlyTheLonly.Dock"), System.Windows.Forms.DockStyle)
    Me.clbOnlyTheLonly.Enabled = CType(resources.GetObject("clbOnlyTheLonly.Enabled"), Boolean)
    Me.clbOnlyTheLonly.Font = CType(resources.GetObject("clbOnlyTheLonly.Font"), System.Drawing.Font)
    Me.clbOnlyTheLonly.HorizontalExtent = CType(resources.GetObject("clbOnlyTheLonly.HorizontalExtent"), Integer)
    Me.clbOnlyTheLonly.HorizontalScrollbar = CType(resources.GetObject("clbOnlyTheLonly.HorizontalScrollbar"), Boolean)
    Me.clbOnlyTheLonly.ImeMode = CType(resources.GetObject("clbOnlyTheLonly.ImeMode"), System.Windows.Forms.ImeMode)
    Me.clbOnlyTheLonly.IntegralHeight = CType(resources.GetObject("clbOnlyTheLonly.IntegralHeight"), Boolean)
    Me.clbOnlyTheLonly.Location = CType(resources.GetObject("clbOnlyTheLonly.Location"), System.Drawing.Point)
    Me.clbOnlyTheLonly.Name = "clbOnlyTheLonly"
    Me.clbOnlyTheLonly.RightToLeft = CType(resources.GetObject("clbOnlyTheLonly.RightToLeft"), System.Windows.Forms.RightToLeft)
    Me.clbOnlyTheLonly.ScrollAlwaysVisible = CType(resources.GetObject("clbOnlyTheLonly.ScrollAlwaysVisible"), Boolean)
    Me.clbOnlyTheLonly.Size = CType(resources.GetObject("clbOnlyTheLonly.Size"), System.Drawing.Size)
    Me.clbOnlyTheLonly.TabIndex = CType(resources.GetObject("clbOnlyTheLonly.TabIndex"), Integer)
    Me.ttQDescription.SetToolTip(Me.clbOnlyTheLonly, resources.GetString("clbOnlyTheLonly.ToolTip"))
    Me.clbOnlyTheLonly.Visible = CType(resources.GetObject("clbOnlyTheLonly.Visible"), Boolean)
    '
    'ucDistUnrealized
    '
    Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
    Me.AccessibleName = resources.GetString("$this.AccessibleName")
    Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
    Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
    Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
    Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
    Me.Controls.Add(Me.clbOnlyTheLonly)
    Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
    Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
    Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
    Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
    Me.Name = "ucDistUnrealized"
    Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
    Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
    Me.ttQDescription.SetToolTip(Me, resources.GetString("$this.ToolTip"))
    Me.ResumeLayout(False)

  End Sub
End Class
