Partial Class ucEcoIndicators
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grbBottom As System.Windows.Forms.GroupBox
    Friend WithEvents grbTop As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents clbBottom As System.Windows.Forms.CheckedListBox
    Friend WithEvents clbTop As System.Windows.Forms.CheckedListBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucEcoIndicators))
        Me.grbBottom = New System.Windows.Forms.GroupBox()
        Me.clbBottom = New System.Windows.Forms.CheckedListBox()
        Me.grbTop = New System.Windows.Forms.GroupBox()
        Me.clbTop = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.ttQDescription = New System.Windows.Forms.ToolTip(Me.components)
        Me.grbBottom.SuspendLayout()
        Me.grbTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbBottom
        '
        resources.ApplyResources(Me.grbBottom, "grbBottom")
        Me.grbBottom.Controls.Add(Me.clbBottom)
        Me.grbBottom.Name = "grbBottom"
        Me.grbBottom.TabStop = False
        Me.ttQDescription.SetToolTip(Me.grbBottom, resources.GetString("grbBottom.ToolTip"))
        '
        'clbBottom
        '
        resources.ApplyResources(Me.clbBottom, "clbBottom")
        Me.clbBottom.CheckOnClick = True
        Me.clbBottom.Name = "clbBottom"
        Me.ttQDescription.SetToolTip(Me.clbBottom, resources.GetString("clbBottom.ToolTip"))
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
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        Me.ttQDescription.SetToolTip(Me.GroupBox6, resources.GetString("GroupBox6.ToolTip"))
        '
        'ucEcoIndicators
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.grbTop)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.grbBottom)
        Me.Name = "ucEcoIndicators"
        Me.ttQDescription.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.grbBottom.ResumeLayout(False)
        Me.grbTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ttQDescription As System.Windows.Forms.ToolTip

End Class
