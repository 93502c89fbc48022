Partial Class ucStockChanges
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents grbBottomLeft As System.Windows.Forms.GroupBox
    Friend WithEvents clbBottomLeft As System.Windows.Forms.CheckedListBox
    Friend WithEvents grbBottomRight As System.Windows.Forms.GroupBox
    Friend WithEvents clbBottomRight As System.Windows.Forms.CheckedListBox
    Friend WithEvents grbTopRight As System.Windows.Forms.GroupBox
    Friend WithEvents clbTopRight As System.Windows.Forms.CheckedListBox
    Friend WithEvents grbTopLeft As System.Windows.Forms.GroupBox
    Friend WithEvents clbTopLeft As System.Windows.Forms.CheckedListBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucStockChanges))
        Me.grbBottomLeft = New System.Windows.Forms.GroupBox
        Me.clbBottomLeft = New System.Windows.Forms.CheckedListBox
        Me.grbBottomRight = New System.Windows.Forms.GroupBox
        Me.clbBottomRight = New System.Windows.Forms.CheckedListBox
        Me.grbTopRight = New System.Windows.Forms.GroupBox
        Me.clbTopRight = New System.Windows.Forms.CheckedListBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.grbTopLeft = New System.Windows.Forms.GroupBox
        Me.clbTopLeft = New System.Windows.Forms.CheckedListBox
        Me.clbOnlyTheLonly = New System.Windows.Forms.CheckedListBox
        Me.ttQDescription = New System.Windows.Forms.ToolTip(Me.components)
        Me.grbBottomLeft.SuspendLayout()
        Me.grbBottomRight.SuspendLayout()
        Me.grbTopRight.SuspendLayout()
        Me.grbTopLeft.SuspendLayout()
        Me.SuspendLayout()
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
        'grbTopRight
        '
        resources.ApplyResources(Me.grbTopRight, "grbTopRight")
        Me.grbTopRight.Controls.Add(Me.clbTopRight)
        Me.grbTopRight.Name = "grbTopRight"
        Me.grbTopRight.TabStop = False
        Me.ttQDescription.SetToolTip(Me.grbTopRight, resources.GetString("grbTopRight.ToolTip"))
        '
        'clbTopRight
        '
        resources.ApplyResources(Me.clbTopRight, "clbTopRight")
        Me.clbTopRight.CheckOnClick = True
        Me.clbTopRight.Name = "clbTopRight"
        Me.ttQDescription.SetToolTip(Me.clbTopRight, resources.GetString("clbTopRight.ToolTip"))
        '
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        Me.ttQDescription.SetToolTip(Me.GroupBox6, resources.GetString("GroupBox6.ToolTip"))
        '
        'grbTopLeft
        '
        resources.ApplyResources(Me.grbTopLeft, "grbTopLeft")
        Me.grbTopLeft.Controls.Add(Me.clbTopLeft)
        Me.grbTopLeft.Name = "grbTopLeft"
        Me.grbTopLeft.TabStop = False
        Me.ttQDescription.SetToolTip(Me.grbTopLeft, resources.GetString("grbTopLeft.ToolTip"))
        '
        'clbTopLeft
        '
        resources.ApplyResources(Me.clbTopLeft, "clbTopLeft")
        Me.clbTopLeft.CheckOnClick = True
        Me.clbTopLeft.Name = "clbTopLeft"
        Me.ttQDescription.SetToolTip(Me.clbTopLeft, resources.GetString("clbTopLeft.ToolTip"))
        '
        'clbOnlyTheLonly
        '
        resources.ApplyResources(Me.clbOnlyTheLonly, "clbOnlyTheLonly")
        Me.clbOnlyTheLonly.CheckOnClick = True
        Me.clbOnlyTheLonly.Name = "clbOnlyTheLonly"
        Me.ttQDescription.SetToolTip(Me.clbOnlyTheLonly, resources.GetString("clbOnlyTheLonly.ToolTip"))
        '
        'ttQDescription
        '
        '
        'ucStockChanges
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.grbTopLeft)
        Me.Controls.Add(Me.clbOnlyTheLonly)
        Me.Controls.Add(Me.grbBottomLeft)
        Me.Controls.Add(Me.grbBottomRight)
        Me.Controls.Add(Me.grbTopRight)
        Me.Name = "ucStockChanges"
        Me.ttQDescription.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.grbBottomLeft.ResumeLayout(False)
        Me.grbBottomRight.ResumeLayout(False)
        Me.grbTopRight.ResumeLayout(False)
        Me.grbTopLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
