<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmHistoricGCComposer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmHistoricGCComposer))
        Me.ButtonAddScenario = New System.Windows.Forms.Button
        Me.ButtonRemoveScenario = New System.Windows.Forms.Button
        Me.LabelStandInitGCScenarios = New System.Windows.Forms.Label
        Me.ListBoxStandInitHistoricGCScenario = New System.Windows.Forms.ListBox
        Me.TextBoxGroupName = New System.Windows.Forms.TextBox
        Me.TextBoxGroupDescription = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.DataGridViewGCLookup = New System.Windows.Forms.DataGridView
        Me.ButtonSaveScenario = New System.Windows.Forms.Button
        CType(Me.DataGridViewGCLookup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonAddScenario
        '
        resources.ApplyResources(Me.ButtonAddScenario, "ButtonAddScenario")
        Me.ButtonAddScenario.Name = "ButtonAddScenario"
        Me.ButtonAddScenario.UseVisualStyleBackColor = True
        '
        'ButtonRemoveScenario
        '
        resources.ApplyResources(Me.ButtonRemoveScenario, "ButtonRemoveScenario")
        Me.ButtonRemoveScenario.Name = "ButtonRemoveScenario"
        Me.ButtonRemoveScenario.UseVisualStyleBackColor = True
        '
        'LabelStandInitGCScenarios
        '
        resources.ApplyResources(Me.LabelStandInitGCScenarios, "LabelStandInitGCScenarios")
        Me.LabelStandInitGCScenarios.Name = "LabelStandInitGCScenarios"
        '
        'ListBoxStandInitHistoricGCScenario
        '
        resources.ApplyResources(Me.ListBoxStandInitHistoricGCScenario, "ListBoxStandInitHistoricGCScenario")
        Me.ListBoxStandInitHistoricGCScenario.Name = "ListBoxStandInitHistoricGCScenario"
        '
        'TextBoxGroupName
        '
        resources.ApplyResources(Me.TextBoxGroupName, "TextBoxGroupName")
        Me.TextBoxGroupName.Name = "TextBoxGroupName"
        '
        'TextBoxGroupDescription
        '
        resources.ApplyResources(Me.TextBoxGroupDescription, "TextBoxGroupDescription")
        Me.TextBoxGroupDescription.Name = "TextBoxGroupDescription"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'DataGridViewGCLookup
        '
        resources.ApplyResources(Me.DataGridViewGCLookup, "DataGridViewGCLookup")
        Me.DataGridViewGCLookup.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewGCLookup.Name = "DataGridViewGCLookup"
        '
        'ButtonSaveScenario
        '
        resources.ApplyResources(Me.ButtonSaveScenario, "ButtonSaveScenario")
        Me.ButtonSaveScenario.Name = "ButtonSaveScenario"
        Me.ButtonSaveScenario.UseVisualStyleBackColor = True
        '
        'FrmHistoricGCComposer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ButtonSaveScenario)
        Me.Controls.Add(Me.DataGridViewGCLookup)
        Me.Controls.Add(Me.TextBoxGroupName)
        Me.Controls.Add(Me.TextBoxGroupDescription)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ButtonAddScenario)
        Me.Controls.Add(Me.ButtonRemoveScenario)
        Me.Controls.Add(Me.LabelStandInitGCScenarios)
        Me.Controls.Add(Me.ListBoxStandInitHistoricGCScenario)
        Me.Name = "FrmHistoricGCComposer"
        CType(Me.DataGridViewGCLookup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonAddScenario As System.Windows.Forms.Button
    Friend WithEvents ButtonRemoveScenario As System.Windows.Forms.Button
    Friend WithEvents LabelStandInitGCScenarios As System.Windows.Forms.Label
    Friend WithEvents ListBoxStandInitHistoricGCScenario As System.Windows.Forms.ListBox
    Friend WithEvents TextBoxGroupName As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxGroupDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewGCLookup As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonSaveScenario As System.Windows.Forms.Button

End Class
