<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSQLViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabSQL As System.Windows.Forms.TabPage
    Friend WithEvents txtSQLClause As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSQLViewer))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabSQL = New System.Windows.Forms.TabPage
        Me.txtSQLClause = New System.Windows.Forms.TextBox
        Me.TabControl1.SuspendLayout()
        Me.tabSQL.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabSQL)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'tabSQL
        '
        Me.tabSQL.Controls.Add(Me.txtSQLClause)
        resources.ApplyResources(Me.tabSQL, "tabSQL")
        Me.tabSQL.Name = "tabSQL"
        '
        'txtSQLClause
        '
        resources.ApplyResources(Me.txtSQLClause, "txtSQLClause")
        Me.txtSQLClause.Name = "txtSQLClause"
        '
        'frmSQLViewer
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmSQLViewer"
        Me.TabControl1.ResumeLayout(False)
        Me.tabSQL.ResumeLayout(False)
        Me.tabSQL.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
