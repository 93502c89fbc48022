<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewProject
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents lblTemplates As System.Windows.Forms.Label
    Friend WithEvents lvProjectTemplates As System.Windows.Forms.ListView
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblLocation = New System.Windows.Forms.Label
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.lblTemplates = New System.Windows.Forms.Label
        Me.lvProjectTemplates = New System.Windows.Forms.ListView
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblName.Name = "lblName"
        Me.lblName.Location = New System.Drawing.Point(12, 15)
        Me.lblName.Size = New System.Drawing.Size(90, 20)
        Me.lblName.Text = "Project name:"
        Me.txtName.Name = "txtName"
        Me.txtName.Location = New System.Drawing.Point(108, 12)
        Me.txtName.Size = New System.Drawing.Size(330, 20)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Location = New System.Drawing.Point(12, 45)
        Me.lblLocation.Size = New System.Drawing.Size(90, 20)
        Me.lblLocation.Text = "Location:"
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Location = New System.Drawing.Point(108, 42)
        Me.txtLocation.Size = New System.Drawing.Size(294, 20)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Location = New System.Drawing.Point(408, 40)
        Me.btnBrowse.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowse.Text = "..."
        Me.lblTemplates.Name = "lblTemplates"
        Me.lblTemplates.Location = New System.Drawing.Point(12, 75)
        Me.lblTemplates.Size = New System.Drawing.Size(200, 20)
        Me.lblTemplates.Text = "Project template (optional):"
        Me.lvProjectTemplates.Name = "lvProjectTemplates"
        Me.lvProjectTemplates.Location = New System.Drawing.Point(12, 98)
        Me.lvProjectTemplates.Size = New System.Drawing.Size(426, 150)
        Me.lvProjectTemplates.MultiSelect = False
        Me.lvProjectTemplates.View = System.Windows.Forms.View.List
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Location = New System.Drawing.Point(282, 260)
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Location = New System.Drawing.Point(363, 260)
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.Text = "Cancel"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(450, 295)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblName, Me.txtName, Me.lblLocation, Me.txtLocation, Me.btnBrowse, Me.lblTemplates, Me.lvProjectTemplates, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewProject"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Project"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
