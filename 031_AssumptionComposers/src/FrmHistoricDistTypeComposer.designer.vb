<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmHistoricDistTypeComposer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmHistoricDistTypeComposer))
        Me.ButtonAddScenario = New System.Windows.Forms.Button
        Me.ButtonRemoveScenario = New System.Windows.Forms.Button
        Me.TextBoxGroupName = New System.Windows.Forms.TextBox
        Me.TextBoxGroupDescription = New System.Windows.Forms.TextBox
        Me.ButtonSaveDisturbances = New System.Windows.Forms.Button
        Me.DataGridViewInventoryGroupLookup = New System.Windows.Forms.DataGridView
        Me.LabelStandInitGCScenarios = New System.Windows.Forms.Label
        Me.ListBoxStandInitDistScenario = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.DataGridViewInventoryGroupLookup, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'ButtonSaveDisturbances
        '
        resources.ApplyResources(Me.ButtonSaveDisturbances, "ButtonSaveDisturbances")
        Me.ButtonSaveDisturbances.Name = "ButtonSaveDisturbances"
        Me.ButtonSaveDisturbances.UseVisualStyleBackColor = True
        '
        'DataGridViewInventoryGroupLookup
        '
        resources.ApplyResources(Me.DataGridViewInventoryGroupLookup, "DataGridViewInventoryGroupLookup")
        Me.DataGridViewInventoryGroupLookup.AllowUserToAddRows = False
        Me.DataGridViewInventoryGroupLookup.AllowUserToDeleteRows = False
        Me.DataGridViewInventoryGroupLookup.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewInventoryGroupLookup.Name = "DataGridViewInventoryGroupLookup"
        '
        'LabelStandInitGCScenarios
        '
        resources.ApplyResources(Me.LabelStandInitGCScenarios, "LabelStandInitGCScenarios")
        Me.LabelStandInitGCScenarios.Name = "LabelStandInitGCScenarios"
        '
        'ListBoxStandInitDistScenario
        '
        resources.ApplyResources(Me.ListBoxStandInitDistScenario, "ListBoxStandInitDistScenario")
        Me.ListBoxStandInitDistScenario.Name = "ListBoxStandInitDistScenario"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'FrmHistoricDistTypeComposer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonSaveDisturbances)
        Me.Controls.Add(Me.ButtonAddScenario)
        Me.Controls.Add(Me.DataGridViewInventoryGroupLookup)
        Me.Controls.Add(Me.ButtonRemoveScenario)
        Me.Controls.Add(Me.TextBoxGroupDescription)
        Me.Controls.Add(Me.TextBoxGroupName)
        Me.Controls.Add(Me.LabelStandInitGCScenarios)
        Me.Controls.Add(Me.ListBoxStandInitDistScenario)
        Me.Name = "FrmHistoricDistTypeComposer"
        CType(Me.DataGridViewInventoryGroupLookup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonAddScenario As System.Windows.Forms.Button
    Friend WithEvents ButtonRemoveScenario As System.Windows.Forms.Button
    Friend WithEvents TextBoxGroupName As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxGroupDescription As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSaveDisturbances As System.Windows.Forms.Button
    Friend WithEvents DataGridViewInventoryGroupLookup As System.Windows.Forms.DataGridView
    Friend WithEvents LabelStandInitGCScenarios As System.Windows.Forms.Label
    Friend WithEvents ListBoxStandInitDistScenario As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
