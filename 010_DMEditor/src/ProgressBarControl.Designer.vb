Partial Public Class ProgressBarControl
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents panel1 As System.Windows.Forms.LinkLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.panel1 = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'panel1
        '
        Me.panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(200, 40)
        Me.panel1.TabIndex = 0
        '
        'ProgressBarControl
        '
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.panel1})
        Me.Name = "ProgressBarControl"
        Me.Size = New System.Drawing.Size(232, 40)
        Me.ResumeLayout(False)

    End Sub

End Class
