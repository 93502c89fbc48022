Partial Public Class FrmProjExplorer

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents trvPro As System.Windows.Forms.TreeView
    Protected WithEvents projImages As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCollapse As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmProjExplorer))
        Me.trvPro = New System.Windows.Forms.TreeView
        Me.projImages = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuCollapse = New System.Windows.Forms.MenuItem
        Me.ContainerControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContainerControl1
        '
        Me.ContainerControl1.Controls.Add(Me.trvPro)
        Me.ContainerControl1.DockPadding.All = 8
        Me.ContainerControl1.Name = "ContainerControl1"
        Me.ContainerControl1.Size = CType(resources.GetObject("ContainerControl1.Size"), System.Drawing.Size)
        Me.ContainerControl1.Text = resources.GetString("ContainerControl1.Text")
        '
        'conMenu
        '
        Me.conMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.mnuCollapse})
        '
        'trvPro
        '
        Me.trvPro.AccessibleDescription = resources.GetString("trvPro.AccessibleDescription")
        Me.trvPro.AccessibleName = resources.GetString("trvPro.AccessibleName")
        Me.trvPro.Anchor = CType(resources.GetObject("trvPro.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.trvPro.BackgroundImage = CType(resources.GetObject("trvPro.BackgroundImage"), System.Drawing.Image)
        Me.trvPro.Dock = CType(resources.GetObject("trvPro.Dock"), System.Windows.Forms.DockStyle)
        Me.trvPro.Enabled = CType(resources.GetObject("trvPro.Enabled"), Boolean)
        Me.trvPro.Font = CType(resources.GetObject("trvPro.Font"), System.Drawing.Font)
        Me.trvPro.ImageIndex = CType(resources.GetObject("trvPro.ImageIndex"), Integer)
        Me.trvPro.ImageList = Me.projImages
        Me.trvPro.ImeMode = CType(resources.GetObject("trvPro.ImeMode"), System.Windows.Forms.ImeMode)
        Me.trvPro.Indent = CType(resources.GetObject("trvPro.Indent"), Integer)
        Me.trvPro.ItemHeight = CType(resources.GetObject("trvPro.ItemHeight"), Integer)
        Me.trvPro.Location = CType(resources.GetObject("trvPro.Location"), System.Drawing.Point)
        Me.trvPro.Name = "trvPro"
        Me.trvPro.RightToLeft = CType(resources.GetObject("trvPro.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.trvPro.SelectedImageIndex = CType(resources.GetObject("trvPro.SelectedImageIndex"), Integer)
        Me.trvPro.Size = CType(resources.GetObject("trvPro.Size"), System.Drawing.Size)
        Me.trvPro.TabIndex = CType(resources.GetObject("trvPro.TabIndex"), Integer)
        Me.trvPro.Text = resources.GetString("trvPro.Text")
        Me.trvPro.Visible = CType(resources.GetObject("trvPro.Visible"), Boolean)
        '
        'projImages
        '
        Me.projImages.ImageSize = CType(resources.GetObject("projImages.ImageSize"), System.Drawing.Size)
        Me.projImages.ImageStream = CType(resources.GetObject("projImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.projImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'MenuItem2
        '
        Me.MenuItem2.Enabled = CType(resources.GetObject("MenuItem2.Enabled"), Boolean)
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Shortcut = CType(resources.GetObject("MenuItem2.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem2.ShowShortcut = CType(resources.GetObject("MenuItem2.ShowShortcut"), Boolean)
        Me.MenuItem2.Text = resources.GetString("MenuItem2.Text")
        Me.MenuItem2.Visible = CType(resources.GetObject("MenuItem2.Visible"), Boolean)
        '
        'mnuCollapse
        '
        Me.mnuCollapse.Enabled = CType(resources.GetObject("mnuCollapse.Enabled"), Boolean)
        Me.mnuCollapse.Index = 1
        Me.mnuCollapse.Shortcut = CType(resources.GetObject("mnuCollapse.Shortcut"), System.Windows.Forms.Shortcut)
        Me.mnuCollapse.ShowShortcut = CType(resources.GetObject("mnuCollapse.ShowShortcut"), Boolean)
        Me.mnuCollapse.Text = resources.GetString("mnuCollapse.Text")
        Me.mnuCollapse.Visible = CType(resources.GetObject("mnuCollapse.Visible"), Boolean)
        '
        'FrmProjExplorer
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ContextMenu = Me.conMenu
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Name = "FrmProjExplorer"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
        Me.ContainerControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
