<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNonForestComposer
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNonForestComposer))
        Me.tipStd = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonAddScenario = New System.Windows.Forms.Button
        Me.ButtonRemoveScenario = New System.Windows.Forms.Button
        Me.TextBoxGroupName = New System.Windows.Forms.TextBox
        Me.TextBoxGroupDescription = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.LabelStandInitNonForestScenarios = New System.Windows.Forms.Label
        Me.ListBoxStandInitNonForestScenario = New System.Windows.Forms.ListBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.ComboBoxInventoryGroup = New System.Windows.Forms.ComboBox
        Me.ButtonSaveParameters = New System.Windows.Forms.Button
        Me.TabControlParameters = New System.Windows.Forms.TabControl
        Me.TabPageDOM = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.BlackCPool = New System.Windows.Forms.TextBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.BranchSnagPoolC_HW = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.BranchSnagPoolC_SW = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.StemSnagPoolC_SW = New System.Windows.Forms.TextBox
        Me.StemSnagPoolC_HW = New System.Windows.Forms.TextBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.PSoilPoolC = New System.Windows.Forms.TextBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.MSoilPoolC = New System.Windows.Forms.TextBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.SSoilPoolC_BG = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.FSoilPoolC_BG = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.FSoilPoolC_AG = New System.Windows.Forms.TextBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.VFSoilPoolC_BG = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.VFSoilPoolC_AG = New System.Windows.Forms.TextBox
        Me.SSoilPoolC_AG = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.TotalSoilPoolCarbon = New System.Windows.Forms.TextBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.TabPageBiomass = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.HW_FineRootBiomassCarbon = New System.Windows.Forms.TextBox
        Me.HW_FoliageBiomassCarbon = New System.Windows.Forms.TextBox
        Me.HW_MerchantableBiomassCarbon = New System.Windows.Forms.TextBox
        Me.HW_OtherBiomassCarbon = New System.Windows.Forms.TextBox
        Me.HW_CoarseRootBiomassCarbon = New System.Windows.Forms.TextBox
        Me.HW_SubMerchantableBiomassCarbon = New System.Windows.Forms.TextBox
        Me.HW_TotalBiomassCarbon = New System.Windows.Forms.TextBox
        Me.SW_OtherBiomassCarbon = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.SW_FineRootBiomassCarbon = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.SW_CoarseRootBiomassCarbon = New System.Windows.Forms.TextBox
        Me.SW_FoliageBiomassCarbon = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.SW_SubMerchantableBiomassCarbon = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.SW_MerchantableBiomassCarbon = New System.Windows.Forms.TextBox
        Me.SW_TotalBiomassCarbon = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.TabPageAccounting = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.isKF34 = New System.Windows.Forms.CheckBox
        Me.isKF33 = New System.Windows.Forms.CheckBox
        Me.UNFCCCYear = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.YearsSinceLUC = New System.Windows.Forms.TextBox
        Me.CreationDisturbance = New System.Windows.Forms.ComboBox
        Me.projectID = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.UNFCCProjectType = New System.Windows.Forms.TextBox
        Me.UNFCCForestType = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.errStd = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TabControlParameters.SuspendLayout()
        Me.TabPageDOM.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPageBiomass.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPageAccounting.SuspendLayout()
        CType(Me.errStd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tipStd
        '
        Me.tipStd.ShowAlways = True
        '
        'ButtonAddScenario
        '
        resources.ApplyResources(Me.ButtonAddScenario, "ButtonAddScenario")
        Me.errStd.SetError(Me.ButtonAddScenario, resources.GetString("ButtonAddScenario.Error"))
        Me.errStd.SetIconAlignment(Me.ButtonAddScenario, CType(resources.GetObject("ButtonAddScenario.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.ButtonAddScenario, CType(resources.GetObject("ButtonAddScenario.IconPadding"), Integer))
        Me.ButtonAddScenario.Name = "ButtonAddScenario"
        Me.tipStd.SetToolTip(Me.ButtonAddScenario, resources.GetString("ButtonAddScenario.ToolTip"))
        Me.ButtonAddScenario.UseVisualStyleBackColor = True
        '
        'ButtonRemoveScenario
        '
        resources.ApplyResources(Me.ButtonRemoveScenario, "ButtonRemoveScenario")
        Me.errStd.SetError(Me.ButtonRemoveScenario, resources.GetString("ButtonRemoveScenario.Error"))
        Me.errStd.SetIconAlignment(Me.ButtonRemoveScenario, CType(resources.GetObject("ButtonRemoveScenario.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.ButtonRemoveScenario, CType(resources.GetObject("ButtonRemoveScenario.IconPadding"), Integer))
        Me.ButtonRemoveScenario.Name = "ButtonRemoveScenario"
        Me.tipStd.SetToolTip(Me.ButtonRemoveScenario, resources.GetString("ButtonRemoveScenario.ToolTip"))
        Me.ButtonRemoveScenario.UseVisualStyleBackColor = True
        '
        'TextBoxGroupName
        '
        resources.ApplyResources(Me.TextBoxGroupName, "TextBoxGroupName")
        Me.errStd.SetError(Me.TextBoxGroupName, resources.GetString("TextBoxGroupName.Error"))
        Me.errStd.SetIconAlignment(Me.TextBoxGroupName, CType(resources.GetObject("TextBoxGroupName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.TextBoxGroupName, CType(resources.GetObject("TextBoxGroupName.IconPadding"), Integer))
        Me.TextBoxGroupName.Name = "TextBoxGroupName"
        Me.tipStd.SetToolTip(Me.TextBoxGroupName, resources.GetString("TextBoxGroupName.ToolTip"))
        '
        'TextBoxGroupDescription
        '
        resources.ApplyResources(Me.TextBoxGroupDescription, "TextBoxGroupDescription")
        Me.errStd.SetError(Me.TextBoxGroupDescription, resources.GetString("TextBoxGroupDescription.Error"))
        Me.errStd.SetIconAlignment(Me.TextBoxGroupDescription, CType(resources.GetObject("TextBoxGroupDescription.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.TextBoxGroupDescription, CType(resources.GetObject("TextBoxGroupDescription.IconPadding"), Integer))
        Me.TextBoxGroupDescription.Name = "TextBoxGroupDescription"
        Me.tipStd.SetToolTip(Me.TextBoxGroupDescription, resources.GetString("TextBoxGroupDescription.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.errStd.SetError(Me.Label3, resources.GetString("Label3.Error"))
        Me.errStd.SetIconAlignment(Me.Label3, CType(resources.GetObject("Label3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label3, CType(resources.GetObject("Label3.IconPadding"), Integer))
        Me.Label3.Name = "Label3"
        Me.tipStd.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.errStd.SetError(Me.Label9, resources.GetString("Label9.Error"))
        Me.errStd.SetIconAlignment(Me.Label9, CType(resources.GetObject("Label9.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label9, CType(resources.GetObject("Label9.IconPadding"), Integer))
        Me.Label9.Name = "Label9"
        Me.tipStd.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
        '
        'LabelStandInitNonForestScenarios
        '
        resources.ApplyResources(Me.LabelStandInitNonForestScenarios, "LabelStandInitNonForestScenarios")
        Me.errStd.SetError(Me.LabelStandInitNonForestScenarios, resources.GetString("LabelStandInitNonForestScenarios.Error"))
        Me.errStd.SetIconAlignment(Me.LabelStandInitNonForestScenarios, CType(resources.GetObject("LabelStandInitNonForestScenarios.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.LabelStandInitNonForestScenarios, CType(resources.GetObject("LabelStandInitNonForestScenarios.IconPadding"), Integer))
        Me.LabelStandInitNonForestScenarios.Name = "LabelStandInitNonForestScenarios"
        Me.tipStd.SetToolTip(Me.LabelStandInitNonForestScenarios, resources.GetString("LabelStandInitNonForestScenarios.ToolTip"))
        '
        'ListBoxStandInitNonForestScenario
        '
        resources.ApplyResources(Me.ListBoxStandInitNonForestScenario, "ListBoxStandInitNonForestScenario")
        Me.errStd.SetError(Me.ListBoxStandInitNonForestScenario, resources.GetString("ListBoxStandInitNonForestScenario.Error"))
        Me.errStd.SetIconAlignment(Me.ListBoxStandInitNonForestScenario, CType(resources.GetObject("ListBoxStandInitNonForestScenario.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.ListBoxStandInitNonForestScenario, CType(resources.GetObject("ListBoxStandInitNonForestScenario.IconPadding"), Integer))
        Me.ListBoxStandInitNonForestScenario.Name = "ListBoxStandInitNonForestScenario"
        Me.tipStd.SetToolTip(Me.ListBoxStandInitNonForestScenario, resources.GetString("ListBoxStandInitNonForestScenario.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.errStd.SetError(Me.Label10, resources.GetString("Label10.Error"))
        Me.errStd.SetIconAlignment(Me.Label10, CType(resources.GetObject("Label10.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label10, CType(resources.GetObject("Label10.IconPadding"), Integer))
        Me.Label10.Name = "Label10"
        Me.tipStd.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
        '
        'ComboBoxInventoryGroup
        '
        resources.ApplyResources(Me.ComboBoxInventoryGroup, "ComboBoxInventoryGroup")
        Me.errStd.SetError(Me.ComboBoxInventoryGroup, resources.GetString("ComboBoxInventoryGroup.Error"))
        Me.ComboBoxInventoryGroup.FormattingEnabled = True
        Me.errStd.SetIconAlignment(Me.ComboBoxInventoryGroup, CType(resources.GetObject("ComboBoxInventoryGroup.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.ComboBoxInventoryGroup, CType(resources.GetObject("ComboBoxInventoryGroup.IconPadding"), Integer))
        Me.ComboBoxInventoryGroup.Name = "ComboBoxInventoryGroup"
        Me.tipStd.SetToolTip(Me.ComboBoxInventoryGroup, resources.GetString("ComboBoxInventoryGroup.ToolTip"))
        '
        'ButtonSaveParameters
        '
        resources.ApplyResources(Me.ButtonSaveParameters, "ButtonSaveParameters")
        Me.errStd.SetError(Me.ButtonSaveParameters, resources.GetString("ButtonSaveParameters.Error"))
        Me.errStd.SetIconAlignment(Me.ButtonSaveParameters, CType(resources.GetObject("ButtonSaveParameters.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.ButtonSaveParameters, CType(resources.GetObject("ButtonSaveParameters.IconPadding"), Integer))
        Me.ButtonSaveParameters.Name = "ButtonSaveParameters"
        Me.tipStd.SetToolTip(Me.ButtonSaveParameters, resources.GetString("ButtonSaveParameters.ToolTip"))
        Me.ButtonSaveParameters.UseVisualStyleBackColor = True
        '
        'TabControlParameters
        '
        resources.ApplyResources(Me.TabControlParameters, "TabControlParameters")
        Me.TabControlParameters.Controls.Add(Me.TabPageDOM)
        Me.TabControlParameters.Controls.Add(Me.TabPageBiomass)
        Me.TabControlParameters.Controls.Add(Me.TabPageAccounting)
        Me.errStd.SetError(Me.TabControlParameters, resources.GetString("TabControlParameters.Error"))
        Me.errStd.SetIconAlignment(Me.TabControlParameters, CType(resources.GetObject("TabControlParameters.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.TabControlParameters, CType(resources.GetObject("TabControlParameters.IconPadding"), Integer))
        Me.TabControlParameters.Name = "TabControlParameters"
        Me.TabControlParameters.SelectedIndex = 0
        Me.tipStd.SetToolTip(Me.TabControlParameters, resources.GetString("TabControlParameters.ToolTip"))
        '
        'TabPageDOM
        '
        resources.ApplyResources(Me.TabPageDOM, "TabPageDOM")
        Me.TabPageDOM.Controls.Add(Me.GroupBox4)
        Me.TabPageDOM.Name = "TabPageDOM"
        Me.tipStd.SetToolTip(Me.TabPageDOM, resources.GetString("TabPageDOM.ToolTip"))
        Me.TabPageDOM.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.BlackCPool)
        Me.GroupBox4.Controls.Add(Me.Label50)
        Me.GroupBox4.Controls.Add(Me.BranchSnagPoolC_HW)
        Me.GroupBox4.Controls.Add(Me.Label51)
        Me.GroupBox4.Controls.Add(Me.BranchSnagPoolC_SW)
        Me.GroupBox4.Controls.Add(Me.Label53)
        Me.GroupBox4.Controls.Add(Me.StemSnagPoolC_SW)
        Me.GroupBox4.Controls.Add(Me.StemSnagPoolC_HW)
        Me.GroupBox4.Controls.Add(Me.Label54)
        Me.GroupBox4.Controls.Add(Me.PSoilPoolC)
        Me.GroupBox4.Controls.Add(Me.Label49)
        Me.GroupBox4.Controls.Add(Me.MSoilPoolC)
        Me.GroupBox4.Controls.Add(Me.Label48)
        Me.GroupBox4.Controls.Add(Me.SSoilPoolC_BG)
        Me.GroupBox4.Controls.Add(Me.Label42)
        Me.GroupBox4.Controls.Add(Me.FSoilPoolC_BG)
        Me.GroupBox4.Controls.Add(Me.Label43)
        Me.GroupBox4.Controls.Add(Me.FSoilPoolC_AG)
        Me.GroupBox4.Controls.Add(Me.Label44)
        Me.GroupBox4.Controls.Add(Me.VFSoilPoolC_BG)
        Me.GroupBox4.Controls.Add(Me.Label45)
        Me.GroupBox4.Controls.Add(Me.VFSoilPoolC_AG)
        Me.GroupBox4.Controls.Add(Me.SSoilPoolC_AG)
        Me.GroupBox4.Controls.Add(Me.Label46)
        Me.GroupBox4.Controls.Add(Me.TotalSoilPoolCarbon)
        Me.GroupBox4.Controls.Add(Me.Label47)
        Me.GroupBox4.Controls.Add(Me.Label52)
        Me.errStd.SetError(Me.GroupBox4, resources.GetString("GroupBox4.Error"))
        Me.errStd.SetIconAlignment(Me.GroupBox4, CType(resources.GetObject("GroupBox4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.GroupBox4, CType(resources.GetObject("GroupBox4.IconPadding"), Integer))
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        Me.tipStd.SetToolTip(Me.GroupBox4, resources.GetString("GroupBox4.ToolTip"))
        '
        'BlackCPool
        '
        resources.ApplyResources(Me.BlackCPool, "BlackCPool")
        Me.BlackCPool.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.BlackCPool, resources.GetString("BlackCPool.Error"))
        Me.errStd.SetIconAlignment(Me.BlackCPool, CType(resources.GetObject("BlackCPool.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.BlackCPool, CType(resources.GetObject("BlackCPool.IconPadding"), Integer))
        Me.BlackCPool.Name = "BlackCPool"
        Me.tipStd.SetToolTip(Me.BlackCPool, resources.GetString("BlackCPool.ToolTip"))
        '
        'Label50
        '
        resources.ApplyResources(Me.Label50, "Label50")
        Me.errStd.SetError(Me.Label50, resources.GetString("Label50.Error"))
        Me.errStd.SetIconAlignment(Me.Label50, CType(resources.GetObject("Label50.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label50, CType(resources.GetObject("Label50.IconPadding"), Integer))
        Me.Label50.Name = "Label50"
        Me.tipStd.SetToolTip(Me.Label50, resources.GetString("Label50.ToolTip"))
        '
        'BranchSnagPoolC_HW
        '
        resources.ApplyResources(Me.BranchSnagPoolC_HW, "BranchSnagPoolC_HW")
        Me.BranchSnagPoolC_HW.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.BranchSnagPoolC_HW, resources.GetString("BranchSnagPoolC_HW.Error"))
        Me.errStd.SetIconAlignment(Me.BranchSnagPoolC_HW, CType(resources.GetObject("BranchSnagPoolC_HW.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.BranchSnagPoolC_HW, CType(resources.GetObject("BranchSnagPoolC_HW.IconPadding"), Integer))
        Me.BranchSnagPoolC_HW.Name = "BranchSnagPoolC_HW"
        Me.tipStd.SetToolTip(Me.BranchSnagPoolC_HW, resources.GetString("BranchSnagPoolC_HW.ToolTip"))
        '
        'Label51
        '
        resources.ApplyResources(Me.Label51, "Label51")
        Me.errStd.SetError(Me.Label51, resources.GetString("Label51.Error"))
        Me.errStd.SetIconAlignment(Me.Label51, CType(resources.GetObject("Label51.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label51, CType(resources.GetObject("Label51.IconPadding"), Integer))
        Me.Label51.Name = "Label51"
        Me.tipStd.SetToolTip(Me.Label51, resources.GetString("Label51.ToolTip"))
        '
        'BranchSnagPoolC_SW
        '
        resources.ApplyResources(Me.BranchSnagPoolC_SW, "BranchSnagPoolC_SW")
        Me.BranchSnagPoolC_SW.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.BranchSnagPoolC_SW, resources.GetString("BranchSnagPoolC_SW.Error"))
        Me.errStd.SetIconAlignment(Me.BranchSnagPoolC_SW, CType(resources.GetObject("BranchSnagPoolC_SW.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.BranchSnagPoolC_SW, CType(resources.GetObject("BranchSnagPoolC_SW.IconPadding"), Integer))
        Me.BranchSnagPoolC_SW.Name = "BranchSnagPoolC_SW"
        Me.tipStd.SetToolTip(Me.BranchSnagPoolC_SW, resources.GetString("BranchSnagPoolC_SW.ToolTip"))
        '
        'Label53
        '
        resources.ApplyResources(Me.Label53, "Label53")
        Me.errStd.SetError(Me.Label53, resources.GetString("Label53.Error"))
        Me.errStd.SetIconAlignment(Me.Label53, CType(resources.GetObject("Label53.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label53, CType(resources.GetObject("Label53.IconPadding"), Integer))
        Me.Label53.Name = "Label53"
        Me.tipStd.SetToolTip(Me.Label53, resources.GetString("Label53.ToolTip"))
        '
        'StemSnagPoolC_SW
        '
        resources.ApplyResources(Me.StemSnagPoolC_SW, "StemSnagPoolC_SW")
        Me.StemSnagPoolC_SW.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.StemSnagPoolC_SW, resources.GetString("StemSnagPoolC_SW.Error"))
        Me.errStd.SetIconAlignment(Me.StemSnagPoolC_SW, CType(resources.GetObject("StemSnagPoolC_SW.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.StemSnagPoolC_SW, CType(resources.GetObject("StemSnagPoolC_SW.IconPadding"), Integer))
        Me.StemSnagPoolC_SW.Name = "StemSnagPoolC_SW"
        Me.tipStd.SetToolTip(Me.StemSnagPoolC_SW, resources.GetString("StemSnagPoolC_SW.ToolTip"))
        '
        'StemSnagPoolC_HW
        '
        resources.ApplyResources(Me.StemSnagPoolC_HW, "StemSnagPoolC_HW")
        Me.StemSnagPoolC_HW.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.StemSnagPoolC_HW, resources.GetString("StemSnagPoolC_HW.Error"))
        Me.errStd.SetIconAlignment(Me.StemSnagPoolC_HW, CType(resources.GetObject("StemSnagPoolC_HW.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.StemSnagPoolC_HW, CType(resources.GetObject("StemSnagPoolC_HW.IconPadding"), Integer))
        Me.StemSnagPoolC_HW.Name = "StemSnagPoolC_HW"
        Me.tipStd.SetToolTip(Me.StemSnagPoolC_HW, resources.GetString("StemSnagPoolC_HW.ToolTip"))
        '
        'Label54
        '
        resources.ApplyResources(Me.Label54, "Label54")
        Me.errStd.SetError(Me.Label54, resources.GetString("Label54.Error"))
        Me.errStd.SetIconAlignment(Me.Label54, CType(resources.GetObject("Label54.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label54, CType(resources.GetObject("Label54.IconPadding"), Integer))
        Me.Label54.Name = "Label54"
        Me.tipStd.SetToolTip(Me.Label54, resources.GetString("Label54.ToolTip"))
        '
        'PSoilPoolC
        '
        resources.ApplyResources(Me.PSoilPoolC, "PSoilPoolC")
        Me.PSoilPoolC.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.PSoilPoolC, resources.GetString("PSoilPoolC.Error"))
        Me.errStd.SetIconAlignment(Me.PSoilPoolC, CType(resources.GetObject("PSoilPoolC.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.PSoilPoolC, CType(resources.GetObject("PSoilPoolC.IconPadding"), Integer))
        Me.PSoilPoolC.Name = "PSoilPoolC"
        Me.tipStd.SetToolTip(Me.PSoilPoolC, resources.GetString("PSoilPoolC.ToolTip"))
        '
        'Label49
        '
        resources.ApplyResources(Me.Label49, "Label49")
        Me.errStd.SetError(Me.Label49, resources.GetString("Label49.Error"))
        Me.errStd.SetIconAlignment(Me.Label49, CType(resources.GetObject("Label49.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label49, CType(resources.GetObject("Label49.IconPadding"), Integer))
        Me.Label49.Name = "Label49"
        Me.tipStd.SetToolTip(Me.Label49, resources.GetString("Label49.ToolTip"))
        '
        'MSoilPoolC
        '
        resources.ApplyResources(Me.MSoilPoolC, "MSoilPoolC")
        Me.MSoilPoolC.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.MSoilPoolC, resources.GetString("MSoilPoolC.Error"))
        Me.errStd.SetIconAlignment(Me.MSoilPoolC, CType(resources.GetObject("MSoilPoolC.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.MSoilPoolC, CType(resources.GetObject("MSoilPoolC.IconPadding"), Integer))
        Me.MSoilPoolC.Name = "MSoilPoolC"
        Me.tipStd.SetToolTip(Me.MSoilPoolC, resources.GetString("MSoilPoolC.ToolTip"))
        '
        'Label48
        '
        resources.ApplyResources(Me.Label48, "Label48")
        Me.errStd.SetError(Me.Label48, resources.GetString("Label48.Error"))
        Me.errStd.SetIconAlignment(Me.Label48, CType(resources.GetObject("Label48.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label48, CType(resources.GetObject("Label48.IconPadding"), Integer))
        Me.Label48.Name = "Label48"
        Me.tipStd.SetToolTip(Me.Label48, resources.GetString("Label48.ToolTip"))
        '
        'SSoilPoolC_BG
        '
        resources.ApplyResources(Me.SSoilPoolC_BG, "SSoilPoolC_BG")
        Me.SSoilPoolC_BG.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.SSoilPoolC_BG, resources.GetString("SSoilPoolC_BG.Error"))
        Me.errStd.SetIconAlignment(Me.SSoilPoolC_BG, CType(resources.GetObject("SSoilPoolC_BG.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.SSoilPoolC_BG, CType(resources.GetObject("SSoilPoolC_BG.IconPadding"), Integer))
        Me.SSoilPoolC_BG.Name = "SSoilPoolC_BG"
        Me.tipStd.SetToolTip(Me.SSoilPoolC_BG, resources.GetString("SSoilPoolC_BG.ToolTip"))
        '
        'Label42
        '
        resources.ApplyResources(Me.Label42, "Label42")
        Me.errStd.SetError(Me.Label42, resources.GetString("Label42.Error"))
        Me.errStd.SetIconAlignment(Me.Label42, CType(resources.GetObject("Label42.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label42, CType(resources.GetObject("Label42.IconPadding"), Integer))
        Me.Label42.Name = "Label42"
        Me.tipStd.SetToolTip(Me.Label42, resources.GetString("Label42.ToolTip"))
        '
        'FSoilPoolC_BG
        '
        resources.ApplyResources(Me.FSoilPoolC_BG, "FSoilPoolC_BG")
        Me.FSoilPoolC_BG.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.FSoilPoolC_BG, resources.GetString("FSoilPoolC_BG.Error"))
        Me.errStd.SetIconAlignment(Me.FSoilPoolC_BG, CType(resources.GetObject("FSoilPoolC_BG.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.FSoilPoolC_BG, CType(resources.GetObject("FSoilPoolC_BG.IconPadding"), Integer))
        Me.FSoilPoolC_BG.Name = "FSoilPoolC_BG"
        Me.tipStd.SetToolTip(Me.FSoilPoolC_BG, resources.GetString("FSoilPoolC_BG.ToolTip"))
        '
        'Label43
        '
        resources.ApplyResources(Me.Label43, "Label43")
        Me.errStd.SetError(Me.Label43, resources.GetString("Label43.Error"))
        Me.errStd.SetIconAlignment(Me.Label43, CType(resources.GetObject("Label43.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label43, CType(resources.GetObject("Label43.IconPadding"), Integer))
        Me.Label43.Name = "Label43"
        Me.tipStd.SetToolTip(Me.Label43, resources.GetString("Label43.ToolTip"))
        '
        'FSoilPoolC_AG
        '
        resources.ApplyResources(Me.FSoilPoolC_AG, "FSoilPoolC_AG")
        Me.FSoilPoolC_AG.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.FSoilPoolC_AG, resources.GetString("FSoilPoolC_AG.Error"))
        Me.errStd.SetIconAlignment(Me.FSoilPoolC_AG, CType(resources.GetObject("FSoilPoolC_AG.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.FSoilPoolC_AG, CType(resources.GetObject("FSoilPoolC_AG.IconPadding"), Integer))
        Me.FSoilPoolC_AG.Name = "FSoilPoolC_AG"
        Me.tipStd.SetToolTip(Me.FSoilPoolC_AG, resources.GetString("FSoilPoolC_AG.ToolTip"))
        '
        'Label44
        '
        resources.ApplyResources(Me.Label44, "Label44")
        Me.errStd.SetError(Me.Label44, resources.GetString("Label44.Error"))
        Me.errStd.SetIconAlignment(Me.Label44, CType(resources.GetObject("Label44.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label44, CType(resources.GetObject("Label44.IconPadding"), Integer))
        Me.Label44.Name = "Label44"
        Me.tipStd.SetToolTip(Me.Label44, resources.GetString("Label44.ToolTip"))
        '
        'VFSoilPoolC_BG
        '
        resources.ApplyResources(Me.VFSoilPoolC_BG, "VFSoilPoolC_BG")
        Me.VFSoilPoolC_BG.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.VFSoilPoolC_BG, resources.GetString("VFSoilPoolC_BG.Error"))
        Me.errStd.SetIconAlignment(Me.VFSoilPoolC_BG, CType(resources.GetObject("VFSoilPoolC_BG.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.VFSoilPoolC_BG, CType(resources.GetObject("VFSoilPoolC_BG.IconPadding"), Integer))
        Me.VFSoilPoolC_BG.Name = "VFSoilPoolC_BG"
        Me.tipStd.SetToolTip(Me.VFSoilPoolC_BG, resources.GetString("VFSoilPoolC_BG.ToolTip"))
        '
        'Label45
        '
        resources.ApplyResources(Me.Label45, "Label45")
        Me.errStd.SetError(Me.Label45, resources.GetString("Label45.Error"))
        Me.errStd.SetIconAlignment(Me.Label45, CType(resources.GetObject("Label45.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label45, CType(resources.GetObject("Label45.IconPadding"), Integer))
        Me.Label45.Name = "Label45"
        Me.tipStd.SetToolTip(Me.Label45, resources.GetString("Label45.ToolTip"))
        '
        'VFSoilPoolC_AG
        '
        resources.ApplyResources(Me.VFSoilPoolC_AG, "VFSoilPoolC_AG")
        Me.VFSoilPoolC_AG.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.VFSoilPoolC_AG, resources.GetString("VFSoilPoolC_AG.Error"))
        Me.errStd.SetIconAlignment(Me.VFSoilPoolC_AG, CType(resources.GetObject("VFSoilPoolC_AG.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.VFSoilPoolC_AG, CType(resources.GetObject("VFSoilPoolC_AG.IconPadding"), Integer))
        Me.VFSoilPoolC_AG.Name = "VFSoilPoolC_AG"
        Me.tipStd.SetToolTip(Me.VFSoilPoolC_AG, resources.GetString("VFSoilPoolC_AG.ToolTip"))
        '
        'SSoilPoolC_AG
        '
        resources.ApplyResources(Me.SSoilPoolC_AG, "SSoilPoolC_AG")
        Me.SSoilPoolC_AG.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.SSoilPoolC_AG, resources.GetString("SSoilPoolC_AG.Error"))
        Me.errStd.SetIconAlignment(Me.SSoilPoolC_AG, CType(resources.GetObject("SSoilPoolC_AG.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.SSoilPoolC_AG, CType(resources.GetObject("SSoilPoolC_AG.IconPadding"), Integer))
        Me.SSoilPoolC_AG.Name = "SSoilPoolC_AG"
        Me.tipStd.SetToolTip(Me.SSoilPoolC_AG, resources.GetString("SSoilPoolC_AG.ToolTip"))
        '
        'Label46
        '
        resources.ApplyResources(Me.Label46, "Label46")
        Me.errStd.SetError(Me.Label46, resources.GetString("Label46.Error"))
        Me.errStd.SetIconAlignment(Me.Label46, CType(resources.GetObject("Label46.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label46, CType(resources.GetObject("Label46.IconPadding"), Integer))
        Me.Label46.Name = "Label46"
        Me.tipStd.SetToolTip(Me.Label46, resources.GetString("Label46.ToolTip"))
        '
        'TotalSoilPoolCarbon
        '
        resources.ApplyResources(Me.TotalSoilPoolCarbon, "TotalSoilPoolCarbon")
        Me.TotalSoilPoolCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.TotalSoilPoolCarbon, resources.GetString("TotalSoilPoolCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.TotalSoilPoolCarbon, CType(resources.GetObject("TotalSoilPoolCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.TotalSoilPoolCarbon, CType(resources.GetObject("TotalSoilPoolCarbon.IconPadding"), Integer))
        Me.TotalSoilPoolCarbon.Name = "TotalSoilPoolCarbon"
        Me.TotalSoilPoolCarbon.ReadOnly = True
        Me.tipStd.SetToolTip(Me.TotalSoilPoolCarbon, resources.GetString("TotalSoilPoolCarbon.ToolTip"))
        '
        'Label47
        '
        resources.ApplyResources(Me.Label47, "Label47")
        Me.errStd.SetError(Me.Label47, resources.GetString("Label47.Error"))
        Me.errStd.SetIconAlignment(Me.Label47, CType(resources.GetObject("Label47.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label47, CType(resources.GetObject("Label47.IconPadding"), Integer))
        Me.Label47.Name = "Label47"
        Me.tipStd.SetToolTip(Me.Label47, resources.GetString("Label47.ToolTip"))
        '
        'Label52
        '
        resources.ApplyResources(Me.Label52, "Label52")
        Me.errStd.SetError(Me.Label52, resources.GetString("Label52.Error"))
        Me.errStd.SetIconAlignment(Me.Label52, CType(resources.GetObject("Label52.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label52, CType(resources.GetObject("Label52.IconPadding"), Integer))
        Me.Label52.Name = "Label52"
        Me.tipStd.SetToolTip(Me.Label52, resources.GetString("Label52.ToolTip"))
        '
        'TabPageBiomass
        '
        resources.ApplyResources(Me.TabPageBiomass, "TabPageBiomass")
        Me.TabPageBiomass.Controls.Add(Me.GroupBox1)
        Me.TabPageBiomass.Name = "TabPageBiomass"
        Me.tipStd.SetToolTip(Me.TabPageBiomass, resources.GetString("TabPageBiomass.ToolTip"))
        Me.TabPageBiomass.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.HW_FineRootBiomassCarbon)
        Me.GroupBox1.Controls.Add(Me.HW_FoliageBiomassCarbon)
        Me.GroupBox1.Controls.Add(Me.HW_MerchantableBiomassCarbon)
        Me.GroupBox1.Controls.Add(Me.HW_OtherBiomassCarbon)
        Me.GroupBox1.Controls.Add(Me.HW_CoarseRootBiomassCarbon)
        Me.GroupBox1.Controls.Add(Me.HW_SubMerchantableBiomassCarbon)
        Me.GroupBox1.Controls.Add(Me.HW_TotalBiomassCarbon)
        Me.GroupBox1.Controls.Add(Me.SW_OtherBiomassCarbon)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.SW_FineRootBiomassCarbon)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.SW_CoarseRootBiomassCarbon)
        Me.GroupBox1.Controls.Add(Me.SW_FoliageBiomassCarbon)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.SW_SubMerchantableBiomassCarbon)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.SW_MerchantableBiomassCarbon)
        Me.GroupBox1.Controls.Add(Me.SW_TotalBiomassCarbon)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.errStd.SetError(Me.GroupBox1, resources.GetString("GroupBox1.Error"))
        Me.errStd.SetIconAlignment(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconPadding"), Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.tipStd.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.errStd.SetError(Me.Label8, resources.GetString("Label8.Error"))
        Me.errStd.SetIconAlignment(Me.Label8, CType(resources.GetObject("Label8.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label8, CType(resources.GetObject("Label8.IconPadding"), Integer))
        Me.Label8.Name = "Label8"
        Me.tipStd.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.errStd.SetError(Me.Label7, resources.GetString("Label7.Error"))
        Me.errStd.SetIconAlignment(Me.Label7, CType(resources.GetObject("Label7.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label7, CType(resources.GetObject("Label7.IconPadding"), Integer))
        Me.Label7.Name = "Label7"
        Me.tipStd.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.errStd.SetError(Me.Label6, resources.GetString("Label6.Error"))
        Me.errStd.SetIconAlignment(Me.Label6, CType(resources.GetObject("Label6.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label6, CType(resources.GetObject("Label6.IconPadding"), Integer))
        Me.Label6.Name = "Label6"
        Me.tipStd.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.errStd.SetError(Me.Label5, resources.GetString("Label5.Error"))
        Me.errStd.SetIconAlignment(Me.Label5, CType(resources.GetObject("Label5.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label5, CType(resources.GetObject("Label5.IconPadding"), Integer))
        Me.Label5.Name = "Label5"
        Me.tipStd.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'HW_FineRootBiomassCarbon
        '
        resources.ApplyResources(Me.HW_FineRootBiomassCarbon, "HW_FineRootBiomassCarbon")
        Me.HW_FineRootBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.HW_FineRootBiomassCarbon, resources.GetString("HW_FineRootBiomassCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.HW_FineRootBiomassCarbon, CType(resources.GetObject("HW_FineRootBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.HW_FineRootBiomassCarbon, CType(resources.GetObject("HW_FineRootBiomassCarbon.IconPadding"), Integer))
        Me.HW_FineRootBiomassCarbon.Name = "HW_FineRootBiomassCarbon"
        Me.tipStd.SetToolTip(Me.HW_FineRootBiomassCarbon, resources.GetString("HW_FineRootBiomassCarbon.ToolTip"))
        '
        'HW_FoliageBiomassCarbon
        '
        resources.ApplyResources(Me.HW_FoliageBiomassCarbon, "HW_FoliageBiomassCarbon")
        Me.HW_FoliageBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.HW_FoliageBiomassCarbon, resources.GetString("HW_FoliageBiomassCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.HW_FoliageBiomassCarbon, CType(resources.GetObject("HW_FoliageBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.HW_FoliageBiomassCarbon, CType(resources.GetObject("HW_FoliageBiomassCarbon.IconPadding"), Integer))
        Me.HW_FoliageBiomassCarbon.Name = "HW_FoliageBiomassCarbon"
        Me.tipStd.SetToolTip(Me.HW_FoliageBiomassCarbon, resources.GetString("HW_FoliageBiomassCarbon.ToolTip"))
        '
        'HW_MerchantableBiomassCarbon
        '
        resources.ApplyResources(Me.HW_MerchantableBiomassCarbon, "HW_MerchantableBiomassCarbon")
        Me.HW_MerchantableBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.HW_MerchantableBiomassCarbon, resources.GetString("HW_MerchantableBiomassCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.HW_MerchantableBiomassCarbon, CType(resources.GetObject("HW_MerchantableBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.HW_MerchantableBiomassCarbon, CType(resources.GetObject("HW_MerchantableBiomassCarbon.IconPadding"), Integer))
        Me.HW_MerchantableBiomassCarbon.Name = "HW_MerchantableBiomassCarbon"
        Me.tipStd.SetToolTip(Me.HW_MerchantableBiomassCarbon, resources.GetString("HW_MerchantableBiomassCarbon.ToolTip"))
        '
        'HW_OtherBiomassCarbon
        '
        resources.ApplyResources(Me.HW_OtherBiomassCarbon, "HW_OtherBiomassCarbon")
        Me.HW_OtherBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.HW_OtherBiomassCarbon, resources.GetString("HW_OtherBiomassCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.HW_OtherBiomassCarbon, CType(resources.GetObject("HW_OtherBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.HW_OtherBiomassCarbon, CType(resources.GetObject("HW_OtherBiomassCarbon.IconPadding"), Integer))
        Me.HW_OtherBiomassCarbon.Name = "HW_OtherBiomassCarbon"
        Me.tipStd.SetToolTip(Me.HW_OtherBiomassCarbon, resources.GetString("HW_OtherBiomassCarbon.ToolTip"))
        '
        'HW_CoarseRootBiomassCarbon
        '
        resources.ApplyResources(Me.HW_CoarseRootBiomassCarbon, "HW_CoarseRootBiomassCarbon")
        Me.HW_CoarseRootBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.HW_CoarseRootBiomassCarbon, resources.GetString("HW_CoarseRootBiomassCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.HW_CoarseRootBiomassCarbon, CType(resources.GetObject("HW_CoarseRootBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.HW_CoarseRootBiomassCarbon, CType(resources.GetObject("HW_CoarseRootBiomassCarbon.IconPadding"), Integer))
        Me.HW_CoarseRootBiomassCarbon.Name = "HW_CoarseRootBiomassCarbon"
        Me.tipStd.SetToolTip(Me.HW_CoarseRootBiomassCarbon, resources.GetString("HW_CoarseRootBiomassCarbon.ToolTip"))
        '
        'HW_SubMerchantableBiomassCarbon
        '
        resources.ApplyResources(Me.HW_SubMerchantableBiomassCarbon, "HW_SubMerchantableBiomassCarbon")
        Me.HW_SubMerchantableBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.HW_SubMerchantableBiomassCarbon, resources.GetString("HW_SubMerchantableBiomassCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.HW_SubMerchantableBiomassCarbon, CType(resources.GetObject("HW_SubMerchantableBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.HW_SubMerchantableBiomassCarbon, CType(resources.GetObject("HW_SubMerchantableBiomassCarbon.IconPadding"), Integer))
        Me.HW_SubMerchantableBiomassCarbon.Name = "HW_SubMerchantableBiomassCarbon"
        Me.tipStd.SetToolTip(Me.HW_SubMerchantableBiomassCarbon, resources.GetString("HW_SubMerchantableBiomassCarbon.ToolTip"))
        '
        'HW_TotalBiomassCarbon
        '
        resources.ApplyResources(Me.HW_TotalBiomassCarbon, "HW_TotalBiomassCarbon")
        Me.HW_TotalBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.HW_TotalBiomassCarbon, resources.GetString("HW_TotalBiomassCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.HW_TotalBiomassCarbon, CType(resources.GetObject("HW_TotalBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.HW_TotalBiomassCarbon, CType(resources.GetObject("HW_TotalBiomassCarbon.IconPadding"), Integer))
        Me.HW_TotalBiomassCarbon.Name = "HW_TotalBiomassCarbon"
        Me.HW_TotalBiomassCarbon.ReadOnly = True
        Me.tipStd.SetToolTip(Me.HW_TotalBiomassCarbon, resources.GetString("HW_TotalBiomassCarbon.ToolTip"))
        '
        'SW_OtherBiomassCarbon
        '
        resources.ApplyResources(Me.SW_OtherBiomassCarbon, "SW_OtherBiomassCarbon")
        Me.SW_OtherBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.SW_OtherBiomassCarbon, resources.GetString("SW_OtherBiomassCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.SW_OtherBiomassCarbon, CType(resources.GetObject("SW_OtherBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.SW_OtherBiomassCarbon, CType(resources.GetObject("SW_OtherBiomassCarbon.IconPadding"), Integer))
        Me.SW_OtherBiomassCarbon.Name = "SW_OtherBiomassCarbon"
        Me.tipStd.SetToolTip(Me.SW_OtherBiomassCarbon, resources.GetString("SW_OtherBiomassCarbon.ToolTip"))
        '
        'Label40
        '
        resources.ApplyResources(Me.Label40, "Label40")
        Me.errStd.SetError(Me.Label40, resources.GetString("Label40.Error"))
        Me.errStd.SetIconAlignment(Me.Label40, CType(resources.GetObject("Label40.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label40, CType(resources.GetObject("Label40.IconPadding"), Integer))
        Me.Label40.Name = "Label40"
        Me.tipStd.SetToolTip(Me.Label40, resources.GetString("Label40.ToolTip"))
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.errStd.SetError(Me.Label38, resources.GetString("Label38.Error"))
        Me.errStd.SetIconAlignment(Me.Label38, CType(resources.GetObject("Label38.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label38, CType(resources.GetObject("Label38.IconPadding"), Integer))
        Me.Label38.Name = "Label38"
        Me.tipStd.SetToolTip(Me.Label38, resources.GetString("Label38.ToolTip"))
        '
        'SW_FineRootBiomassCarbon
        '
        resources.ApplyResources(Me.SW_FineRootBiomassCarbon, "SW_FineRootBiomassCarbon")
        Me.SW_FineRootBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.SW_FineRootBiomassCarbon, resources.GetString("SW_FineRootBiomassCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.SW_FineRootBiomassCarbon, CType(resources.GetObject("SW_FineRootBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.SW_FineRootBiomassCarbon, CType(resources.GetObject("SW_FineRootBiomassCarbon.IconPadding"), Integer))
        Me.SW_FineRootBiomassCarbon.Name = "SW_FineRootBiomassCarbon"
        Me.tipStd.SetToolTip(Me.SW_FineRootBiomassCarbon, resources.GetString("SW_FineRootBiomassCarbon.ToolTip"))
        '
        'Label39
        '
        resources.ApplyResources(Me.Label39, "Label39")
        Me.errStd.SetError(Me.Label39, resources.GetString("Label39.Error"))
        Me.errStd.SetIconAlignment(Me.Label39, CType(resources.GetObject("Label39.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label39, CType(resources.GetObject("Label39.IconPadding"), Integer))
        Me.Label39.Name = "Label39"
        Me.tipStd.SetToolTip(Me.Label39, resources.GetString("Label39.ToolTip"))
        '
        'SW_CoarseRootBiomassCarbon
        '
        resources.ApplyResources(Me.SW_CoarseRootBiomassCarbon, "SW_CoarseRootBiomassCarbon")
        Me.SW_CoarseRootBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.SW_CoarseRootBiomassCarbon, resources.GetString("SW_CoarseRootBiomassCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.SW_CoarseRootBiomassCarbon, CType(resources.GetObject("SW_CoarseRootBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.SW_CoarseRootBiomassCarbon, CType(resources.GetObject("SW_CoarseRootBiomassCarbon.IconPadding"), Integer))
        Me.SW_CoarseRootBiomassCarbon.Name = "SW_CoarseRootBiomassCarbon"
        Me.tipStd.SetToolTip(Me.SW_CoarseRootBiomassCarbon, resources.GetString("SW_CoarseRootBiomassCarbon.ToolTip"))
        '
        'SW_FoliageBiomassCarbon
        '
        resources.ApplyResources(Me.SW_FoliageBiomassCarbon, "SW_FoliageBiomassCarbon")
        Me.SW_FoliageBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.SW_FoliageBiomassCarbon, resources.GetString("SW_FoliageBiomassCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.SW_FoliageBiomassCarbon, CType(resources.GetObject("SW_FoliageBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.SW_FoliageBiomassCarbon, CType(resources.GetObject("SW_FoliageBiomassCarbon.IconPadding"), Integer))
        Me.SW_FoliageBiomassCarbon.Name = "SW_FoliageBiomassCarbon"
        Me.tipStd.SetToolTip(Me.SW_FoliageBiomassCarbon, resources.GetString("SW_FoliageBiomassCarbon.ToolTip"))
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.errStd.SetError(Me.Label35, resources.GetString("Label35.Error"))
        Me.errStd.SetIconAlignment(Me.Label35, CType(resources.GetObject("Label35.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label35, CType(resources.GetObject("Label35.IconPadding"), Integer))
        Me.Label35.Name = "Label35"
        Me.tipStd.SetToolTip(Me.Label35, resources.GetString("Label35.ToolTip"))
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.errStd.SetError(Me.Label37, resources.GetString("Label37.Error"))
        Me.errStd.SetIconAlignment(Me.Label37, CType(resources.GetObject("Label37.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label37, CType(resources.GetObject("Label37.IconPadding"), Integer))
        Me.Label37.Name = "Label37"
        Me.tipStd.SetToolTip(Me.Label37, resources.GetString("Label37.ToolTip"))
        '
        'SW_SubMerchantableBiomassCarbon
        '
        resources.ApplyResources(Me.SW_SubMerchantableBiomassCarbon, "SW_SubMerchantableBiomassCarbon")
        Me.SW_SubMerchantableBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.SW_SubMerchantableBiomassCarbon, resources.GetString("SW_SubMerchantableBiomassCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.SW_SubMerchantableBiomassCarbon, CType(resources.GetObject("SW_SubMerchantableBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.SW_SubMerchantableBiomassCarbon, CType(resources.GetObject("SW_SubMerchantableBiomassCarbon.IconPadding"), Integer))
        Me.SW_SubMerchantableBiomassCarbon.Name = "SW_SubMerchantableBiomassCarbon"
        Me.tipStd.SetToolTip(Me.SW_SubMerchantableBiomassCarbon, resources.GetString("SW_SubMerchantableBiomassCarbon.ToolTip"))
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.errStd.SetError(Me.Label36, resources.GetString("Label36.Error"))
        Me.errStd.SetIconAlignment(Me.Label36, CType(resources.GetObject("Label36.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label36, CType(resources.GetObject("Label36.IconPadding"), Integer))
        Me.Label36.Name = "Label36"
        Me.tipStd.SetToolTip(Me.Label36, resources.GetString("Label36.ToolTip"))
        '
        'SW_MerchantableBiomassCarbon
        '
        resources.ApplyResources(Me.SW_MerchantableBiomassCarbon, "SW_MerchantableBiomassCarbon")
        Me.SW_MerchantableBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.SW_MerchantableBiomassCarbon, resources.GetString("SW_MerchantableBiomassCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.SW_MerchantableBiomassCarbon, CType(resources.GetObject("SW_MerchantableBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.SW_MerchantableBiomassCarbon, CType(resources.GetObject("SW_MerchantableBiomassCarbon.IconPadding"), Integer))
        Me.SW_MerchantableBiomassCarbon.Name = "SW_MerchantableBiomassCarbon"
        Me.tipStd.SetToolTip(Me.SW_MerchantableBiomassCarbon, resources.GetString("SW_MerchantableBiomassCarbon.ToolTip"))
        '
        'SW_TotalBiomassCarbon
        '
        resources.ApplyResources(Me.SW_TotalBiomassCarbon, "SW_TotalBiomassCarbon")
        Me.SW_TotalBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.SW_TotalBiomassCarbon, resources.GetString("SW_TotalBiomassCarbon.Error"))
        Me.errStd.SetIconAlignment(Me.SW_TotalBiomassCarbon, CType(resources.GetObject("SW_TotalBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.SW_TotalBiomassCarbon, CType(resources.GetObject("SW_TotalBiomassCarbon.IconPadding"), Integer))
        Me.SW_TotalBiomassCarbon.Name = "SW_TotalBiomassCarbon"
        Me.SW_TotalBiomassCarbon.ReadOnly = True
        Me.tipStd.SetToolTip(Me.SW_TotalBiomassCarbon, resources.GetString("SW_TotalBiomassCarbon.ToolTip"))
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.errStd.SetError(Me.Label34, resources.GetString("Label34.Error"))
        Me.errStd.SetIconAlignment(Me.Label34, CType(resources.GetObject("Label34.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label34, CType(resources.GetObject("Label34.IconPadding"), Integer))
        Me.Label34.Name = "Label34"
        Me.tipStd.SetToolTip(Me.Label34, resources.GetString("Label34.ToolTip"))
        '
        'TabPageAccounting
        '
        resources.ApplyResources(Me.TabPageAccounting, "TabPageAccounting")
        Me.TabPageAccounting.Controls.Add(Me.Label2)
        Me.TabPageAccounting.Controls.Add(Me.Label1)
        Me.TabPageAccounting.Controls.Add(Me.Label14)
        Me.TabPageAccounting.Controls.Add(Me.isKF34)
        Me.TabPageAccounting.Controls.Add(Me.isKF33)
        Me.TabPageAccounting.Controls.Add(Me.UNFCCCYear)
        Me.TabPageAccounting.Controls.Add(Me.Label4)
        Me.TabPageAccounting.Controls.Add(Me.YearsSinceLUC)
        Me.TabPageAccounting.Controls.Add(Me.CreationDisturbance)
        Me.TabPageAccounting.Controls.Add(Me.projectID)
        Me.TabPageAccounting.Controls.Add(Me.Label15)
        Me.TabPageAccounting.Controls.Add(Me.UNFCCProjectType)
        Me.TabPageAccounting.Controls.Add(Me.UNFCCForestType)
        Me.TabPageAccounting.Controls.Add(Me.Label16)
        Me.TabPageAccounting.Name = "TabPageAccounting"
        Me.tipStd.SetToolTip(Me.TabPageAccounting, resources.GetString("TabPageAccounting.ToolTip"))
        Me.TabPageAccounting.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.errStd.SetError(Me.Label2, resources.GetString("Label2.Error"))
        Me.errStd.SetIconAlignment(Me.Label2, CType(resources.GetObject("Label2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label2, CType(resources.GetObject("Label2.IconPadding"), Integer))
        Me.Label2.Name = "Label2"
        Me.tipStd.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.errStd.SetError(Me.Label1, resources.GetString("Label1.Error"))
        Me.errStd.SetIconAlignment(Me.Label1, CType(resources.GetObject("Label1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label1, CType(resources.GetObject("Label1.IconPadding"), Integer))
        Me.Label1.Name = "Label1"
        Me.tipStd.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.errStd.SetError(Me.Label14, resources.GetString("Label14.Error"))
        Me.errStd.SetIconAlignment(Me.Label14, CType(resources.GetObject("Label14.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label14, CType(resources.GetObject("Label14.IconPadding"), Integer))
        Me.Label14.Name = "Label14"
        Me.tipStd.SetToolTip(Me.Label14, resources.GetString("Label14.ToolTip"))
        '
        'isKF34
        '
        resources.ApplyResources(Me.isKF34, "isKF34")
        Me.errStd.SetError(Me.isKF34, resources.GetString("isKF34.Error"))
        Me.errStd.SetIconAlignment(Me.isKF34, CType(resources.GetObject("isKF34.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.isKF34, CType(resources.GetObject("isKF34.IconPadding"), Integer))
        Me.isKF34.Name = "isKF34"
        Me.tipStd.SetToolTip(Me.isKF34, resources.GetString("isKF34.ToolTip"))
        '
        'isKF33
        '
        resources.ApplyResources(Me.isKF33, "isKF33")
        Me.errStd.SetError(Me.isKF33, resources.GetString("isKF33.Error"))
        Me.errStd.SetIconAlignment(Me.isKF33, CType(resources.GetObject("isKF33.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.isKF33, CType(resources.GetObject("isKF33.IconPadding"), Integer))
        Me.isKF33.Name = "isKF33"
        Me.tipStd.SetToolTip(Me.isKF33, resources.GetString("isKF33.ToolTip"))
        '
        'UNFCCCYear
        '
        resources.ApplyResources(Me.UNFCCCYear, "UNFCCCYear")
        Me.UNFCCCYear.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.UNFCCCYear, resources.GetString("UNFCCCYear.Error"))
        Me.errStd.SetIconAlignment(Me.UNFCCCYear, CType(resources.GetObject("UNFCCCYear.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.UNFCCCYear, CType(resources.GetObject("UNFCCCYear.IconPadding"), Integer))
        Me.UNFCCCYear.Name = "UNFCCCYear"
        Me.tipStd.SetToolTip(Me.UNFCCCYear, resources.GetString("UNFCCCYear.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.errStd.SetError(Me.Label4, resources.GetString("Label4.Error"))
        Me.errStd.SetIconAlignment(Me.Label4, CType(resources.GetObject("Label4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label4, CType(resources.GetObject("Label4.IconPadding"), Integer))
        Me.Label4.Name = "Label4"
        Me.tipStd.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'YearsSinceLUC
        '
        resources.ApplyResources(Me.YearsSinceLUC, "YearsSinceLUC")
        Me.YearsSinceLUC.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.YearsSinceLUC, resources.GetString("YearsSinceLUC.Error"))
        Me.errStd.SetIconAlignment(Me.YearsSinceLUC, CType(resources.GetObject("YearsSinceLUC.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.YearsSinceLUC, CType(resources.GetObject("YearsSinceLUC.IconPadding"), Integer))
        Me.YearsSinceLUC.Name = "YearsSinceLUC"
        Me.tipStd.SetToolTip(Me.YearsSinceLUC, resources.GetString("YearsSinceLUC.ToolTip"))
        '
        'CreationDisturbance
        '
        resources.ApplyResources(Me.CreationDisturbance, "CreationDisturbance")
        Me.errStd.SetError(Me.CreationDisturbance, resources.GetString("CreationDisturbance.Error"))
        Me.errStd.SetIconAlignment(Me.CreationDisturbance, CType(resources.GetObject("CreationDisturbance.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.CreationDisturbance, CType(resources.GetObject("CreationDisturbance.IconPadding"), Integer))
        Me.CreationDisturbance.Name = "CreationDisturbance"
        Me.tipStd.SetToolTip(Me.CreationDisturbance, resources.GetString("CreationDisturbance.ToolTip"))
        '
        'projectID
        '
        resources.ApplyResources(Me.projectID, "projectID")
        Me.projectID.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.projectID, resources.GetString("projectID.Error"))
        Me.errStd.SetIconAlignment(Me.projectID, CType(resources.GetObject("projectID.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.projectID, CType(resources.GetObject("projectID.IconPadding"), Integer))
        Me.projectID.Name = "projectID"
        Me.tipStd.SetToolTip(Me.projectID, resources.GetString("projectID.ToolTip"))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.errStd.SetError(Me.Label15, resources.GetString("Label15.Error"))
        Me.errStd.SetIconAlignment(Me.Label15, CType(resources.GetObject("Label15.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label15, CType(resources.GetObject("Label15.IconPadding"), Integer))
        Me.Label15.Name = "Label15"
        Me.tipStd.SetToolTip(Me.Label15, resources.GetString("Label15.ToolTip"))
        '
        'UNFCCProjectType
        '
        resources.ApplyResources(Me.UNFCCProjectType, "UNFCCProjectType")
        Me.UNFCCProjectType.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.UNFCCProjectType, resources.GetString("UNFCCProjectType.Error"))
        Me.errStd.SetIconAlignment(Me.UNFCCProjectType, CType(resources.GetObject("UNFCCProjectType.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.UNFCCProjectType, CType(resources.GetObject("UNFCCProjectType.IconPadding"), Integer))
        Me.UNFCCProjectType.Name = "UNFCCProjectType"
        Me.tipStd.SetToolTip(Me.UNFCCProjectType, resources.GetString("UNFCCProjectType.ToolTip"))
        '
        'UNFCCForestType
        '
        resources.ApplyResources(Me.UNFCCForestType, "UNFCCForestType")
        Me.errStd.SetError(Me.UNFCCForestType, resources.GetString("UNFCCForestType.Error"))
        Me.errStd.SetIconAlignment(Me.UNFCCForestType, CType(resources.GetObject("UNFCCForestType.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.UNFCCForestType, CType(resources.GetObject("UNFCCForestType.IconPadding"), Integer))
        Me.UNFCCForestType.Name = "UNFCCForestType"
        Me.tipStd.SetToolTip(Me.UNFCCForestType, resources.GetString("UNFCCForestType.ToolTip"))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.errStd.SetError(Me.Label16, resources.GetString("Label16.Error"))
        Me.errStd.SetIconAlignment(Me.Label16, CType(resources.GetObject("Label16.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label16, CType(resources.GetObject("Label16.IconPadding"), Integer))
        Me.Label16.Name = "Label16"
        Me.tipStd.SetToolTip(Me.Label16, resources.GetString("Label16.ToolTip"))
        '
        'errStd
        '
        Me.errStd.ContainerControl = Me
        resources.ApplyResources(Me.errStd, "errStd")
        '
        'FrmNonForestComposer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ComboBoxInventoryGroup)
        Me.Controls.Add(Me.ButtonSaveParameters)
        Me.Controls.Add(Me.TabControlParameters)
        Me.Controls.Add(Me.ButtonAddScenario)
        Me.Controls.Add(Me.TextBoxGroupName)
        Me.Controls.Add(Me.TextBoxGroupDescription)
        Me.Controls.Add(Me.ButtonRemoveScenario)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LabelStandInitNonForestScenarios)
        Me.Controls.Add(Me.ListBoxStandInitNonForestScenario)
        Me.Controls.Add(Me.Label9)
        Me.errStd.SetError(Me, resources.GetString("$this.Error"))
        Me.errStd.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
        Me.Name = "FrmNonForestComposer"
        Me.tipStd.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.TabControlParameters.ResumeLayout(False)
        Me.TabPageDOM.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPageBiomass.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPageAccounting.ResumeLayout(False)
        Me.TabPageAccounting.PerformLayout()
        CType(Me.errStd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tipStd As System.Windows.Forms.ToolTip
    Friend WithEvents errStd As System.Windows.Forms.ErrorProvider
    Friend WithEvents ButtonAddScenario As System.Windows.Forms.Button
    Friend WithEvents ButtonRemoveScenario As System.Windows.Forms.Button
    Friend WithEvents LabelStandInitNonForestScenarios As System.Windows.Forms.Label
    Friend WithEvents ListBoxStandInitNonForestScenario As System.Windows.Forms.ListBox
    Friend WithEvents TextBoxGroupName As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxGroupDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxInventoryGroup As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonSaveParameters As System.Windows.Forms.Button
    Friend WithEvents TabControlParameters As System.Windows.Forms.TabControl
    Friend WithEvents TabPageDOM As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents BlackCPool As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents BranchSnagPoolC_HW As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents BranchSnagPoolC_SW As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents StemSnagPoolC_SW As System.Windows.Forms.TextBox
    Friend WithEvents StemSnagPoolC_HW As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents PSoilPoolC As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents MSoilPoolC As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents SSoilPoolC_BG As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents FSoilPoolC_BG As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents FSoilPoolC_AG As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents VFSoilPoolC_BG As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents VFSoilPoolC_AG As System.Windows.Forms.TextBox
    Friend WithEvents SSoilPoolC_AG As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TotalSoilPoolCarbon As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TabPageBiomass As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents HW_FineRootBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents HW_FoliageBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents HW_MerchantableBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents HW_OtherBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents HW_CoarseRootBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents HW_SubMerchantableBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents HW_TotalBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents SW_OtherBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents SW_FineRootBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents SW_CoarseRootBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents SW_FoliageBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents SW_SubMerchantableBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents SW_MerchantableBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents SW_TotalBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TabPageAccounting As System.Windows.Forms.TabPage
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents isKF34 As System.Windows.Forms.CheckBox
    Friend WithEvents isKF33 As System.Windows.Forms.CheckBox
    Friend WithEvents UNFCCCYear As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents YearsSinceLUC As System.Windows.Forms.TextBox
    Friend WithEvents CreationDisturbance As System.Windows.Forms.ComboBox
    Friend WithEvents projectID As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents UNFCCProjectType As System.Windows.Forms.TextBox
    Friend WithEvents UNFCCForestType As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
