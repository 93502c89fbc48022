Partial Class InventoryRecordExists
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

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioNoAction As System.Windows.Forms.RadioButton
    Friend WithEvents RadioReplace As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAddArea As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InventoryRecordExists))
        Me.btnOK = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioNoAction = New System.Windows.Forms.RadioButton
        Me.RadioReplace = New System.Windows.Forms.RadioButton
        Me.RadioAddArea = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.AccessibleDescription = Nothing
        Me.btnOK.AccessibleName = Nothing
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.BackgroundImage = Nothing
        Me.btnOK.Name = "btnOK"
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = Nothing
        Me.GroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackgroundImage = Nothing
        Me.GroupBox1.Controls.Add(Me.RadioNoAction)
        Me.GroupBox1.Controls.Add(Me.RadioReplace)
        Me.GroupBox1.Controls.Add(Me.RadioAddArea)
        Me.GroupBox1.Font = Nothing
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'RadioNoAction
        '
        Me.RadioNoAction.AccessibleDescription = Nothing
        Me.RadioNoAction.AccessibleName = Nothing
        resources.ApplyResources(Me.RadioNoAction, "RadioNoAction")
        Me.RadioNoAction.BackgroundImage = Nothing
        Me.RadioNoAction.Name = "RadioNoAction"
        '
        'RadioReplace
        '
        Me.RadioReplace.AccessibleDescription = Nothing
        Me.RadioReplace.AccessibleName = Nothing
        resources.ApplyResources(Me.RadioReplace, "RadioReplace")
        Me.RadioReplace.BackgroundImage = Nothing
        Me.RadioReplace.Name = "RadioReplace"
        '
        'RadioAddArea
        '
        Me.RadioAddArea.AccessibleDescription = Nothing
        Me.RadioAddArea.AccessibleName = Nothing
        resources.ApplyResources(Me.RadioAddArea, "RadioAddArea")
        Me.RadioAddArea.BackgroundImage = Nothing
        Me.RadioAddArea.Checked = True
        Me.RadioAddArea.Name = "RadioAddArea"
        Me.RadioAddArea.TabStop = True
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.Name = "Label1"
        '
        'InventoryRecordExists
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = Nothing
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.Name = "InventoryRecordExists"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
