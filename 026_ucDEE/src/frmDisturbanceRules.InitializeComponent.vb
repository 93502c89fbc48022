Option Strict Off
Option Explicit On

Imports CBMWrappers
Imports Logger
Imports InventoryDefinitionDataset
Imports DisturbanceAndTransitionDataset
#If Not Debug Then
Imports system.ComponentModel
#End If

Partial Public Class frmDisturbanceRules
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDisturbanceRules))
		Me.errProvider = New System.Windows.Forms.ErrorProvider(components)
		Me.gbDisturbanceDetails = New System.Windows.Forms.GroupBox
		Me.TabControl2 = New System.Windows.Forms.TabControl
		Me.TabPage4 = New System.Windows.Forms.TabPage
		Me.txtEfficiency = New System.Windows.Forms.TextBox
		Me.lblTotalArea = New System.Windows.Forms.Label
		Me.Label29 = New System.Windows.Forms.Label
		Me.Label22 = New System.Windows.Forms.Label
		Me.txtInterval = New System.Windows.Forms.TextBox
		Me.Label23 = New System.Windows.Forms.Label
		Me.txtIterations = New System.Windows.Forms.TextBox
		Me.txtTimeStepStart = New System.Windows.Forms.TextBox
		Me.txtDisturbanceAmount = New System.Windows.Forms.TextBox
		Me.Label25 = New System.Windows.Forms.Label
		Me.Label26 = New System.Windows.Forms.Label
		Me.Label27 = New System.Windows.Forms.Label
		Me.cbSortingCondition = New System.Windows.Forms.ComboBox
		Me.cbDistTarget = New System.Windows.Forms.ComboBox
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.TabPage5 = New System.Windows.Forms.TabPage
		Me.numMaxSWAge = New System.Windows.Forms.NumericUpDown
		Me.numMinSWAge = New System.Windows.Forms.NumericUpDown
		Me.numMaxHWAge = New System.Windows.Forms.NumericUpDown
		Me.numMinHWAge = New System.Windows.Forms.NumericUpDown
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label33 = New System.Windows.Forms.Label
		Me.Label34 = New System.Windows.Forms.Label
		Me.Label35 = New System.Windows.Forms.Label
		Me.txtMaxTotalBiomassCarbon = New System.Windows.Forms.TextBox
		Me.txtMinTotalBiomassCarbon = New System.Windows.Forms.TextBox
		Me.txtMinMerchSWCarbon = New System.Windows.Forms.TextBox
		Me.txtMaxMerchSWCarbon = New System.Windows.Forms.TextBox
		Me.txtMaxMerchHWCarbon = New System.Windows.Forms.TextBox
		Me.txtMinMerchHWCarbon = New System.Windows.Forms.TextBox
		Me.Label36 = New System.Windows.Forms.Label
		Me.Label37 = New System.Windows.Forms.Label
		Me.Label38 = New System.Windows.Forms.Label
		Me.pnlTargetForestTypeClassifiers = New System.Windows.Forms.Panel
		Me.gbTransitions = New System.Windows.Forms.GroupBox
		Me.pnlTransitionalForestTypeClassifiers = New System.Windows.Forms.Panel
		Me.lblTROptions = New System.Windows.Forms.Label
		Me.btnAddTROption = New System.Windows.Forms.Button
		Me.txtResetAge = New System.Windows.Forms.TextBox
		Me.txtRegenDelay = New System.Windows.Forms.TextBox
		Me.txtProportion = New System.Windows.Forms.TextBox
		Me.lstTROptions = New System.Windows.Forms.ListBox
		Me.Label15 = New System.Windows.Forms.Label
		Me.lblRegenDelay = New System.Windows.Forms.Label
		Me.lblProportion = New System.Windows.Forms.Label
		Me.lblTRDescription = New System.Windows.Forms.Label
		Me.btnGenerate = New System.Windows.Forms.Button
		Me.btnClose = New System.Windows.Forms.Button
		Me.chkOverrideStaticTR = New System.Windows.Forms.CheckBox
		Me.lblCurrent = New System.Windows.Forms.Label
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		CType(Me.errProvider, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbDisturbanceDetails.SuspendLayout()
		Me.TabControl2.SuspendLayout()
		Me.TabPage4.SuspendLayout()
		Me.TabPage5.SuspendLayout()
		CType(Me.numMaxSWAge, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.numMinSWAge, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.numMaxHWAge, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.numMinHWAge, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbTransitions.SuspendLayout()
		Me.SuspendLayout()
		'
		'errProvider
		'
		Me.errProvider.ContainerControl = Me
		resources.ApplyResources(Me.errProvider, "errProvider")
		'
		'gbDisturbanceDetails
		'
		resources.ApplyResources(Me.gbDisturbanceDetails, "gbDisturbanceDetails")
		Me.gbDisturbanceDetails.Controls.Add(Me.TabControl2)
		Me.gbDisturbanceDetails.Controls.Add(Me.pnlTargetForestTypeClassifiers)
		Me.errProvider.SetError(Me.gbDisturbanceDetails, resources.GetString("gbDisturbanceDetails.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.gbDisturbanceDetails, resources.GetString("gbDisturbanceDetails.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.gbDisturbanceDetails, CType(resources.GetObject("gbDisturbanceDetails.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.gbDisturbanceDetails, resources.GetString("gbDisturbanceDetails.HelpString"))
		Me.errProvider.SetIconAlignment(Me.gbDisturbanceDetails, CType(resources.GetObject("gbDisturbanceDetails.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.gbDisturbanceDetails, CType(resources.GetObject("gbDisturbanceDetails.IconPadding"), Integer))
		Me.gbDisturbanceDetails.Name = "gbDisturbanceDetails"
		Me.HelpProvider1.SetShowHelp(Me.gbDisturbanceDetails, CType(resources.GetObject("gbDisturbanceDetails.ShowHelp"), Boolean))
		Me.gbDisturbanceDetails.TabStop = False
		Me.ToolTip1.SetToolTip(Me.gbDisturbanceDetails, resources.GetString("gbDisturbanceDetails.ToolTip"))
		'
		'TabControl2
		'
		resources.ApplyResources(Me.TabControl2, "TabControl2")
		Me.TabControl2.Controls.Add(Me.TabPage4)
		Me.TabControl2.Controls.Add(Me.TabPage5)
		Me.errProvider.SetError(Me.TabControl2, resources.GetString("TabControl2.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.TabControl2, resources.GetString("TabControl2.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.TabControl2, CType(resources.GetObject("TabControl2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.TabControl2, resources.GetString("TabControl2.HelpString"))
		Me.errProvider.SetIconAlignment(Me.TabControl2, CType(resources.GetObject("TabControl2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.TabControl2, CType(resources.GetObject("TabControl2.IconPadding"), Integer))
		Me.TabControl2.Name = "TabControl2"
		Me.TabControl2.SelectedIndex = 0
		Me.HelpProvider1.SetShowHelp(Me.TabControl2, CType(resources.GetObject("TabControl2.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.TabControl2, resources.GetString("TabControl2.ToolTip"))
		'
		'TabPage4
		'
		resources.ApplyResources(Me.TabPage4, "TabPage4")
		Me.TabPage4.Controls.Add(Me.txtEfficiency)
		Me.TabPage4.Controls.Add(Me.lblTotalArea)
		Me.TabPage4.Controls.Add(Me.Label29)
		Me.TabPage4.Controls.Add(Me.Label22)
		Me.TabPage4.Controls.Add(Me.txtInterval)
		Me.TabPage4.Controls.Add(Me.Label23)
		Me.TabPage4.Controls.Add(Me.txtIterations)
		Me.TabPage4.Controls.Add(Me.txtTimeStepStart)
		Me.TabPage4.Controls.Add(Me.txtDisturbanceAmount)
		Me.TabPage4.Controls.Add(Me.Label25)
		Me.TabPage4.Controls.Add(Me.Label26)
		Me.TabPage4.Controls.Add(Me.Label27)
		Me.TabPage4.Controls.Add(Me.cbSortingCondition)
		Me.TabPage4.Controls.Add(Me.cbDistTarget)
		Me.TabPage4.Controls.Add(Me.Label11)
		Me.TabPage4.Controls.Add(Me.Label13)
		Me.HelpProvider1.SetHelpKeyword(Me.TabPage4, resources.GetString("TabPage4.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.TabPage4, CType(resources.GetObject("TabPage4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.TabPage4, resources.GetString("TabPage4.HelpString"))
		Me.TabPage4.Name = "TabPage4"
		Me.HelpProvider1.SetShowHelp(Me.TabPage4, CType(resources.GetObject("TabPage4.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.TabPage4, resources.GetString("TabPage4.ToolTip"))
		Me.TabPage4.UseVisualStyleBackColor = True
		'
		'txtEfficiency
		'
		resources.ApplyResources(Me.txtEfficiency, "txtEfficiency")
		Me.errProvider.SetError(Me.txtEfficiency, resources.GetString("txtEfficiency.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtEfficiency, resources.GetString("txtEfficiency.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtEfficiency, CType(resources.GetObject("txtEfficiency.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtEfficiency, resources.GetString("txtEfficiency.HelpString"))
		Me.errProvider.SetIconAlignment(Me.txtEfficiency, CType(resources.GetObject("txtEfficiency.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.txtEfficiency, CType(resources.GetObject("txtEfficiency.IconPadding"), Integer))
		Me.txtEfficiency.Name = "txtEfficiency"
		Me.HelpProvider1.SetShowHelp(Me.txtEfficiency, CType(resources.GetObject("txtEfficiency.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.txtEfficiency, resources.GetString("txtEfficiency.ToolTip"))
		'
		'lblTotalArea
		'
		resources.ApplyResources(Me.lblTotalArea, "lblTotalArea")
		Me.lblTotalArea.BackColor = System.Drawing.SystemColors.Control
		Me.errProvider.SetError(Me.lblTotalArea, resources.GetString("lblTotalArea.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.lblTotalArea, resources.GetString("lblTotalArea.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.lblTotalArea, CType(resources.GetObject("lblTotalArea.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.lblTotalArea, resources.GetString("lblTotalArea.HelpString"))
		Me.errProvider.SetIconAlignment(Me.lblTotalArea, CType(resources.GetObject("lblTotalArea.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.lblTotalArea, CType(resources.GetObject("lblTotalArea.IconPadding"), Integer))
		Me.lblTotalArea.Name = "lblTotalArea"
		Me.HelpProvider1.SetShowHelp(Me.lblTotalArea, CType(resources.GetObject("lblTotalArea.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.lblTotalArea, resources.GetString("lblTotalArea.ToolTip"))
		'
		'Label29
		'
		resources.ApplyResources(Me.Label29, "Label29")
		Me.errProvider.SetError(Me.Label29, resources.GetString("Label29.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label29, resources.GetString("Label29.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label29, CType(resources.GetObject("Label29.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label29, resources.GetString("Label29.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label29, CType(resources.GetObject("Label29.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label29, CType(resources.GetObject("Label29.IconPadding"), Integer))
		Me.Label29.Name = "Label29"
		Me.HelpProvider1.SetShowHelp(Me.Label29, CType(resources.GetObject("Label29.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label29, resources.GetString("Label29.ToolTip"))
		'
		'Label22
		'
		resources.ApplyResources(Me.Label22, "Label22")
		Me.errProvider.SetError(Me.Label22, resources.GetString("Label22.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label22, resources.GetString("Label22.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label22, CType(resources.GetObject("Label22.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label22, resources.GetString("Label22.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label22, CType(resources.GetObject("Label22.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label22, CType(resources.GetObject("Label22.IconPadding"), Integer))
		Me.Label22.Name = "Label22"
		Me.HelpProvider1.SetShowHelp(Me.Label22, CType(resources.GetObject("Label22.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label22, resources.GetString("Label22.ToolTip"))
		'
		'txtInterval
		'
		resources.ApplyResources(Me.txtInterval, "txtInterval")
		Me.errProvider.SetError(Me.txtInterval, resources.GetString("txtInterval.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtInterval, resources.GetString("txtInterval.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtInterval, CType(resources.GetObject("txtInterval.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtInterval, resources.GetString("txtInterval.HelpString"))
		Me.errProvider.SetIconAlignment(Me.txtInterval, CType(resources.GetObject("txtInterval.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.txtInterval, CType(resources.GetObject("txtInterval.IconPadding"), Integer))
		Me.txtInterval.Name = "txtInterval"
		Me.HelpProvider1.SetShowHelp(Me.txtInterval, CType(resources.GetObject("txtInterval.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.txtInterval, resources.GetString("txtInterval.ToolTip"))
		'
		'Label23
		'
		resources.ApplyResources(Me.Label23, "Label23")
		Me.errProvider.SetError(Me.Label23, resources.GetString("Label23.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label23, resources.GetString("Label23.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label23, CType(resources.GetObject("Label23.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label23, resources.GetString("Label23.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label23, CType(resources.GetObject("Label23.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label23, CType(resources.GetObject("Label23.IconPadding"), Integer))
		Me.Label23.Name = "Label23"
		Me.HelpProvider1.SetShowHelp(Me.Label23, CType(resources.GetObject("Label23.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label23, resources.GetString("Label23.ToolTip"))
		'
		'txtIterations
		'
		resources.ApplyResources(Me.txtIterations, "txtIterations")
		Me.errProvider.SetError(Me.txtIterations, resources.GetString("txtIterations.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtIterations, resources.GetString("txtIterations.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtIterations, CType(resources.GetObject("txtIterations.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtIterations, resources.GetString("txtIterations.HelpString"))
		Me.errProvider.SetIconAlignment(Me.txtIterations, CType(resources.GetObject("txtIterations.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.txtIterations, CType(resources.GetObject("txtIterations.IconPadding"), Integer))
		Me.txtIterations.Name = "txtIterations"
		Me.HelpProvider1.SetShowHelp(Me.txtIterations, CType(resources.GetObject("txtIterations.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.txtIterations, resources.GetString("txtIterations.ToolTip"))
		'
		'txtTimeStepStart
		'
		resources.ApplyResources(Me.txtTimeStepStart, "txtTimeStepStart")
		Me.errProvider.SetError(Me.txtTimeStepStart, resources.GetString("txtTimeStepStart.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtTimeStepStart, resources.GetString("txtTimeStepStart.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtTimeStepStart, CType(resources.GetObject("txtTimeStepStart.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtTimeStepStart, resources.GetString("txtTimeStepStart.HelpString"))
		Me.errProvider.SetIconAlignment(Me.txtTimeStepStart, CType(resources.GetObject("txtTimeStepStart.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.txtTimeStepStart, CType(resources.GetObject("txtTimeStepStart.IconPadding"), Integer))
		Me.txtTimeStepStart.Name = "txtTimeStepStart"
		Me.HelpProvider1.SetShowHelp(Me.txtTimeStepStart, CType(resources.GetObject("txtTimeStepStart.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.txtTimeStepStart, resources.GetString("txtTimeStepStart.ToolTip"))
		'
		'txtDisturbanceAmount
		'
		resources.ApplyResources(Me.txtDisturbanceAmount, "txtDisturbanceAmount")
		Me.errProvider.SetError(Me.txtDisturbanceAmount, resources.GetString("txtDisturbanceAmount.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtDisturbanceAmount, resources.GetString("txtDisturbanceAmount.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtDisturbanceAmount, CType(resources.GetObject("txtDisturbanceAmount.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtDisturbanceAmount, resources.GetString("txtDisturbanceAmount.HelpString"))
		Me.errProvider.SetIconAlignment(Me.txtDisturbanceAmount, CType(resources.GetObject("txtDisturbanceAmount.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.txtDisturbanceAmount, CType(resources.GetObject("txtDisturbanceAmount.IconPadding"), Integer))
		Me.txtDisturbanceAmount.Name = "txtDisturbanceAmount"
		Me.HelpProvider1.SetShowHelp(Me.txtDisturbanceAmount, CType(resources.GetObject("txtDisturbanceAmount.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.txtDisturbanceAmount, resources.GetString("txtDisturbanceAmount.ToolTip"))
		'
		'Label25
		'
		resources.ApplyResources(Me.Label25, "Label25")
		Me.errProvider.SetError(Me.Label25, resources.GetString("Label25.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label25, resources.GetString("Label25.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label25, CType(resources.GetObject("Label25.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label25, resources.GetString("Label25.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label25, CType(resources.GetObject("Label25.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label25, CType(resources.GetObject("Label25.IconPadding"), Integer))
		Me.Label25.Name = "Label25"
		Me.HelpProvider1.SetShowHelp(Me.Label25, CType(resources.GetObject("Label25.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label25, resources.GetString("Label25.ToolTip"))
		'
		'Label26
		'
		resources.ApplyResources(Me.Label26, "Label26")
		Me.errProvider.SetError(Me.Label26, resources.GetString("Label26.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label26, resources.GetString("Label26.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label26, CType(resources.GetObject("Label26.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label26, resources.GetString("Label26.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label26, CType(resources.GetObject("Label26.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label26, CType(resources.GetObject("Label26.IconPadding"), Integer))
		Me.Label26.Name = "Label26"
		Me.HelpProvider1.SetShowHelp(Me.Label26, CType(resources.GetObject("Label26.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label26, resources.GetString("Label26.ToolTip"))
		'
		'Label27
		'
		resources.ApplyResources(Me.Label27, "Label27")
		Me.errProvider.SetError(Me.Label27, resources.GetString("Label27.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label27, resources.GetString("Label27.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label27, CType(resources.GetObject("Label27.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label27, resources.GetString("Label27.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label27, CType(resources.GetObject("Label27.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label27, CType(resources.GetObject("Label27.IconPadding"), Integer))
		Me.Label27.Name = "Label27"
		Me.HelpProvider1.SetShowHelp(Me.Label27, CType(resources.GetObject("Label27.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label27, resources.GetString("Label27.ToolTip"))
		'
		'cbSortingCondition
		'
		resources.ApplyResources(Me.cbSortingCondition, "cbSortingCondition")
		Me.cbSortingCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.errProvider.SetError(Me.cbSortingCondition, resources.GetString("cbSortingCondition.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.cbSortingCondition, resources.GetString("cbSortingCondition.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.cbSortingCondition, CType(resources.GetObject("cbSortingCondition.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.cbSortingCondition, resources.GetString("cbSortingCondition.HelpString"))
		Me.errProvider.SetIconAlignment(Me.cbSortingCondition, CType(resources.GetObject("cbSortingCondition.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.cbSortingCondition, CType(resources.GetObject("cbSortingCondition.IconPadding"), Integer))
		Me.cbSortingCondition.Name = "cbSortingCondition"
		Me.HelpProvider1.SetShowHelp(Me.cbSortingCondition, CType(resources.GetObject("cbSortingCondition.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.cbSortingCondition, resources.GetString("cbSortingCondition.ToolTip"))
		'
		'cbDistTarget
		'
		resources.ApplyResources(Me.cbDistTarget, "cbDistTarget")
		Me.cbDistTarget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.errProvider.SetError(Me.cbDistTarget, resources.GetString("cbDistTarget.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.cbDistTarget, resources.GetString("cbDistTarget.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.cbDistTarget, CType(resources.GetObject("cbDistTarget.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.cbDistTarget, resources.GetString("cbDistTarget.HelpString"))
		Me.errProvider.SetIconAlignment(Me.cbDistTarget, CType(resources.GetObject("cbDistTarget.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.cbDistTarget, CType(resources.GetObject("cbDistTarget.IconPadding"), Integer))
		Me.cbDistTarget.Name = "cbDistTarget"
		Me.HelpProvider1.SetShowHelp(Me.cbDistTarget, CType(resources.GetObject("cbDistTarget.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.cbDistTarget, resources.GetString("cbDistTarget.ToolTip"))
		'
		'Label11
		'
		resources.ApplyResources(Me.Label11, "Label11")
		Me.errProvider.SetError(Me.Label11, resources.GetString("Label11.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label11, resources.GetString("Label11.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label11, CType(resources.GetObject("Label11.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label11, resources.GetString("Label11.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label11, CType(resources.GetObject("Label11.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label11, CType(resources.GetObject("Label11.IconPadding"), Integer))
		Me.Label11.Name = "Label11"
		Me.HelpProvider1.SetShowHelp(Me.Label11, CType(resources.GetObject("Label11.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label11, resources.GetString("Label11.ToolTip"))
		'
		'Label13
		'
		resources.ApplyResources(Me.Label13, "Label13")
		Me.errProvider.SetError(Me.Label13, resources.GetString("Label13.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label13, resources.GetString("Label13.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label13, CType(resources.GetObject("Label13.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label13, resources.GetString("Label13.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label13, CType(resources.GetObject("Label13.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label13, CType(resources.GetObject("Label13.IconPadding"), Integer))
		Me.Label13.Name = "Label13"
		Me.HelpProvider1.SetShowHelp(Me.Label13, CType(resources.GetObject("Label13.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label13, resources.GetString("Label13.ToolTip"))
		'
		'TabPage5
		'
		resources.ApplyResources(Me.TabPage5, "TabPage5")
		Me.TabPage5.Controls.Add(Me.numMaxSWAge)
		Me.TabPage5.Controls.Add(Me.numMinSWAge)
		Me.TabPage5.Controls.Add(Me.numMaxHWAge)
		Me.TabPage5.Controls.Add(Me.numMinHWAge)
		Me.TabPage5.Controls.Add(Me.Label1)
		Me.TabPage5.Controls.Add(Me.Label33)
		Me.TabPage5.Controls.Add(Me.Label34)
		Me.TabPage5.Controls.Add(Me.Label35)
		Me.TabPage5.Controls.Add(Me.txtMaxTotalBiomassCarbon)
		Me.TabPage5.Controls.Add(Me.txtMinTotalBiomassCarbon)
		Me.TabPage5.Controls.Add(Me.txtMinMerchSWCarbon)
		Me.TabPage5.Controls.Add(Me.txtMaxMerchSWCarbon)
		Me.TabPage5.Controls.Add(Me.txtMaxMerchHWCarbon)
		Me.TabPage5.Controls.Add(Me.txtMinMerchHWCarbon)
		Me.TabPage5.Controls.Add(Me.Label36)
		Me.TabPage5.Controls.Add(Me.Label37)
		Me.TabPage5.Controls.Add(Me.Label38)
		Me.HelpProvider1.SetHelpKeyword(Me.TabPage5, resources.GetString("TabPage5.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.TabPage5, CType(resources.GetObject("TabPage5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.TabPage5, resources.GetString("TabPage5.HelpString"))
		Me.TabPage5.Name = "TabPage5"
		Me.HelpProvider1.SetShowHelp(Me.TabPage5, CType(resources.GetObject("TabPage5.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.TabPage5, resources.GetString("TabPage5.ToolTip"))
		Me.TabPage5.UseVisualStyleBackColor = True
		'
		'numMaxSWAge
		'
		resources.ApplyResources(Me.numMaxSWAge, "numMaxSWAge")
		Me.errProvider.SetError(Me.numMaxSWAge, resources.GetString("numMaxSWAge.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.numMaxSWAge, resources.GetString("numMaxSWAge.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.numMaxSWAge, CType(resources.GetObject("numMaxSWAge.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.numMaxSWAge, resources.GetString("numMaxSWAge.HelpString"))
		Me.errProvider.SetIconAlignment(Me.numMaxSWAge, CType(resources.GetObject("numMaxSWAge.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.numMaxSWAge, CType(resources.GetObject("numMaxSWAge.IconPadding"), Integer))
		Me.numMaxSWAge.Name = "numMaxSWAge"
		Me.HelpProvider1.SetShowHelp(Me.numMaxSWAge, CType(resources.GetObject("numMaxSWAge.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.numMaxSWAge, resources.GetString("numMaxSWAge.ToolTip"))
		'
		'numMinSWAge
		'
		resources.ApplyResources(Me.numMinSWAge, "numMinSWAge")
		Me.errProvider.SetError(Me.numMinSWAge, resources.GetString("numMinSWAge.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.numMinSWAge, resources.GetString("numMinSWAge.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.numMinSWAge, CType(resources.GetObject("numMinSWAge.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.numMinSWAge, resources.GetString("numMinSWAge.HelpString"))
		Me.errProvider.SetIconAlignment(Me.numMinSWAge, CType(resources.GetObject("numMinSWAge.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.numMinSWAge, CType(resources.GetObject("numMinSWAge.IconPadding"), Integer))
		Me.numMinSWAge.Name = "numMinSWAge"
		Me.HelpProvider1.SetShowHelp(Me.numMinSWAge, CType(resources.GetObject("numMinSWAge.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.numMinSWAge, resources.GetString("numMinSWAge.ToolTip"))
		'
		'numMaxHWAge
		'
		resources.ApplyResources(Me.numMaxHWAge, "numMaxHWAge")
		Me.errProvider.SetError(Me.numMaxHWAge, resources.GetString("numMaxHWAge.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.numMaxHWAge, resources.GetString("numMaxHWAge.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.numMaxHWAge, CType(resources.GetObject("numMaxHWAge.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.numMaxHWAge, resources.GetString("numMaxHWAge.HelpString"))
		Me.errProvider.SetIconAlignment(Me.numMaxHWAge, CType(resources.GetObject("numMaxHWAge.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.numMaxHWAge, CType(resources.GetObject("numMaxHWAge.IconPadding"), Integer))
		Me.numMaxHWAge.Name = "numMaxHWAge"
		Me.HelpProvider1.SetShowHelp(Me.numMaxHWAge, CType(resources.GetObject("numMaxHWAge.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.numMaxHWAge, resources.GetString("numMaxHWAge.ToolTip"))
		'
		'numMinHWAge
		'
		resources.ApplyResources(Me.numMinHWAge, "numMinHWAge")
		Me.errProvider.SetError(Me.numMinHWAge, resources.GetString("numMinHWAge.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.numMinHWAge, resources.GetString("numMinHWAge.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.numMinHWAge, CType(resources.GetObject("numMinHWAge.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.numMinHWAge, resources.GetString("numMinHWAge.HelpString"))
		Me.errProvider.SetIconAlignment(Me.numMinHWAge, CType(resources.GetObject("numMinHWAge.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.numMinHWAge, CType(resources.GetObject("numMinHWAge.IconPadding"), Integer))
		Me.numMinHWAge.Name = "numMinHWAge"
		Me.HelpProvider1.SetShowHelp(Me.numMinHWAge, CType(resources.GetObject("numMinHWAge.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.numMinHWAge, resources.GetString("numMinHWAge.ToolTip"))
		'
		'Label1
		'
		resources.ApplyResources(Me.Label1, "Label1")
		Me.errProvider.SetError(Me.Label1, resources.GetString("Label1.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label1, resources.GetString("Label1.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label1, resources.GetString("Label1.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label1, CType(resources.GetObject("Label1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label1, CType(resources.GetObject("Label1.IconPadding"), Integer))
		Me.Label1.Name = "Label1"
		Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
		'
		'Label33
		'
		resources.ApplyResources(Me.Label33, "Label33")
		Me.errProvider.SetError(Me.Label33, resources.GetString("Label33.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label33, resources.GetString("Label33.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label33, CType(resources.GetObject("Label33.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label33, resources.GetString("Label33.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label33, CType(resources.GetObject("Label33.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label33, CType(resources.GetObject("Label33.IconPadding"), Integer))
		Me.Label33.Name = "Label33"
		Me.HelpProvider1.SetShowHelp(Me.Label33, CType(resources.GetObject("Label33.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label33, resources.GetString("Label33.ToolTip"))
		'
		'Label34
		'
		resources.ApplyResources(Me.Label34, "Label34")
		Me.errProvider.SetError(Me.Label34, resources.GetString("Label34.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label34, resources.GetString("Label34.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label34, CType(resources.GetObject("Label34.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label34, resources.GetString("Label34.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label34, CType(resources.GetObject("Label34.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label34, CType(resources.GetObject("Label34.IconPadding"), Integer))
		Me.Label34.Name = "Label34"
		Me.HelpProvider1.SetShowHelp(Me.Label34, CType(resources.GetObject("Label34.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label34, resources.GetString("Label34.ToolTip"))
		'
		'Label35
		'
		resources.ApplyResources(Me.Label35, "Label35")
		Me.errProvider.SetError(Me.Label35, resources.GetString("Label35.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label35, resources.GetString("Label35.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label35, CType(resources.GetObject("Label35.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label35, resources.GetString("Label35.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label35, CType(resources.GetObject("Label35.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label35, CType(resources.GetObject("Label35.IconPadding"), Integer))
		Me.Label35.Name = "Label35"
		Me.HelpProvider1.SetShowHelp(Me.Label35, CType(resources.GetObject("Label35.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label35, resources.GetString("Label35.ToolTip"))
		'
		'txtMaxTotalBiomassCarbon
		'
		resources.ApplyResources(Me.txtMaxTotalBiomassCarbon, "txtMaxTotalBiomassCarbon")
		Me.errProvider.SetError(Me.txtMaxTotalBiomassCarbon, resources.GetString("txtMaxTotalBiomassCarbon.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtMaxTotalBiomassCarbon, resources.GetString("txtMaxTotalBiomassCarbon.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtMaxTotalBiomassCarbon, CType(resources.GetObject("txtMaxTotalBiomassCarbon.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtMaxTotalBiomassCarbon, resources.GetString("txtMaxTotalBiomassCarbon.HelpString"))
		Me.errProvider.SetIconAlignment(Me.txtMaxTotalBiomassCarbon, CType(resources.GetObject("txtMaxTotalBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.txtMaxTotalBiomassCarbon, CType(resources.GetObject("txtMaxTotalBiomassCarbon.IconPadding"), Integer))
		Me.txtMaxTotalBiomassCarbon.Name = "txtMaxTotalBiomassCarbon"
		Me.HelpProvider1.SetShowHelp(Me.txtMaxTotalBiomassCarbon, CType(resources.GetObject("txtMaxTotalBiomassCarbon.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.txtMaxTotalBiomassCarbon, resources.GetString("txtMaxTotalBiomassCarbon.ToolTip"))
		'
		'txtMinTotalBiomassCarbon
		'
		resources.ApplyResources(Me.txtMinTotalBiomassCarbon, "txtMinTotalBiomassCarbon")
		Me.errProvider.SetError(Me.txtMinTotalBiomassCarbon, resources.GetString("txtMinTotalBiomassCarbon.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtMinTotalBiomassCarbon, resources.GetString("txtMinTotalBiomassCarbon.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtMinTotalBiomassCarbon, CType(resources.GetObject("txtMinTotalBiomassCarbon.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtMinTotalBiomassCarbon, resources.GetString("txtMinTotalBiomassCarbon.HelpString"))
		Me.errProvider.SetIconAlignment(Me.txtMinTotalBiomassCarbon, CType(resources.GetObject("txtMinTotalBiomassCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.txtMinTotalBiomassCarbon, CType(resources.GetObject("txtMinTotalBiomassCarbon.IconPadding"), Integer))
		Me.txtMinTotalBiomassCarbon.Name = "txtMinTotalBiomassCarbon"
		Me.HelpProvider1.SetShowHelp(Me.txtMinTotalBiomassCarbon, CType(resources.GetObject("txtMinTotalBiomassCarbon.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.txtMinTotalBiomassCarbon, resources.GetString("txtMinTotalBiomassCarbon.ToolTip"))
		'
		'txtMinMerchSWCarbon
		'
		resources.ApplyResources(Me.txtMinMerchSWCarbon, "txtMinMerchSWCarbon")
		Me.errProvider.SetError(Me.txtMinMerchSWCarbon, resources.GetString("txtMinMerchSWCarbon.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtMinMerchSWCarbon, resources.GetString("txtMinMerchSWCarbon.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtMinMerchSWCarbon, CType(resources.GetObject("txtMinMerchSWCarbon.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtMinMerchSWCarbon, resources.GetString("txtMinMerchSWCarbon.HelpString"))
		Me.errProvider.SetIconAlignment(Me.txtMinMerchSWCarbon, CType(resources.GetObject("txtMinMerchSWCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.txtMinMerchSWCarbon, CType(resources.GetObject("txtMinMerchSWCarbon.IconPadding"), Integer))
		Me.txtMinMerchSWCarbon.Name = "txtMinMerchSWCarbon"
		Me.HelpProvider1.SetShowHelp(Me.txtMinMerchSWCarbon, CType(resources.GetObject("txtMinMerchSWCarbon.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.txtMinMerchSWCarbon, resources.GetString("txtMinMerchSWCarbon.ToolTip"))
		'
		'txtMaxMerchSWCarbon
		'
		resources.ApplyResources(Me.txtMaxMerchSWCarbon, "txtMaxMerchSWCarbon")
		Me.errProvider.SetError(Me.txtMaxMerchSWCarbon, resources.GetString("txtMaxMerchSWCarbon.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtMaxMerchSWCarbon, resources.GetString("txtMaxMerchSWCarbon.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtMaxMerchSWCarbon, CType(resources.GetObject("txtMaxMerchSWCarbon.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtMaxMerchSWCarbon, resources.GetString("txtMaxMerchSWCarbon.HelpString"))
		Me.errProvider.SetIconAlignment(Me.txtMaxMerchSWCarbon, CType(resources.GetObject("txtMaxMerchSWCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.txtMaxMerchSWCarbon, CType(resources.GetObject("txtMaxMerchSWCarbon.IconPadding"), Integer))
		Me.txtMaxMerchSWCarbon.Name = "txtMaxMerchSWCarbon"
		Me.HelpProvider1.SetShowHelp(Me.txtMaxMerchSWCarbon, CType(resources.GetObject("txtMaxMerchSWCarbon.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.txtMaxMerchSWCarbon, resources.GetString("txtMaxMerchSWCarbon.ToolTip"))
		'
		'txtMaxMerchHWCarbon
		'
		resources.ApplyResources(Me.txtMaxMerchHWCarbon, "txtMaxMerchHWCarbon")
		Me.errProvider.SetError(Me.txtMaxMerchHWCarbon, resources.GetString("txtMaxMerchHWCarbon.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtMaxMerchHWCarbon, resources.GetString("txtMaxMerchHWCarbon.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtMaxMerchHWCarbon, CType(resources.GetObject("txtMaxMerchHWCarbon.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtMaxMerchHWCarbon, resources.GetString("txtMaxMerchHWCarbon.HelpString"))
		Me.errProvider.SetIconAlignment(Me.txtMaxMerchHWCarbon, CType(resources.GetObject("txtMaxMerchHWCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.txtMaxMerchHWCarbon, CType(resources.GetObject("txtMaxMerchHWCarbon.IconPadding"), Integer))
		Me.txtMaxMerchHWCarbon.Name = "txtMaxMerchHWCarbon"
		Me.HelpProvider1.SetShowHelp(Me.txtMaxMerchHWCarbon, CType(resources.GetObject("txtMaxMerchHWCarbon.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.txtMaxMerchHWCarbon, resources.GetString("txtMaxMerchHWCarbon.ToolTip"))
		'
		'txtMinMerchHWCarbon
		'
		resources.ApplyResources(Me.txtMinMerchHWCarbon, "txtMinMerchHWCarbon")
		Me.errProvider.SetError(Me.txtMinMerchHWCarbon, resources.GetString("txtMinMerchHWCarbon.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtMinMerchHWCarbon, resources.GetString("txtMinMerchHWCarbon.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtMinMerchHWCarbon, CType(resources.GetObject("txtMinMerchHWCarbon.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtMinMerchHWCarbon, resources.GetString("txtMinMerchHWCarbon.HelpString"))
		Me.errProvider.SetIconAlignment(Me.txtMinMerchHWCarbon, CType(resources.GetObject("txtMinMerchHWCarbon.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.txtMinMerchHWCarbon, CType(resources.GetObject("txtMinMerchHWCarbon.IconPadding"), Integer))
		Me.txtMinMerchHWCarbon.Name = "txtMinMerchHWCarbon"
		Me.HelpProvider1.SetShowHelp(Me.txtMinMerchHWCarbon, CType(resources.GetObject("txtMinMerchHWCarbon.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.txtMinMerchHWCarbon, resources.GetString("txtMinMerchHWCarbon.ToolTip"))
		'
		'Label36
		'
		resources.ApplyResources(Me.Label36, "Label36")
		Me.errProvider.SetError(Me.Label36, resources.GetString("Label36.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label36, resources.GetString("Label36.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label36, CType(resources.GetObject("Label36.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label36, resources.GetString("Label36.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label36, CType(resources.GetObject("Label36.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label36, CType(resources.GetObject("Label36.IconPadding"), Integer))
		Me.Label36.Name = "Label36"
		Me.HelpProvider1.SetShowHelp(Me.Label36, CType(resources.GetObject("Label36.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label36, resources.GetString("Label36.ToolTip"))
		'
		'Label37
		'
		resources.ApplyResources(Me.Label37, "Label37")
		Me.errProvider.SetError(Me.Label37, resources.GetString("Label37.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label37, resources.GetString("Label37.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label37, CType(resources.GetObject("Label37.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label37, resources.GetString("Label37.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label37, CType(resources.GetObject("Label37.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label37, CType(resources.GetObject("Label37.IconPadding"), Integer))
		Me.Label37.Name = "Label37"
		Me.HelpProvider1.SetShowHelp(Me.Label37, CType(resources.GetObject("Label37.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label37, resources.GetString("Label37.ToolTip"))
		'
		'Label38
		'
		resources.ApplyResources(Me.Label38, "Label38")
		Me.errProvider.SetError(Me.Label38, resources.GetString("Label38.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label38, resources.GetString("Label38.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label38, CType(resources.GetObject("Label38.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label38, resources.GetString("Label38.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label38, CType(resources.GetObject("Label38.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label38, CType(resources.GetObject("Label38.IconPadding"), Integer))
		Me.Label38.Name = "Label38"
		Me.HelpProvider1.SetShowHelp(Me.Label38, CType(resources.GetObject("Label38.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label38, resources.GetString("Label38.ToolTip"))
		'
		'pnlTargetForestTypeClassifiers
		'
		resources.ApplyResources(Me.pnlTargetForestTypeClassifiers, "pnlTargetForestTypeClassifiers")
		Me.pnlTargetForestTypeClassifiers.BackColor = System.Drawing.SystemColors.Desktop
		Me.errProvider.SetError(Me.pnlTargetForestTypeClassifiers, resources.GetString("pnlTargetForestTypeClassifiers.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.pnlTargetForestTypeClassifiers, resources.GetString("pnlTargetForestTypeClassifiers.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.pnlTargetForestTypeClassifiers, CType(resources.GetObject("pnlTargetForestTypeClassifiers.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.pnlTargetForestTypeClassifiers, resources.GetString("pnlTargetForestTypeClassifiers.HelpString"))
		Me.errProvider.SetIconAlignment(Me.pnlTargetForestTypeClassifiers, CType(resources.GetObject("pnlTargetForestTypeClassifiers.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.pnlTargetForestTypeClassifiers, CType(resources.GetObject("pnlTargetForestTypeClassifiers.IconPadding"), Integer))
		Me.pnlTargetForestTypeClassifiers.Name = "pnlTargetForestTypeClassifiers"
		Me.HelpProvider1.SetShowHelp(Me.pnlTargetForestTypeClassifiers, CType(resources.GetObject("pnlTargetForestTypeClassifiers.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.pnlTargetForestTypeClassifiers, resources.GetString("pnlTargetForestTypeClassifiers.ToolTip"))
		'
		'gbTransitions
		'
		resources.ApplyResources(Me.gbTransitions, "gbTransitions")
		Me.gbTransitions.Controls.Add(Me.pnlTransitionalForestTypeClassifiers)
		Me.gbTransitions.Controls.Add(Me.lblTROptions)
		Me.gbTransitions.Controls.Add(Me.btnAddTROption)
		Me.gbTransitions.Controls.Add(Me.txtResetAge)
		Me.gbTransitions.Controls.Add(Me.txtRegenDelay)
		Me.gbTransitions.Controls.Add(Me.txtProportion)
		Me.gbTransitions.Controls.Add(Me.lstTROptions)
		Me.gbTransitions.Controls.Add(Me.Label15)
		Me.gbTransitions.Controls.Add(Me.lblRegenDelay)
		Me.gbTransitions.Controls.Add(Me.lblProportion)
		Me.gbTransitions.Controls.Add(Me.lblTRDescription)
		Me.errProvider.SetError(Me.gbTransitions, resources.GetString("gbTransitions.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.gbTransitions, resources.GetString("gbTransitions.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.gbTransitions, CType(resources.GetObject("gbTransitions.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.gbTransitions, resources.GetString("gbTransitions.HelpString"))
		Me.errProvider.SetIconAlignment(Me.gbTransitions, CType(resources.GetObject("gbTransitions.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.gbTransitions, CType(resources.GetObject("gbTransitions.IconPadding"), Integer))
		Me.gbTransitions.Name = "gbTransitions"
		Me.HelpProvider1.SetShowHelp(Me.gbTransitions, CType(resources.GetObject("gbTransitions.ShowHelp"), Boolean))
		Me.gbTransitions.TabStop = False
		Me.ToolTip1.SetToolTip(Me.gbTransitions, resources.GetString("gbTransitions.ToolTip"))
		'
		'pnlTransitionalForestTypeClassifiers
		'
		resources.ApplyResources(Me.pnlTransitionalForestTypeClassifiers, "pnlTransitionalForestTypeClassifiers")
		Me.pnlTransitionalForestTypeClassifiers.BackColor = System.Drawing.SystemColors.Desktop
		Me.errProvider.SetError(Me.pnlTransitionalForestTypeClassifiers, resources.GetString("pnlTransitionalForestTypeClassifiers.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.pnlTransitionalForestTypeClassifiers, resources.GetString("pnlTransitionalForestTypeClassifiers.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.pnlTransitionalForestTypeClassifiers, CType(resources.GetObject("pnlTransitionalForestTypeClassifiers.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.pnlTransitionalForestTypeClassifiers, resources.GetString("pnlTransitionalForestTypeClassifiers.HelpString"))
		Me.errProvider.SetIconAlignment(Me.pnlTransitionalForestTypeClassifiers, CType(resources.GetObject("pnlTransitionalForestTypeClassifiers.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.pnlTransitionalForestTypeClassifiers, CType(resources.GetObject("pnlTransitionalForestTypeClassifiers.IconPadding"), Integer))
		Me.pnlTransitionalForestTypeClassifiers.Name = "pnlTransitionalForestTypeClassifiers"
		Me.HelpProvider1.SetShowHelp(Me.pnlTransitionalForestTypeClassifiers, CType(resources.GetObject("pnlTransitionalForestTypeClassifiers.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.pnlTransitionalForestTypeClassifiers, resources.GetString("pnlTransitionalForestTypeClassifiers.ToolTip"))
		'
		'lblTROptions
		'
		resources.ApplyResources(Me.lblTROptions, "lblTROptions")
		Me.errProvider.SetError(Me.lblTROptions, resources.GetString("lblTROptions.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.lblTROptions, resources.GetString("lblTROptions.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.lblTROptions, CType(resources.GetObject("lblTROptions.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.lblTROptions, resources.GetString("lblTROptions.HelpString"))
		Me.errProvider.SetIconAlignment(Me.lblTROptions, CType(resources.GetObject("lblTROptions.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.lblTROptions, CType(resources.GetObject("lblTROptions.IconPadding"), Integer))
		Me.lblTROptions.Name = "lblTROptions"
		Me.HelpProvider1.SetShowHelp(Me.lblTROptions, CType(resources.GetObject("lblTROptions.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.lblTROptions, resources.GetString("lblTROptions.ToolTip"))
		'
		'btnAddTROption
		'
		resources.ApplyResources(Me.btnAddTROption, "btnAddTROption")
		Me.errProvider.SetError(Me.btnAddTROption, resources.GetString("btnAddTROption.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnAddTROption, resources.GetString("btnAddTROption.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnAddTROption, CType(resources.GetObject("btnAddTROption.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnAddTROption, resources.GetString("btnAddTROption.HelpString"))
		Me.errProvider.SetIconAlignment(Me.btnAddTROption, CType(resources.GetObject("btnAddTROption.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.btnAddTROption, CType(resources.GetObject("btnAddTROption.IconPadding"), Integer))
		Me.btnAddTROption.Name = "btnAddTROption"
		Me.HelpProvider1.SetShowHelp(Me.btnAddTROption, CType(resources.GetObject("btnAddTROption.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.btnAddTROption, resources.GetString("btnAddTROption.ToolTip"))
		'
		'txtResetAge
		'
		resources.ApplyResources(Me.txtResetAge, "txtResetAge")
		Me.txtResetAge.BackColor = System.Drawing.SystemColors.HighlightText
		Me.errProvider.SetError(Me.txtResetAge, resources.GetString("txtResetAge.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtResetAge, resources.GetString("txtResetAge.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtResetAge, CType(resources.GetObject("txtResetAge.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtResetAge, resources.GetString("txtResetAge.HelpString"))
		Me.errProvider.SetIconAlignment(Me.txtResetAge, CType(resources.GetObject("txtResetAge.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.txtResetAge, CType(resources.GetObject("txtResetAge.IconPadding"), Integer))
		Me.txtResetAge.Name = "txtResetAge"
		Me.txtResetAge.ReadOnly = True
		Me.HelpProvider1.SetShowHelp(Me.txtResetAge, CType(resources.GetObject("txtResetAge.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.txtResetAge, resources.GetString("txtResetAge.ToolTip"))
		'
		'txtRegenDelay
		'
		resources.ApplyResources(Me.txtRegenDelay, "txtRegenDelay")
		Me.txtRegenDelay.BackColor = System.Drawing.SystemColors.HighlightText
		Me.errProvider.SetError(Me.txtRegenDelay, resources.GetString("txtRegenDelay.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtRegenDelay, resources.GetString("txtRegenDelay.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtRegenDelay, CType(resources.GetObject("txtRegenDelay.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtRegenDelay, resources.GetString("txtRegenDelay.HelpString"))
		Me.errProvider.SetIconAlignment(Me.txtRegenDelay, CType(resources.GetObject("txtRegenDelay.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.txtRegenDelay, CType(resources.GetObject("txtRegenDelay.IconPadding"), Integer))
		Me.txtRegenDelay.Name = "txtRegenDelay"
		Me.txtRegenDelay.ReadOnly = True
		Me.HelpProvider1.SetShowHelp(Me.txtRegenDelay, CType(resources.GetObject("txtRegenDelay.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.txtRegenDelay, resources.GetString("txtRegenDelay.ToolTip"))
		'
		'txtProportion
		'
		resources.ApplyResources(Me.txtProportion, "txtProportion")
		Me.txtProportion.BackColor = System.Drawing.SystemColors.HighlightText
		Me.errProvider.SetError(Me.txtProportion, resources.GetString("txtProportion.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtProportion, resources.GetString("txtProportion.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtProportion, CType(resources.GetObject("txtProportion.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtProportion, resources.GetString("txtProportion.HelpString"))
		Me.errProvider.SetIconAlignment(Me.txtProportion, CType(resources.GetObject("txtProportion.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.txtProportion, CType(resources.GetObject("txtProportion.IconPadding"), Integer))
		Me.txtProportion.Name = "txtProportion"
		Me.txtProportion.ReadOnly = True
		Me.HelpProvider1.SetShowHelp(Me.txtProportion, CType(resources.GetObject("txtProportion.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.txtProportion, resources.GetString("txtProportion.ToolTip"))
		'
		'lstTROptions
		'
		resources.ApplyResources(Me.lstTROptions, "lstTROptions")
		Me.lstTROptions.BackColor = System.Drawing.SystemColors.HighlightText
		Me.errProvider.SetError(Me.lstTROptions, resources.GetString("lstTROptions.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.lstTROptions, resources.GetString("lstTROptions.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.lstTROptions, CType(resources.GetObject("lstTROptions.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.lstTROptions, resources.GetString("lstTROptions.HelpString"))
		Me.errProvider.SetIconAlignment(Me.lstTROptions, CType(resources.GetObject("lstTROptions.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.lstTROptions, CType(resources.GetObject("lstTROptions.IconPadding"), Integer))
		Me.lstTROptions.Name = "lstTROptions"
		Me.HelpProvider1.SetShowHelp(Me.lstTROptions, CType(resources.GetObject("lstTROptions.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.lstTROptions, resources.GetString("lstTROptions.ToolTip"))
		'
		'Label15
		'
		resources.ApplyResources(Me.Label15, "Label15")
		Me.errProvider.SetError(Me.Label15, resources.GetString("Label15.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.Label15, resources.GetString("Label15.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.Label15, CType(resources.GetObject("Label15.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.Label15, resources.GetString("Label15.HelpString"))
		Me.errProvider.SetIconAlignment(Me.Label15, CType(resources.GetObject("Label15.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.Label15, CType(resources.GetObject("Label15.IconPadding"), Integer))
		Me.Label15.Name = "Label15"
		Me.HelpProvider1.SetShowHelp(Me.Label15, CType(resources.GetObject("Label15.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.Label15, resources.GetString("Label15.ToolTip"))
		'
		'lblRegenDelay
		'
		resources.ApplyResources(Me.lblRegenDelay, "lblRegenDelay")
		Me.errProvider.SetError(Me.lblRegenDelay, resources.GetString("lblRegenDelay.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.lblRegenDelay, resources.GetString("lblRegenDelay.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.lblRegenDelay, CType(resources.GetObject("lblRegenDelay.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.lblRegenDelay, resources.GetString("lblRegenDelay.HelpString"))
		Me.errProvider.SetIconAlignment(Me.lblRegenDelay, CType(resources.GetObject("lblRegenDelay.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.lblRegenDelay, CType(resources.GetObject("lblRegenDelay.IconPadding"), Integer))
		Me.lblRegenDelay.Name = "lblRegenDelay"
		Me.HelpProvider1.SetShowHelp(Me.lblRegenDelay, CType(resources.GetObject("lblRegenDelay.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.lblRegenDelay, resources.GetString("lblRegenDelay.ToolTip"))
		'
		'lblProportion
		'
		resources.ApplyResources(Me.lblProportion, "lblProportion")
		Me.errProvider.SetError(Me.lblProportion, resources.GetString("lblProportion.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.lblProportion, resources.GetString("lblProportion.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.lblProportion, CType(resources.GetObject("lblProportion.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.lblProportion, resources.GetString("lblProportion.HelpString"))
		Me.errProvider.SetIconAlignment(Me.lblProportion, CType(resources.GetObject("lblProportion.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.lblProportion, CType(resources.GetObject("lblProportion.IconPadding"), Integer))
		Me.lblProportion.Name = "lblProportion"
		Me.HelpProvider1.SetShowHelp(Me.lblProportion, CType(resources.GetObject("lblProportion.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.lblProportion, resources.GetString("lblProportion.ToolTip"))
		'
		'lblTRDescription
		'
		resources.ApplyResources(Me.lblTRDescription, "lblTRDescription")
		Me.errProvider.SetError(Me.lblTRDescription, resources.GetString("lblTRDescription.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.lblTRDescription, resources.GetString("lblTRDescription.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.lblTRDescription, CType(resources.GetObject("lblTRDescription.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.lblTRDescription, resources.GetString("lblTRDescription.HelpString"))
		Me.errProvider.SetIconAlignment(Me.lblTRDescription, CType(resources.GetObject("lblTRDescription.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.lblTRDescription, CType(resources.GetObject("lblTRDescription.IconPadding"), Integer))
		Me.lblTRDescription.Name = "lblTRDescription"
		Me.HelpProvider1.SetShowHelp(Me.lblTRDescription, CType(resources.GetObject("lblTRDescription.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.lblTRDescription, resources.GetString("lblTRDescription.ToolTip"))
		'
		'btnGenerate
		'
		resources.ApplyResources(Me.btnGenerate, "btnGenerate")
		Me.errProvider.SetError(Me.btnGenerate, resources.GetString("btnGenerate.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnGenerate, resources.GetString("btnGenerate.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnGenerate, CType(resources.GetObject("btnGenerate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnGenerate, resources.GetString("btnGenerate.HelpString"))
		Me.errProvider.SetIconAlignment(Me.btnGenerate, CType(resources.GetObject("btnGenerate.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.btnGenerate, CType(resources.GetObject("btnGenerate.IconPadding"), Integer))
		Me.btnGenerate.Name = "btnGenerate"
		Me.HelpProvider1.SetShowHelp(Me.btnGenerate, CType(resources.GetObject("btnGenerate.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.btnGenerate, resources.GetString("btnGenerate.ToolTip"))
		'
		'btnClose
		'
		resources.ApplyResources(Me.btnClose, "btnClose")
		Me.errProvider.SetError(Me.btnClose, resources.GetString("btnClose.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnClose, resources.GetString("btnClose.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnClose, CType(resources.GetObject("btnClose.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnClose, resources.GetString("btnClose.HelpString"))
		Me.errProvider.SetIconAlignment(Me.btnClose, CType(resources.GetObject("btnClose.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.btnClose, CType(resources.GetObject("btnClose.IconPadding"), Integer))
		Me.btnClose.Name = "btnClose"
		Me.HelpProvider1.SetShowHelp(Me.btnClose, CType(resources.GetObject("btnClose.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.btnClose, resources.GetString("btnClose.ToolTip"))
		'
		'chkOverrideStaticTR
		'
		resources.ApplyResources(Me.chkOverrideStaticTR, "chkOverrideStaticTR")
		Me.errProvider.SetError(Me.chkOverrideStaticTR, resources.GetString("chkOverrideStaticTR.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.chkOverrideStaticTR, resources.GetString("chkOverrideStaticTR.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.chkOverrideStaticTR, CType(resources.GetObject("chkOverrideStaticTR.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.chkOverrideStaticTR, resources.GetString("chkOverrideStaticTR.HelpString"))
		Me.errProvider.SetIconAlignment(Me.chkOverrideStaticTR, CType(resources.GetObject("chkOverrideStaticTR.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.chkOverrideStaticTR, CType(resources.GetObject("chkOverrideStaticTR.IconPadding"), Integer))
		Me.chkOverrideStaticTR.Name = "chkOverrideStaticTR"
		Me.HelpProvider1.SetShowHelp(Me.chkOverrideStaticTR, CType(resources.GetObject("chkOverrideStaticTR.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.chkOverrideStaticTR, resources.GetString("chkOverrideStaticTR.ToolTip"))
		'
		'lblCurrent
		'
		resources.ApplyResources(Me.lblCurrent, "lblCurrent")
		Me.errProvider.SetError(Me.lblCurrent, resources.GetString("lblCurrent.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.lblCurrent, resources.GetString("lblCurrent.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.lblCurrent, CType(resources.GetObject("lblCurrent.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.lblCurrent, resources.GetString("lblCurrent.HelpString"))
		Me.errProvider.SetIconAlignment(Me.lblCurrent, CType(resources.GetObject("lblCurrent.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.errProvider.SetIconPadding(Me.lblCurrent, CType(resources.GetObject("lblCurrent.IconPadding"), Integer))
		Me.lblCurrent.Name = "lblCurrent"
		Me.HelpProvider1.SetShowHelp(Me.lblCurrent, CType(resources.GetObject("lblCurrent.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me.lblCurrent, resources.GetString("lblCurrent.ToolTip"))
		'
		'HelpProvider1
		'
		resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
		'
		'frmDisturbanceRules
		'
		resources.ApplyResources(Me, "$this")
		Me.Controls.Add(Me.gbTransitions)
		Me.Controls.Add(Me.lblCurrent)
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.btnGenerate)
		Me.Controls.Add(Me.gbDisturbanceDetails)
		Me.Controls.Add(Me.chkOverrideStaticTR)
		Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDisturbanceRules"
		Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
		Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
		CType(Me.errProvider, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbDisturbanceDetails.ResumeLayout(False)
		Me.TabControl2.ResumeLayout(False)
		Me.TabPage4.ResumeLayout(False)
		Me.TabPage4.PerformLayout()
		Me.TabPage5.ResumeLayout(False)
		Me.TabPage5.PerformLayout()
		CType(Me.numMaxSWAge, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.numMinSWAge, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.numMaxHWAge, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.numMinHWAge, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbTransitions.ResumeLayout(False)
		Me.gbTransitions.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
