<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRename
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblOrigName As System.Windows.Forms.Label
    Friend WithEvents txtOrigName As System.Windows.Forms.TextBox
    Friend WithEvents txtNewName As System.Windows.Forms.TextBox
    Friend WithEvents lblNewName As System.Windows.Forms.Label
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRename))
        Me.lblOrigName = New System.Windows.Forms.Label
        Me.txtOrigName = New System.Windows.Forms.TextBox
        Me.txtNewName = New System.Windows.Forms.TextBox
        Me.lblNewName = New System.Windows.Forms.Label
        Me.btnRename = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblOrigName
        '
        Me.lblOrigName.AccessibleDescription = Nothing
        Me.lblOrigName.AccessibleName = Nothing
        resources.ApplyResources(Me.lblOrigName, "lblOrigName")
        Me.lblOrigName.Font = Nothing
        Me.lblOrigName.Name = "lblOrigName"
        '
        'txtOrigName
        '
        Me.txtOrigName.AccessibleDescription = Nothing
        Me.txtOrigName.AccessibleName = Nothing
        resources.ApplyResources(Me.txtOrigName, "txtOrigName")
        Me.txtOrigName.BackgroundImage = Nothing
        Me.txtOrigName.Font = Nothing
        Me.txtOrigName.Name = "txtOrigName"
        '
        'txtNewName
        '
        Me.txtNewName.AccessibleDescription = Nothing
        Me.txtNewName.AccessibleName = Nothing
        resources.ApplyResources(Me.txtNewName, "txtNewName")
        Me.txtNewName.BackgroundImage = Nothing
        Me.txtNewName.Font = Nothing
        Me.txtNewName.Name = "txtNewName"
        '
        'lblNewName
        '
        Me.lblNewName.AccessibleDescription = Nothing
        Me.lblNewName.AccessibleName = Nothing
        resources.ApplyResources(Me.lblNewName, "lblNewName")
        Me.lblNewName.Font = Nothing
        Me.lblNewName.Name = "lblNewName"
        '
        'btnRename
        '
        Me.btnRename.AccessibleDescription = Nothing
        Me.btnRename.AccessibleName = Nothing
        resources.ApplyResources(Me.btnRename, "btnRename")
        Me.btnRename.BackgroundImage = Nothing
        Me.btnRename.Font = Nothing
        Me.btnRename.Name = "btnRename"
        '
        'btnCancel
        '
        Me.btnCancel.AccessibleDescription = Nothing
        Me.btnCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackgroundImage = Nothing
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = Nothing
        Me.btnCancel.Name = "btnCancel"
        '
        'frmRename
        '
        Me.AcceptButton = Me.btnRename
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.txtNewName)
        Me.Controls.Add(Me.txtOrigName)
        Me.Controls.Add(Me.lblNewName)
        Me.Controls.Add(Me.lblOrigName)
        Me.Font = Nothing
        Me.Icon = Nothing
        Me.Name = "frmRename"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
