Partial Class frmOptionalClassifiers

#Region " Windows Form Designer generated code "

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
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents dgClassifierValues As System.Windows.Forms.DataGrid
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtNewClassifier As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents lstClassifiers As System.Windows.Forms.ListBox
	Friend WithEvents btnAddNew As System.Windows.Forms.Button
	Friend WithEvents btnSave As System.Windows.Forms.Button
	Friend WithEvents btnClose As System.Windows.Forms.Button
	Friend WithEvents tips As System.Windows.Forms.ToolTip

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptionalClassifiers))
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.txtNewClassifier = New System.Windows.Forms.TextBox
    Me.btnClose = New System.Windows.Forms.Button
    Me.btnAddNew = New System.Windows.Forms.Button
    Me.btnSave = New System.Windows.Forms.Button
    Me.dgClassifierValues = New System.Windows.Forms.DataGrid
    Me.Label1 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.lstClassifiers = New System.Windows.Forms.ListBox
    Me.tips = New System.Windows.Forms.ToolTip(Me.components)
    Me.GroupBox1.SuspendLayout()
    CType(Me.dgClassifierValues, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'GroupBox1
    '
    resources.ApplyResources(Me.GroupBox1, "GroupBox1")
    Me.GroupBox1.Controls.Add(Me.txtNewClassifier)
    Me.GroupBox1.Controls.Add(Me.btnClose)
    Me.GroupBox1.Controls.Add(Me.btnAddNew)
    Me.GroupBox1.Controls.Add(Me.btnSave)
    Me.GroupBox1.Controls.Add(Me.dgClassifierValues)
    Me.GroupBox1.Controls.Add(Me.Label1)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.TabStop = False
    Me.tips.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
    '
    'txtNewClassifier
    '
    resources.ApplyResources(Me.txtNewClassifier, "txtNewClassifier")
    Me.txtNewClassifier.Name = "txtNewClassifier"
    Me.tips.SetToolTip(Me.txtNewClassifier, resources.GetString("txtNewClassifier.ToolTip"))
    '
    'btnClose
    '
    resources.ApplyResources(Me.btnClose, "btnClose")
    Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnClose.Name = "btnClose"
    Me.tips.SetToolTip(Me.btnClose, resources.GetString("btnClose.ToolTip"))
    '
    'btnAddNew
    '
    resources.ApplyResources(Me.btnAddNew, "btnAddNew")
    Me.btnAddNew.Name = "btnAddNew"
    Me.tips.SetToolTip(Me.btnAddNew, resources.GetString("btnAddNew.ToolTip"))
    '
    'btnSave
    '
    resources.ApplyResources(Me.btnSave, "btnSave")
    Me.btnSave.Name = "btnSave"
    Me.tips.SetToolTip(Me.btnSave, resources.GetString("btnSave.ToolTip"))
    '
    'dgClassifierValues
    '
    resources.ApplyResources(Me.dgClassifierValues, "dgClassifierValues")
    Me.dgClassifierValues.CaptionBackColor = System.Drawing.SystemColors.Control
    Me.dgClassifierValues.CaptionForeColor = System.Drawing.SystemColors.ControlDarkDark
    Me.dgClassifierValues.DataMember = ""
    Me.dgClassifierValues.HeaderForeColor = System.Drawing.SystemColors.Highlight
    Me.dgClassifierValues.Name = "dgClassifierValues"
    Me.tips.SetToolTip(Me.dgClassifierValues, resources.GetString("dgClassifierValues.ToolTip"))
    '
    'Label1
    '
    resources.ApplyResources(Me.Label1, "Label1")
    Me.Label1.Name = "Label1"
    Me.tips.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
    '
    'Label2
    '
    resources.ApplyResources(Me.Label2, "Label2")
    Me.Label2.Name = "Label2"
    Me.tips.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
    '
    'lstClassifiers
    '
    resources.ApplyResources(Me.lstClassifiers, "lstClassifiers")
    Me.lstClassifiers.Name = "lstClassifiers"
    Me.tips.SetToolTip(Me.lstClassifiers, resources.GetString("lstClassifiers.ToolTip"))
    '
    'frmOptionalClassifiers
    '
    Me.AcceptButton = Me.btnAddNew
    resources.ApplyResources(Me, "$this")
    Me.CancelButton = Me.btnClose
    Me.Controls.Add(Me.lstClassifiers)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.GroupBox1)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmOptionalClassifiers"
    Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    CType(Me.dgClassifierValues, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

#End Region

End Class
