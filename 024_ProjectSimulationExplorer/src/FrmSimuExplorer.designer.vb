Option Strict Off
Option Explicit On 
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSimuExplorer
#Region "Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmSimuExplorer))
        Me.trvSim = New System.Windows.Forms.TreeView
        Me.simImages = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ContainerControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContainerControl1
        '
        Me.ContainerControl1.Controls.Add(Me.trvSim)
        Me.ContainerControl1.DockPadding.All = 8
        Me.ContainerControl1.Name = "ContainerControl1"
        Me.ContainerControl1.Size = CType(resources.GetObject("ContainerControl1.Size"), System.Drawing.Size)
        '
        'conMenu
        '
        Me.conMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem3})
        '
        'trvSim
        '
        Me.trvSim.AccessibleDescription = resources.GetString("trvSim.AccessibleDescription")
        Me.trvSim.AccessibleName = resources.GetString("trvSim.AccessibleName")
        Me.trvSim.Anchor = CType(resources.GetObject("trvSim.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.trvSim.BackgroundImage = CType(resources.GetObject("trvSim.BackgroundImage"), System.Drawing.Image)
        Me.trvSim.Dock = CType(resources.GetObject("trvSim.Dock"), System.Windows.Forms.DockStyle)
        Me.trvSim.Enabled = CType(resources.GetObject("trvSim.Enabled"), Boolean)
        Me.trvSim.Font = CType(resources.GetObject("trvSim.Font"), System.Drawing.Font)
        Me.HelpProvider1.SetHelpKeyword(Me.trvSim, resources.GetString("trvSim.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.trvSim, CType(resources.GetObject("trvSim.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.trvSim, resources.GetString("trvSim.HelpString"))
        Me.trvSim.ImageIndex = CType(resources.GetObject("trvSim.ImageIndex"), Integer)
        Me.trvSim.ImageList = Me.simImages
        Me.trvSim.ImeMode = CType(resources.GetObject("trvSim.ImeMode"), System.Windows.Forms.ImeMode)
        Me.trvSim.Indent = CType(resources.GetObject("trvSim.Indent"), Integer)
        Me.trvSim.ItemHeight = CType(resources.GetObject("trvSim.ItemHeight"), Integer)
        Me.trvSim.Location = CType(resources.GetObject("trvSim.Location"), System.Drawing.Point)
        Me.trvSim.Name = "trvSim"
        Me.trvSim.RightToLeft = CType(resources.GetObject("trvSim.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.trvSim.SelectedImageIndex = CType(resources.GetObject("trvSim.SelectedImageIndex"), Integer)
        Me.HelpProvider1.SetShowHelp(Me.trvSim, CType(resources.GetObject("trvSim.ShowHelp"), Boolean))
        Me.trvSim.Size = CType(resources.GetObject("trvSim.Size"), System.Drawing.Size)
        Me.trvSim.TabIndex = CType(resources.GetObject("trvSim.TabIndex"), Integer)
        Me.trvSim.Text = resources.GetString("trvSim.Text")
        Me.trvSim.Visible = CType(resources.GetObject("trvSim.Visible"), Boolean)
        '
        'simImages
        '
        Me.simImages.ImageSize = CType(resources.GetObject("simImages.ImageSize"), System.Drawing.Size)
        Me.simImages.ImageStream = CType(resources.GetObject("simImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.simImages.TransparentColor = System.Drawing.Color.Transparent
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
        'MenuItem3
        '
        Me.MenuItem3.Enabled = CType(resources.GetObject("MenuItem3.Enabled"), Boolean)
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Shortcut = CType(resources.GetObject("MenuItem3.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem3.ShowShortcut = CType(resources.GetObject("MenuItem3.ShowShortcut"), Boolean)
        Me.MenuItem3.Text = resources.GetString("MenuItem3.Text")
        Me.MenuItem3.Visible = CType(resources.GetObject("MenuItem3.Visible"), Boolean)
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = resources.GetString("HelpProvider1.HelpNamespace")
        '
        'FrmSimuExplorer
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
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Name = "FrmSimuExplorer"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
        Me.ContainerControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

    Friend WithEvents trvSim As System.Windows.Forms.TreeView
    Protected WithEvents simImages As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
