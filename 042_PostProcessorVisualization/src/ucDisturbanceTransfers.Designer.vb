<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDisturbanceTransfers
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents clbOnlyTheLonly As System.Windows.Forms.CheckedListBox
    Friend WithEvents ttQDescription As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDisturbanceTransfers))
        Me.clbOnlyTheLonly = New System.Windows.Forms.CheckedListBox()
        Me.ttQDescription = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout
        '
        'clbOnlyTheLonly
        '
        resources.ApplyResources(Me.clbOnlyTheLonly, "clbOnlyTheLonly")
        Me.clbOnlyTheLonly.CheckOnClick = true
        Me.clbOnlyTheLonly.Name = "clbOnlyTheLonly"
        '
        'ucDisturbanceTransfers
        '
        Me.Controls.Add(Me.clbOnlyTheLonly)
        Me.Name = "ucDisturbanceTransfers"
        resources.ApplyResources(Me, "$this")
        Me.ResumeLayout(false)

End Sub

End Class
