<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddingClassifiers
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
    Friend WithEvents dgClassifierValues As System.Windows.Forms.DataGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNewClassifier As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnClose As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddingClassifiers))
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.dgClassifierValues = New System.Windows.Forms.DataGrid
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNewClassifier = New System.Windows.Forms.TextBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.dgClassifierValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.AccessibleDescription = Nothing
        Me.btnClose.AccessibleName = Nothing
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.BackgroundImage = Nothing
        Me.btnClose.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.btnClose, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.btnClose, CType(resources.GetObject("btnClose.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnClose, Nothing)
        Me.btnClose.Name = "btnClose"
        Me.HelpProvider1.SetShowHelp(Me.btnClose, CType(resources.GetObject("btnClose.ShowHelp"), Boolean))
        '
        'btnSave
        '
        Me.btnSave.AccessibleDescription = Nothing
        Me.btnSave.AccessibleName = Nothing
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.BackgroundImage = Nothing
        Me.btnSave.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.btnSave, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.btnSave, CType(resources.GetObject("btnSave.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSave, Nothing)
        Me.btnSave.Name = "btnSave"
        Me.HelpProvider1.SetShowHelp(Me.btnSave, CType(resources.GetObject("btnSave.ShowHelp"), Boolean))
        '
        'dgClassifierValues
        '
        Me.dgClassifierValues.AccessibleDescription = Nothing
        Me.dgClassifierValues.AccessibleName = Nothing
        resources.ApplyResources(Me.dgClassifierValues, "dgClassifierValues")
        Me.dgClassifierValues.BackgroundImage = Nothing
        Me.dgClassifierValues.CaptionBackColor = System.Drawing.SystemColors.Control
        Me.dgClassifierValues.CaptionFont = Nothing
        Me.dgClassifierValues.CaptionForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.dgClassifierValues.DataMember = ""
        Me.dgClassifierValues.Font = Nothing
        Me.dgClassifierValues.HeaderForeColor = System.Drawing.SystemColors.Highlight
        Me.HelpProvider1.SetHelpKeyword(Me.dgClassifierValues, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.dgClassifierValues, CType(resources.GetObject("dgClassifierValues.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.dgClassifierValues, Nothing)
        Me.dgClassifierValues.Name = "dgClassifierValues"
        Me.HelpProvider1.SetShowHelp(Me.dgClassifierValues, CType(resources.GetObject("dgClassifierValues.ShowHelp"), Boolean))
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label1, Nothing)
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'txtNewClassifier
        '
        Me.txtNewClassifier.AccessibleDescription = Nothing
        Me.txtNewClassifier.AccessibleName = Nothing
        resources.ApplyResources(Me.txtNewClassifier, "txtNewClassifier")
        Me.txtNewClassifier.BackgroundImage = Nothing
        Me.txtNewClassifier.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.txtNewClassifier, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.txtNewClassifier, CType(resources.GetObject("txtNewClassifier.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtNewClassifier, Nothing)
        Me.txtNewClassifier.Name = "txtNewClassifier"
        Me.HelpProvider1.SetShowHelp(Me.txtNewClassifier, CType(resources.GetObject("txtNewClassifier.ShowHelp"), Boolean))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmAddingClassifiers
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtNewClassifier)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.dgClassifierValues)
        Me.Controls.Add(Me.Label1)
        Me.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, Nothing)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddingClassifiers"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        CType(Me.dgClassifierValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
