Partial Class frmViewAdd
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdbBeginner As System.Windows.Forms.RadioButton
    Friend WithEvents rdbIntermediate As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAdvanced As System.Windows.Forms.RadioButton

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewAdd))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rdbBeginner = New System.Windows.Forms.RadioButton()
        Me.rdbIntermediate = New System.Windows.Forms.RadioButton()
        Me.rdbAdvanced = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'rdbBeginner
        '
        resources.ApplyResources(Me.rdbBeginner, "rdbBeginner")
        Me.rdbBeginner.Checked = True
        Me.rdbBeginner.Name = "rdbBeginner"
        Me.rdbBeginner.TabStop = True
        '
        'rdbIntermediate
        '
        resources.ApplyResources(Me.rdbIntermediate, "rdbIntermediate")
        Me.rdbIntermediate.Name = "rdbIntermediate"
        '
        'rdbAdvanced
        '
        resources.ApplyResources(Me.rdbAdvanced, "rdbAdvanced")
        Me.rdbAdvanced.Name = "rdbAdvanced"
        '
        'frmViewAdd
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.rdbAdvanced)
        Me.Controls.Add(Me.rdbIntermediate)
        Me.Controls.Add(Me.rdbBeginner)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmViewAdd"
        Me.ResumeLayout(False)

    End Sub

End Class
