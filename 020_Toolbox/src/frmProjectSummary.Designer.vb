<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectSummary
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtProjectSummary As System.Windows.Forms.RichTextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectSummary))
        Me.txtProjectSummary = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'txtProjectSummary
        '
        Me.txtProjectSummary.AccessibleDescription = Nothing
        Me.txtProjectSummary.AccessibleName = Nothing
        resources.ApplyResources(Me.txtProjectSummary, "txtProjectSummary")
        Me.txtProjectSummary.BackgroundImage = Nothing
        Me.txtProjectSummary.Font = Nothing
        Me.txtProjectSummary.HideSelection = False
        Me.txtProjectSummary.Name = "txtProjectSummary"
        '
        'frmProjectSummary
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.txtProjectSummary)
        Me.Font = Nothing
        Me.Icon = Nothing
        Me.Name = "frmProjectSummary"
        Me.ResumeLayout(False)

    End Sub
End Class
