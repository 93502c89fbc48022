Partial Class ucEcosystemTransfers
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grbTop As System.Windows.Forms.GroupBox
    Friend WithEvents clbTop As System.Windows.Forms.CheckedListBox
    Friend WithEvents grbBottomLeft As System.Windows.Forms.GroupBox
    Friend WithEvents clbBottomLeft As System.Windows.Forms.CheckedListBox
    Friend WithEvents grbBottomRight As System.Windows.Forms.GroupBox
    Friend WithEvents clbBottomRight As System.Windows.Forms.CheckedListBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucEcosystemTransfers))
        Me.grbTop = New System.Windows.Forms.GroupBox()
        Me.clbTop = New System.Windows.Forms.CheckedListBox()
        Me.grbBottomLeft = New System.Windows.Forms.GroupBox()
        Me.clbBottomLeft = New System.Windows.Forms.CheckedListBox()
        Me.grbBottomRight = New System.Windows.Forms.GroupBox()
        Me.clbBottomRight = New System.Windows.Forms.CheckedListBox()
        Me.ttQDescription = New System.Windows.Forms.ToolTip(Me.components)
        Me.grbTop.SuspendLayout()
        Me.grbBottomLeft.SuspendLayout()
        Me.grbBottomRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbTop
        '
        resources.ApplyResources(Me.grbTop, "grbTop")
        Me.grbTop.Controls.Add(Me.clbTop)
        Me.grbTop.Name = "grbTop"
        Me.grbTop.TabStop = False
        Me.ttQDescription.SetToolTip(Me.grbTop, resources.GetString("grbTop.ToolTip"))
        '
        'clbTop
        '
        resources.ApplyResources(Me.clbTop, "clbTop")
        Me.clbTop.CheckOnClick = True
        Me.clbTop.Name = "clbTop"
        Me.ttQDescription.SetToolTip(Me.clbTop, resources.GetString("clbTop.ToolTip"))
        '
        'grbBottomLeft
        '
        resources.ApplyResources(Me.grbBottomLeft, "grbBottomLeft")
        Me.grbBottomLeft.Controls.Add(Me.clbBottomLeft)
        Me.grbBottomLeft.Name = "grbBottomLeft"
        Me.grbBottomLeft.TabStop = False
        Me.ttQDescription.SetToolTip(Me.grbBottomLeft, resources.GetString("grbBottomLeft.ToolTip"))
        '
        'clbBottomLeft
        '
        resources.ApplyResources(Me.clbBottomLeft, "clbBottomLeft")
        Me.clbBottomLeft.CheckOnClick = True
        Me.clbBottomLeft.Name = "clbBottomLeft"
        Me.ttQDescription.SetToolTip(Me.clbBottomLeft, resources.GetString("clbBottomLeft.ToolTip"))
        '
        'grbBottomRight
        '
        resources.ApplyResources(Me.grbBottomRight, "grbBottomRight")
        Me.grbBottomRight.Controls.Add(Me.clbBottomRight)
        Me.grbBottomRight.Name = "grbBottomRight"
        Me.grbBottomRight.TabStop = False
        Me.ttQDescription.SetToolTip(Me.grbBottomRight, resources.GetString("grbBottomRight.ToolTip"))
        '
        'clbBottomRight
        '
        resources.ApplyResources(Me.clbBottomRight, "clbBottomRight")
        Me.clbBottomRight.CheckOnClick = True
        Me.clbBottomRight.Name = "clbBottomRight"
        Me.ttQDescription.SetToolTip(Me.clbBottomRight, resources.GetString("clbBottomRight.ToolTip"))
        '
        'ucEcosystemTransfers
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.grbTop)
        Me.Controls.Add(Me.grbBottomLeft)
        Me.Controls.Add(Me.grbBottomRight)
        Me.Name = "ucEcosystemTransfers"
        Me.ttQDescription.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.grbTop.ResumeLayout(False)
        Me.grbBottomLeft.ResumeLayout(False)
        Me.grbBottomRight.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ttQDescription As System.Windows.Forms.ToolTip

End Class
