Partial Public Class ucAgeClassesByTimestep
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents clbOnlyTheLonly As System.Windows.Forms.CheckedListBox
    Friend WithEvents ttQDescription As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAgeClassesByTimestep))
        Me.clbOnlyTheLonly = New System.Windows.Forms.CheckedListBox
        Me.ttQDescription = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'clbOnlyTheLonly
        '
        resources.ApplyResources(Me.clbOnlyTheLonly, "clbOnlyTheLonly")
        Me.clbOnlyTheLonly.CheckOnClick = True
        Me.clbOnlyTheLonly.Name = "clbOnlyTheLonly"
        '
        'ucAgeClassesByTimestep
        '
        Me.Controls.Add(Me.clbOnlyTheLonly)
        Me.Name = "ucAgeClassesByTimestep"
        resources.ApplyResources(Me, "$this")
        Me.ResumeLayout(False)

    End Sub

End Class
