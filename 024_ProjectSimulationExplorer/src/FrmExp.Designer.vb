Partial Public Class FrmExp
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected WithEvents conMenu As System.Windows.Forms.ContextMenu

    Protected WithEvents ContainerControl1 As System.Windows.Forms.ContainerControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmExp))
        Me.conMenu = New System.Windows.Forms.ContextMenu()
        Me.ContainerControl1 = New System.Windows.Forms.ContainerControl()
        Me.SuspendLayout()
        '
        'conMenu
        '
        Me.conMenu.RightToLeft = CType(resources.GetObject("conMenu.RightToLeft"), System.Windows.Forms.RightToLeft)
        '
        'ContainerControl1
        '
        Me.ContainerControl1.AccessibleDescription = resources.GetString("ContainerControl1.AccessibleDescription")
        Me.ContainerControl1.AccessibleName = resources.GetString("ContainerControl1.AccessibleName")
        Me.ContainerControl1.Anchor = CType(resources.GetObject("ContainerControl1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ContainerControl1.AutoScroll = CType(resources.GetObject("ContainerControl1.AutoScroll"), Boolean)
        Me.ContainerControl1.AutoScrollMargin = CType(resources.GetObject("ContainerControl1.AutoScrollMargin"), System.Drawing.Size)
        Me.ContainerControl1.AutoScrollMinSize = CType(resources.GetObject("ContainerControl1.AutoScrollMinSize"), System.Drawing.Size)
        Me.ContainerControl1.BackgroundImage = CType(resources.GetObject("ContainerControl1.BackgroundImage"), System.Drawing.Image)
        Me.ContainerControl1.Dock = CType(resources.GetObject("ContainerControl1.Dock"), System.Windows.Forms.DockStyle)
        Me.ContainerControl1.DockPadding.All = 8
        Me.ContainerControl1.Enabled = CType(resources.GetObject("ContainerControl1.Enabled"), Boolean)
        Me.ContainerControl1.Font = CType(resources.GetObject("ContainerControl1.Font"), System.Drawing.Font)
        Me.ContainerControl1.ImeMode = CType(resources.GetObject("ContainerControl1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ContainerControl1.Location = CType(resources.GetObject("ContainerControl1.Location"), System.Drawing.Point)
        Me.ContainerControl1.Name = "ContainerControl1"
        Me.ContainerControl1.RightToLeft = CType(resources.GetObject("ContainerControl1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ContainerControl1.Size = CType(resources.GetObject("ContainerControl1.Size"), System.Drawing.Size)
        Me.ContainerControl1.TabIndex = CType(resources.GetObject("ContainerControl1.TabIndex"), Integer)
        Me.ContainerControl1.Text = resources.GetString("ContainerControl1.Text")
        Me.ContainerControl1.Visible = CType(resources.GetObject("ContainerControl1.Visible"), Boolean)
        '
        'FrmExp
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.ContainerControl1)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Name = "FrmExp"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
        Me.ResumeLayout(False)

    End Sub

End Class
