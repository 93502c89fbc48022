<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAddingDistType
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblName.Name = "lblName"
        Me.lblName.Location = New System.Drawing.Point(12, 15)
        Me.lblName.Size = New System.Drawing.Size(90, 20)
        Me.lblName.Text = GetStringResource("Name")
        Me.txtName.Name = "txtName"
        Me.txtName.Location = New System.Drawing.Point(108, 12)
        Me.txtName.Size = New System.Drawing.Size(260, 20)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Location = New System.Drawing.Point(12, 45)
        Me.lblDescription.Size = New System.Drawing.Size(90, 20)
        Me.lblDescription.Text = GetStringResource("Description")
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Location = New System.Drawing.Point(108, 42)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Size = New System.Drawing.Size(260, 60)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Location = New System.Drawing.Point(212, 115)
        Me.btnAdd.Size = New System.Drawing.Size(75, 25)
        Me.btnAdd.Text = GetStringResource("Add")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Location = New System.Drawing.Point(293, 115)
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.Text = GetStringResource("Cancel")
        Me.AcceptButton = Me.btnAdd
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(380, 152)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblName, Me.txtName, Me.lblDescription, Me.txtDescription, Me.btnAdd, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FrmAddingDistType"
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = GetStringResource("AddDistType")
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
