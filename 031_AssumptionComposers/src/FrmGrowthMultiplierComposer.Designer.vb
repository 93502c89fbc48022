<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGrowthMultiplierComposer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGrowthMultiplierComposer))
        Me.ListBoxGrowthMultiplierScenarios = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonAddGroupLookup = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.ListBoxAvailableGrowthCurveGroups = New System.Windows.Forms.ListBox
        Me.TextBoxGroupName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBoxGroupDescription = New System.Windows.Forms.TextBox
        Me.ListBoxTakenGrowthCurveGroups = New System.Windows.Forms.ListBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPageGrowthCurveGroups = New System.Windows.Forms.TabPage
        Me.ButtonSaveGroup = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.ButtonRemoveGCGroup = New System.Windows.Forms.Button
        Me.TabPageGrowthMultipliers = New System.Windows.Forms.TabPage
        Me.ButtonSaveMultipliers = New System.Windows.Forms.Button
        Me.DataGridViewGrowthCurveGroupLookup = New System.Windows.Forms.DataGridView
        Me.ButtonRemoveGrowthMultScenario = New System.Windows.Forms.Button
        Me.ButtonAddScenario = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPageGrowthCurveGroups.SuspendLayout()
        Me.TabPageGrowthMultipliers.SuspendLayout()
        CType(Me.DataGridViewGrowthCurveGroupLookup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ListBoxGrowthMultiplierScenarios
        '
        resources.ApplyResources(Me.ListBoxGrowthMultiplierScenarios, "ListBoxGrowthMultiplierScenarios")
        Me.ListBoxGrowthMultiplierScenarios.Name = "ListBoxGrowthMultiplierScenarios"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ButtonAddGroupLookup
        '
        resources.ApplyResources(Me.ButtonAddGroupLookup, "ButtonAddGroupLookup")
        Me.ButtonAddGroupLookup.Name = "ButtonAddGroupLookup"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'ListBoxAvailableGrowthCurveGroups
        '
        resources.ApplyResources(Me.ListBoxAvailableGrowthCurveGroups, "ListBoxAvailableGrowthCurveGroups")
        Me.ListBoxAvailableGrowthCurveGroups.FormattingEnabled = True
        Me.ListBoxAvailableGrowthCurveGroups.Name = "ListBoxAvailableGrowthCurveGroups"
        '
        'TextBoxGroupName
        '
        resources.ApplyResources(Me.TextBoxGroupName, "TextBoxGroupName")
        Me.TextBoxGroupName.Name = "TextBoxGroupName"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'TextBoxGroupDescription
        '
        resources.ApplyResources(Me.TextBoxGroupDescription, "TextBoxGroupDescription")
        Me.TextBoxGroupDescription.Name = "TextBoxGroupDescription"
        '
        'ListBoxTakenGrowthCurveGroups
        '
        resources.ApplyResources(Me.ListBoxTakenGrowthCurveGroups, "ListBoxTakenGrowthCurveGroups")
        Me.ListBoxTakenGrowthCurveGroups.FormattingEnabled = True
        Me.ListBoxTakenGrowthCurveGroups.Name = "ListBoxTakenGrowthCurveGroups"
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPageGrowthCurveGroups)
        Me.TabControl1.Controls.Add(Me.TabPageGrowthMultipliers)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPageGrowthCurveGroups
        '
        resources.ApplyResources(Me.TabPageGrowthCurveGroups, "TabPageGrowthCurveGroups")
        Me.TabPageGrowthCurveGroups.Controls.Add(Me.ButtonSaveGroup)
        Me.TabPageGrowthCurveGroups.Controls.Add(Me.Label5)
        Me.TabPageGrowthCurveGroups.Controls.Add(Me.ButtonRemoveGCGroup)
        Me.TabPageGrowthCurveGroups.Controls.Add(Me.ListBoxTakenGrowthCurveGroups)
        Me.TabPageGrowthCurveGroups.Controls.Add(Me.ButtonAddGroupLookup)
        Me.TabPageGrowthCurveGroups.Controls.Add(Me.TextBoxGroupName)
        Me.TabPageGrowthCurveGroups.Controls.Add(Me.TextBoxGroupDescription)
        Me.TabPageGrowthCurveGroups.Controls.Add(Me.Label4)
        Me.TabPageGrowthCurveGroups.Controls.Add(Me.Label2)
        Me.TabPageGrowthCurveGroups.Controls.Add(Me.ListBoxAvailableGrowthCurveGroups)
        Me.TabPageGrowthCurveGroups.Controls.Add(Me.Label3)
        Me.TabPageGrowthCurveGroups.Name = "TabPageGrowthCurveGroups"
        Me.TabPageGrowthCurveGroups.UseVisualStyleBackColor = True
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
        'ButtonRemoveGCGroup
        '
        resources.ApplyResources(Me.ButtonRemoveGCGroup, "ButtonRemoveGCGroup")
        Me.ButtonRemoveGCGroup.Name = "ButtonRemoveGCGroup"
        '
        'TabPageGrowthMultipliers
        '
        resources.ApplyResources(Me.TabPageGrowthMultipliers, "TabPageGrowthMultipliers")
        Me.TabPageGrowthMultipliers.Controls.Add(Me.ButtonSaveMultipliers)
        Me.TabPageGrowthMultipliers.Controls.Add(Me.DataGridViewGrowthCurveGroupLookup)
        Me.TabPageGrowthMultipliers.Name = "TabPageGrowthMultipliers"
        Me.TabPageGrowthMultipliers.UseVisualStyleBackColor = True
        '
        'ButtonSaveMultipliers
        '
        resources.ApplyResources(Me.ButtonSaveMultipliers, "ButtonSaveMultipliers")
        Me.ButtonSaveMultipliers.Name = "ButtonSaveMultipliers"
        Me.ButtonSaveMultipliers.UseVisualStyleBackColor = True
        '
        'DataGridViewGrowthCurveGroupLookup
        '
        resources.ApplyResources(Me.DataGridViewGrowthCurveGroupLookup, "DataGridViewGrowthCurveGroupLookup")
        Me.DataGridViewGrowthCurveGroupLookup.AllowUserToAddRows = False
        Me.DataGridViewGrowthCurveGroupLookup.AllowUserToDeleteRows = False
        Me.DataGridViewGrowthCurveGroupLookup.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewGrowthCurveGroupLookup.Name = "DataGridViewGrowthCurveGroupLookup"
        '
        'ButtonRemoveGrowthMultScenario
        '
        resources.ApplyResources(Me.ButtonRemoveGrowthMultScenario, "ButtonRemoveGrowthMultScenario")
        Me.ButtonRemoveGrowthMultScenario.Name = "ButtonRemoveGrowthMultScenario"
        Me.ButtonRemoveGrowthMultScenario.UseVisualStyleBackColor = True
        '
        'ButtonAddScenario
        '
        resources.ApplyResources(Me.ButtonAddScenario, "ButtonAddScenario")
        Me.ButtonAddScenario.Name = "ButtonAddScenario"
        Me.ButtonAddScenario.UseVisualStyleBackColor = True
        '
        'FrmGrowthMultiplierComposer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ButtonAddScenario)
        Me.Controls.Add(Me.ButtonRemoveGrowthMultScenario)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListBoxGrowthMultiplierScenarios)
        Me.Name = "FrmGrowthMultiplierComposer"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageGrowthCurveGroups.ResumeLayout(False)
        Me.TabPageGrowthCurveGroups.PerformLayout()
        Me.TabPageGrowthMultipliers.ResumeLayout(False)
        CType(Me.DataGridViewGrowthCurveGroupLookup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListBoxGrowthMultiplierScenarios As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonAddGroupLookup As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ListBoxAvailableGrowthCurveGroups As System.Windows.Forms.ListBox
    Friend WithEvents TextBoxGroupName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxGroupDescription As System.Windows.Forms.TextBox
    Friend WithEvents ListBoxTakenGrowthCurveGroups As System.Windows.Forms.ListBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageGrowthCurveGroups As System.Windows.Forms.TabPage
    Friend WithEvents TabPageGrowthMultipliers As System.Windows.Forms.TabPage
    Friend WithEvents ButtonRemoveGCGroup As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewGrowthCurveGroupLookup As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonSaveGroup As System.Windows.Forms.Button
    Friend WithEvents ButtonRemoveGrowthMultScenario As System.Windows.Forms.Button
    Friend WithEvents ButtonAddScenario As System.Windows.Forms.Button
    Friend WithEvents ButtonSaveMultipliers As System.Windows.Forms.Button

End Class
