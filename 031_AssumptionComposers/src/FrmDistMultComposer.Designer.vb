<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDistMultComposer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDistMultComposer))
        Me.ButtonAddScenario = New System.Windows.Forms.Button
        Me.ButtonRemoveScenario = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPageDisturbanceGroups = New System.Windows.Forms.TabPage
        Me.ButtonSaveGroup = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.ButtonRemoveGroupLookup = New System.Windows.Forms.Button
        Me.ListBoxTakenDisturbanceGroups = New System.Windows.Forms.ListBox
        Me.ButtonAddGroupLookup = New System.Windows.Forms.Button
        Me.TextBoxGroupName = New System.Windows.Forms.TextBox
        Me.TextBoxGroupDescription = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ListBoxAvailableDisturbanceGroups = New System.Windows.Forms.ListBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabPageDistMultipliers = New System.Windows.Forms.TabPage
        Me.ButtonSaveMultipliers = New System.Windows.Forms.Button
        Me.DataGridViewDistMultLookup = New System.Windows.Forms.DataGridView
        Me.LabelDistMultScenario = New System.Windows.Forms.Label
        Me.ListBoxDistMultiplierScenarios = New System.Windows.Forms.ListBox
        Me.TabControl1.SuspendLayout()
        Me.TabPageDisturbanceGroups.SuspendLayout()
        Me.TabPageDistMultipliers.SuspendLayout()
        CType(Me.DataGridViewDistMultLookup, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPageDisturbanceGroups)
        Me.TabControl1.Controls.Add(Me.TabPageDistMultipliers)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPageDisturbanceGroups
        '
        resources.ApplyResources(Me.TabPageDisturbanceGroups, "TabPageDisturbanceGroups")
        Me.TabPageDisturbanceGroups.Controls.Add(Me.ButtonSaveGroup)
        Me.TabPageDisturbanceGroups.Controls.Add(Me.Label5)
        Me.TabPageDisturbanceGroups.Controls.Add(Me.ButtonRemoveGroupLookup)
        Me.TabPageDisturbanceGroups.Controls.Add(Me.ListBoxTakenDisturbanceGroups)
        Me.TabPageDisturbanceGroups.Controls.Add(Me.ButtonAddGroupLookup)
        Me.TabPageDisturbanceGroups.Controls.Add(Me.TextBoxGroupName)
        Me.TabPageDisturbanceGroups.Controls.Add(Me.TextBoxGroupDescription)
        Me.TabPageDisturbanceGroups.Controls.Add(Me.Label4)
        Me.TabPageDisturbanceGroups.Controls.Add(Me.Label2)
        Me.TabPageDisturbanceGroups.Controls.Add(Me.ListBoxAvailableDisturbanceGroups)
        Me.TabPageDisturbanceGroups.Controls.Add(Me.Label3)
        Me.TabPageDisturbanceGroups.Name = "TabPageDisturbanceGroups"
        Me.TabPageDisturbanceGroups.UseVisualStyleBackColor = True
        '
        'ButtonSaveGroup
        '
        resources.ApplyResources(Me.ButtonSaveGroup, "ButtonSaveGroup")
        Me.ButtonSaveGroup.Name = "ButtonSaveGroup"
        Me.ButtonSaveGroup.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'ButtonRemoveGroupLookup
        '
        resources.ApplyResources(Me.ButtonRemoveGroupLookup, "ButtonRemoveGroupLookup")
        Me.ButtonRemoveGroupLookup.Name = "ButtonRemoveGroupLookup"
        '
        'ListBoxTakenDisturbanceGroups
        '
        resources.ApplyResources(Me.ListBoxTakenDisturbanceGroups, "ListBoxTakenDisturbanceGroups")
        Me.ListBoxTakenDisturbanceGroups.FormattingEnabled = True
        Me.ListBoxTakenDisturbanceGroups.Name = "ListBoxTakenDisturbanceGroups"
        Me.ListBoxTakenDisturbanceGroups.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'ButtonAddGroupLookup
        '
        resources.ApplyResources(Me.ButtonAddGroupLookup, "ButtonAddGroupLookup")
        Me.ButtonAddGroupLookup.Name = "ButtonAddGroupLookup"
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
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'ListBoxAvailableDisturbanceGroups
        '
        resources.ApplyResources(Me.ListBoxAvailableDisturbanceGroups, "ListBoxAvailableDisturbanceGroups")
        Me.ListBoxAvailableDisturbanceGroups.FormattingEnabled = True
        Me.ListBoxAvailableDisturbanceGroups.Name = "ListBoxAvailableDisturbanceGroups"
        Me.ListBoxAvailableDisturbanceGroups.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'TabPageDistMultipliers
        '
        resources.ApplyResources(Me.TabPageDistMultipliers, "TabPageDistMultipliers")
        Me.TabPageDistMultipliers.Controls.Add(Me.ButtonSaveMultipliers)
        Me.TabPageDistMultipliers.Controls.Add(Me.DataGridViewDistMultLookup)
        Me.TabPageDistMultipliers.Name = "TabPageDistMultipliers"
        Me.TabPageDistMultipliers.UseVisualStyleBackColor = True
        '
        'ButtonSaveMultipliers
        '
        resources.ApplyResources(Me.ButtonSaveMultipliers, "ButtonSaveMultipliers")
        Me.ButtonSaveMultipliers.Name = "ButtonSaveMultipliers"
        Me.ButtonSaveMultipliers.UseVisualStyleBackColor = True
        '
        'DataGridViewDistMultLookup
        '
        resources.ApplyResources(Me.DataGridViewDistMultLookup, "DataGridViewDistMultLookup")
        Me.DataGridViewDistMultLookup.AllowUserToAddRows = False
        Me.DataGridViewDistMultLookup.AllowUserToDeleteRows = False
        Me.DataGridViewDistMultLookup.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewDistMultLookup.Name = "DataGridViewDistMultLookup"
        '
        'LabelDistMultScenario
        '
        resources.ApplyResources(Me.LabelDistMultScenario, "LabelDistMultScenario")
        Me.LabelDistMultScenario.Name = "LabelDistMultScenario"
        '
        'ListBoxDistMultiplierScenarios
        '
        resources.ApplyResources(Me.ListBoxDistMultiplierScenarios, "ListBoxDistMultiplierScenarios")
        Me.ListBoxDistMultiplierScenarios.Name = "ListBoxDistMultiplierScenarios"
        '
        'FrmDistMultComposer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ButtonAddScenario)
        Me.Controls.Add(Me.ButtonRemoveScenario)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.LabelDistMultScenario)
        Me.Controls.Add(Me.ListBoxDistMultiplierScenarios)
        Me.Name = "FrmDistMultComposer"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageDisturbanceGroups.ResumeLayout(False)
        Me.TabPageDisturbanceGroups.PerformLayout()
        Me.TabPageDistMultipliers.ResumeLayout(False)
        CType(Me.DataGridViewDistMultLookup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonAddScenario As System.Windows.Forms.Button
    Friend WithEvents ButtonRemoveScenario As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageDisturbanceGroups As System.Windows.Forms.TabPage
    Friend WithEvents ButtonSaveGroup As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ButtonRemoveGroupLookup As System.Windows.Forms.Button
    Friend WithEvents ListBoxTakenDisturbanceGroups As System.Windows.Forms.ListBox
    Friend WithEvents ButtonAddGroupLookup As System.Windows.Forms.Button
    Friend WithEvents TextBoxGroupName As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxGroupDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ListBoxAvailableDisturbanceGroups As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TabPageDistMultipliers As System.Windows.Forms.TabPage
    Friend WithEvents ButtonSaveMultipliers As System.Windows.Forms.Button
    Friend WithEvents DataGridViewDistMultLookup As System.Windows.Forms.DataGridView
    Friend WithEvents LabelDistMultScenario As System.Windows.Forms.Label
    Friend WithEvents ListBoxDistMultiplierScenarios As System.Windows.Forms.ListBox
End Class
