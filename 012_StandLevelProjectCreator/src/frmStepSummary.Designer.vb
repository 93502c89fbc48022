Partial Class frmStepSummary
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents txtSummary As System.Windows.Forms.TextBox
    Friend WithEvents tips As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStepSummary))
        Me.btnDone = New System.Windows.Forms.Button
        Me.txtSummary = New System.Windows.Forms.TextBox
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'btnDone
        '
        resources.ApplyResources(Me.btnDone, "btnDone")
        Me.btnDone.Name = "btnDone"
        '
        'txtSummary
        '
        resources.ApplyResources(Me.txtSummary, "txtSummary")
        Me.txtSummary.Name = "txtSummary"
        '
        'frmStepSummary
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.txtSummary)
        Me.Controls.Add(Me.btnDone)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStepSummary"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
