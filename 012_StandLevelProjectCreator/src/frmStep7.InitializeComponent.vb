Partial Public Class frmStep7
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStep7))
        Me.tabCtrlParameters = New System.Windows.Forms.TabControl()
        Me.tpBiomassTurnoverParams = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cbSpecies = New System.Windows.Forms.ComboBox()
        Me.btnEditBioTurnover = New System.Windows.Forms.Button()
        Me.btnUpdateBioTurnover = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.BranchesToBranchSnag = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.HwoodDecayMultiplier = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CoarseRootTurnProp = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.SlopeRootToTotal = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.FineRootTurnPropSlope = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.InterceptRootToTotal = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.FineRootTurnPropIntercept = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tpOtherDOMParameters = New System.Windows.Forms.TabPage()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.btnEditDomPar = New System.Windows.Forms.Button()
        Me.btnUpdateDomPar = New System.Windows.Forms.Button()
        Me.cbSoil = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.grpPeatCarbon = New System.Windows.Forms.GroupBox()
        Me.AnnualCarbonLossRate = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.AnnualCarbonAddition = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.q10 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.PropToAtmosphere = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ReferenceTemp = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.MaxDecayRate_hard = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.MaxDecayRate_soft = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.OrganicMatterDecayRate = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.tpNonForestData = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.SW_CoarseRootBiomassCarbon = New System.Windows.Forms.TextBox()
        Me.SW_OtherBiomassCarbon = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.SW_FineRootBiomassCarbon = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.SW_FoliageBiomassCarbon = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.SW_SubMerchantableBiomassCarbon = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.SW_MerchantableBiomassCarbon = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.HW_CoarseRootBiomassCarbon = New System.Windows.Forms.TextBox()
        Me.HW_OtherBiomassCarbon = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.HW_FineRootBiomassCarbon = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.HW_FoliageBiomassCarbon = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.HW_SubMerchantableBiomassCarbon = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.HW_MerchantableBiomassCarbon = New System.Windows.Forms.TextBox()
        Me.TotalBiomassCarbon = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.VFSoilPoolC_AG = New System.Windows.Forms.TextBox()
        Me.StemSnagPoolC_SW = New System.Windows.Forms.TextBox()
        Me.BlackCPool = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.BranchSnagPoolC_HW = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.BranchSnagPoolC_SW = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.StemSnagPoolC_HW = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.PSoilPoolC = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.MSoilPoolC = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.SSoilPoolC_BG = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.FSoilPoolC_BG = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.FSoilPoolC_AG = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.VFSoilPoolC_BG = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.SSoilPoolC_AG = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TotalSoilPoolCarbon = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.btnSvoEdit = New System.Windows.Forms.Button()
        Me.btnSvoUpdate = New System.Windows.Forms.Button()
        Me.cbNonForestStand = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.tpDomTurnOver = New System.Windows.Forms.TabPage()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.lblEco = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnEditDOMTurn = New System.Windows.Forms.Button()
        Me.btnUpdateDomTurn = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.HardwoodBranchSnagToDOM = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.SoftwoodBranchSnagToDOM = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.HardwoodStemSnagToDOM = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.SoftwoodStemSnagToDOM = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.SoftwoodBranchTurnOverRate = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.HardwoodBranchTurnOverRate = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StemAnnualTurnOverRate = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.DecayMult = New System.Windows.Forms.TextBox()
        Me.AverageDOM = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.AverageAge = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.HardwoodFoliageFallRate = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.SoftwoodFoliageFallRate = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnNextStep7 = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnBackStep7 = New System.Windows.Forms.Button()
        Me.tabCtrlParameters.SuspendLayout()
        Me.tpBiomassTurnoverParams.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tpOtherDOMParameters.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.grpPeatCarbon.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.tpNonForestData.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.tpDomTurnOver.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabCtrlParameters
        '
        resources.ApplyResources(Me.tabCtrlParameters, "tabCtrlParameters")
        Me.tabCtrlParameters.Controls.Add(Me.tpBiomassTurnoverParams)
        Me.tabCtrlParameters.Controls.Add(Me.tpOtherDOMParameters)
        Me.tabCtrlParameters.Controls.Add(Me.tpNonForestData)
        Me.tabCtrlParameters.Controls.Add(Me.tpDomTurnOver)
        Me.tabCtrlParameters.Name = "tabCtrlParameters"
        Me.tabCtrlParameters.SelectedIndex = 0
        Me.tips.SetToolTip(Me.tabCtrlParameters, resources.GetString("tabCtrlParameters.ToolTip"))
        '
        'tpBiomassTurnoverParams
        '
        resources.ApplyResources(Me.tpBiomassTurnoverParams, "tpBiomassTurnoverParams")
        Me.tpBiomassTurnoverParams.Controls.Add(Me.GroupBox4)
        Me.tpBiomassTurnoverParams.Controls.Add(Me.GroupBox3)
        Me.tpBiomassTurnoverParams.Controls.Add(Me.GroupBox2)
        Me.tpBiomassTurnoverParams.Controls.Add(Me.GroupBox1)
        Me.tpBiomassTurnoverParams.Name = "tpBiomassTurnoverParams"
        Me.tips.SetToolTip(Me.tpBiomassTurnoverParams, resources.GetString("tpBiomassTurnoverParams.ToolTip"))
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.cbSpecies)
        Me.GroupBox4.Controls.Add(Me.btnEditBioTurnover)
        Me.GroupBox4.Controls.Add(Me.btnUpdateBioTurnover)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox4, resources.GetString("GroupBox4.ToolTip"))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        Me.tips.SetToolTip(Me.Label16, resources.GetString("Label16.ToolTip"))
        '
        'cbSpecies
        '
        resources.ApplyResources(Me.cbSpecies, "cbSpecies")
        Me.cbSpecies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSpecies.Name = "cbSpecies"
        Me.tips.SetToolTip(Me.cbSpecies, resources.GetString("cbSpecies.ToolTip"))
        '
        'btnEditBioTurnover
        '
        resources.ApplyResources(Me.btnEditBioTurnover, "btnEditBioTurnover")
        Me.btnEditBioTurnover.Name = "btnEditBioTurnover"
        Me.tips.SetToolTip(Me.btnEditBioTurnover, resources.GetString("btnEditBioTurnover.ToolTip"))
        '
        'btnUpdateBioTurnover
        '
        resources.ApplyResources(Me.btnUpdateBioTurnover, "btnUpdateBioTurnover")
        Me.btnUpdateBioTurnover.Name = "btnUpdateBioTurnover"
        Me.tips.SetToolTip(Me.btnUpdateBioTurnover, resources.GetString("btnUpdateBioTurnover.ToolTip"))
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.BranchesToBranchSnag)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.HwoodDecayMultiplier)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.CoarseRootTurnProp)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox3, resources.GetString("GroupBox3.ToolTip"))
        '
        'BranchesToBranchSnag
        '
        resources.ApplyResources(Me.BranchesToBranchSnag, "BranchesToBranchSnag")
        Me.BranchesToBranchSnag.BackColor = System.Drawing.SystemColors.Window
        Me.BranchesToBranchSnag.Name = "BranchesToBranchSnag"
        Me.BranchesToBranchSnag.ReadOnly = True
        Me.tips.SetToolTip(Me.BranchesToBranchSnag, resources.GetString("BranchesToBranchSnag.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.tips.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
        '
        'HwoodDecayMultiplier
        '
        resources.ApplyResources(Me.HwoodDecayMultiplier, "HwoodDecayMultiplier")
        Me.HwoodDecayMultiplier.BackColor = System.Drawing.SystemColors.Window
        Me.HwoodDecayMultiplier.Name = "HwoodDecayMultiplier"
        Me.HwoodDecayMultiplier.ReadOnly = True
        Me.tips.SetToolTip(Me.HwoodDecayMultiplier, resources.GetString("HwoodDecayMultiplier.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.tips.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'CoarseRootTurnProp
        '
        resources.ApplyResources(Me.CoarseRootTurnProp, "CoarseRootTurnProp")
        Me.CoarseRootTurnProp.BackColor = System.Drawing.SystemColors.Window
        Me.CoarseRootTurnProp.Name = "CoarseRootTurnProp"
        Me.CoarseRootTurnProp.ReadOnly = True
        Me.tips.SetToolTip(Me.CoarseRootTurnProp, resources.GetString("CoarseRootTurnProp.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.tips.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.SlopeRootToTotal)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.FineRootTurnPropSlope)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox2, resources.GetString("GroupBox2.ToolTip"))
        '
        'SlopeRootToTotal
        '
        resources.ApplyResources(Me.SlopeRootToTotal, "SlopeRootToTotal")
        Me.SlopeRootToTotal.BackColor = System.Drawing.SystemColors.Window
        Me.SlopeRootToTotal.Name = "SlopeRootToTotal"
        Me.SlopeRootToTotal.ReadOnly = True
        Me.tips.SetToolTip(Me.SlopeRootToTotal, resources.GetString("SlopeRootToTotal.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.tips.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
        '
        'FineRootTurnPropSlope
        '
        resources.ApplyResources(Me.FineRootTurnPropSlope, "FineRootTurnPropSlope")
        Me.FineRootTurnPropSlope.BackColor = System.Drawing.SystemColors.Window
        Me.FineRootTurnPropSlope.Name = "FineRootTurnPropSlope"
        Me.FineRootTurnPropSlope.ReadOnly = True
        Me.tips.SetToolTip(Me.FineRootTurnPropSlope, resources.GetString("FineRootTurnPropSlope.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.tips.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.InterceptRootToTotal)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.FineRootTurnPropIntercept)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'InterceptRootToTotal
        '
        resources.ApplyResources(Me.InterceptRootToTotal, "InterceptRootToTotal")
        Me.InterceptRootToTotal.BackColor = System.Drawing.SystemColors.Window
        Me.InterceptRootToTotal.Name = "InterceptRootToTotal"
        Me.InterceptRootToTotal.ReadOnly = True
        Me.tips.SetToolTip(Me.InterceptRootToTotal, resources.GetString("InterceptRootToTotal.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.tips.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'FineRootTurnPropIntercept
        '
        resources.ApplyResources(Me.FineRootTurnPropIntercept, "FineRootTurnPropIntercept")
        Me.FineRootTurnPropIntercept.BackColor = System.Drawing.SystemColors.Window
        Me.FineRootTurnPropIntercept.Name = "FineRootTurnPropIntercept"
        Me.FineRootTurnPropIntercept.ReadOnly = True
        Me.tips.SetToolTip(Me.FineRootTurnPropIntercept, resources.GetString("FineRootTurnPropIntercept.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.tips.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'tpOtherDOMParameters
        '
        resources.ApplyResources(Me.tpOtherDOMParameters, "tpOtherDOMParameters")
        Me.tpOtherDOMParameters.Controls.Add(Me.GroupBox13)
        Me.tpOtherDOMParameters.Controls.Add(Me.grpPeatCarbon)
        Me.tpOtherDOMParameters.Controls.Add(Me.GroupBox10)
        Me.tpOtherDOMParameters.Controls.Add(Me.GroupBox11)
        Me.tpOtherDOMParameters.Name = "tpOtherDOMParameters"
        Me.tips.SetToolTip(Me.tpOtherDOMParameters, resources.GetString("tpOtherDOMParameters.ToolTip"))
        '
        'GroupBox13
        '
        resources.ApplyResources(Me.GroupBox13, "GroupBox13")
        Me.GroupBox13.Controls.Add(Me.btnEditDomPar)
        Me.GroupBox13.Controls.Add(Me.btnUpdateDomPar)
        Me.GroupBox13.Controls.Add(Me.cbSoil)
        Me.GroupBox13.Controls.Add(Me.Label30)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox13, resources.GetString("GroupBox13.ToolTip"))
        '
        'btnEditDomPar
        '
        resources.ApplyResources(Me.btnEditDomPar, "btnEditDomPar")
        Me.btnEditDomPar.Name = "btnEditDomPar"
        Me.tips.SetToolTip(Me.btnEditDomPar, resources.GetString("btnEditDomPar.ToolTip"))
        '
        'btnUpdateDomPar
        '
        resources.ApplyResources(Me.btnUpdateDomPar, "btnUpdateDomPar")
        Me.btnUpdateDomPar.Name = "btnUpdateDomPar"
        Me.tips.SetToolTip(Me.btnUpdateDomPar, resources.GetString("btnUpdateDomPar.ToolTip"))
        '
        'cbSoil
        '
        resources.ApplyResources(Me.cbSoil, "cbSoil")
        Me.cbSoil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSoil.Name = "cbSoil"
        Me.tips.SetToolTip(Me.cbSoil, resources.GetString("cbSoil.ToolTip"))
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        Me.tips.SetToolTip(Me.Label30, resources.GetString("Label30.ToolTip"))
        '
        'grpPeatCarbon
        '
        resources.ApplyResources(Me.grpPeatCarbon, "grpPeatCarbon")
        Me.grpPeatCarbon.Controls.Add(Me.AnnualCarbonLossRate)
        Me.grpPeatCarbon.Controls.Add(Me.Label23)
        Me.grpPeatCarbon.Controls.Add(Me.AnnualCarbonAddition)
        Me.grpPeatCarbon.Controls.Add(Me.Label24)
        Me.grpPeatCarbon.Name = "grpPeatCarbon"
        Me.grpPeatCarbon.TabStop = False
        Me.tips.SetToolTip(Me.grpPeatCarbon, resources.GetString("grpPeatCarbon.ToolTip"))
        '
        'AnnualCarbonLossRate
        '
        resources.ApplyResources(Me.AnnualCarbonLossRate, "AnnualCarbonLossRate")
        Me.AnnualCarbonLossRate.BackColor = System.Drawing.SystemColors.Window
        Me.AnnualCarbonLossRate.Name = "AnnualCarbonLossRate"
        Me.AnnualCarbonLossRate.ReadOnly = True
        Me.tips.SetToolTip(Me.AnnualCarbonLossRate, resources.GetString("AnnualCarbonLossRate.ToolTip"))
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        Me.tips.SetToolTip(Me.Label23, resources.GetString("Label23.ToolTip"))
        '
        'AnnualCarbonAddition
        '
        resources.ApplyResources(Me.AnnualCarbonAddition, "AnnualCarbonAddition")
        Me.AnnualCarbonAddition.BackColor = System.Drawing.SystemColors.Window
        Me.AnnualCarbonAddition.Name = "AnnualCarbonAddition"
        Me.AnnualCarbonAddition.ReadOnly = True
        Me.tips.SetToolTip(Me.AnnualCarbonAddition, resources.GetString("AnnualCarbonAddition.ToolTip"))
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        Me.tips.SetToolTip(Me.Label24, resources.GetString("Label24.ToolTip"))
        '
        'GroupBox10
        '
        resources.ApplyResources(Me.GroupBox10, "GroupBox10")
        Me.GroupBox10.Controls.Add(Me.q10)
        Me.GroupBox10.Controls.Add(Me.Label22)
        Me.GroupBox10.Controls.Add(Me.PropToAtmosphere)
        Me.GroupBox10.Controls.Add(Me.Label25)
        Me.GroupBox10.Controls.Add(Me.ReferenceTemp)
        Me.GroupBox10.Controls.Add(Me.Label26)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox10, resources.GetString("GroupBox10.ToolTip"))
        '
        'q10
        '
        resources.ApplyResources(Me.q10, "q10")
        Me.q10.BackColor = System.Drawing.SystemColors.Window
        Me.q10.Name = "q10"
        Me.q10.ReadOnly = True
        Me.tips.SetToolTip(Me.q10, resources.GetString("q10.ToolTip"))
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        Me.tips.SetToolTip(Me.Label22, resources.GetString("Label22.ToolTip"))
        '
        'PropToAtmosphere
        '
        resources.ApplyResources(Me.PropToAtmosphere, "PropToAtmosphere")
        Me.PropToAtmosphere.BackColor = System.Drawing.SystemColors.Window
        Me.PropToAtmosphere.Name = "PropToAtmosphere"
        Me.PropToAtmosphere.ReadOnly = True
        Me.tips.SetToolTip(Me.PropToAtmosphere, resources.GetString("PropToAtmosphere.ToolTip"))
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        Me.tips.SetToolTip(Me.Label25, resources.GetString("Label25.ToolTip"))
        '
        'ReferenceTemp
        '
        resources.ApplyResources(Me.ReferenceTemp, "ReferenceTemp")
        Me.ReferenceTemp.BackColor = System.Drawing.SystemColors.Window
        Me.ReferenceTemp.Name = "ReferenceTemp"
        Me.ReferenceTemp.ReadOnly = True
        Me.tips.SetToolTip(Me.ReferenceTemp, resources.GetString("ReferenceTemp.ToolTip"))
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        Me.tips.SetToolTip(Me.Label26, resources.GetString("Label26.ToolTip"))
        '
        'GroupBox11
        '
        resources.ApplyResources(Me.GroupBox11, "GroupBox11")
        Me.GroupBox11.Controls.Add(Me.MaxDecayRate_hard)
        Me.GroupBox11.Controls.Add(Me.Label27)
        Me.GroupBox11.Controls.Add(Me.MaxDecayRate_soft)
        Me.GroupBox11.Controls.Add(Me.Label28)
        Me.GroupBox11.Controls.Add(Me.OrganicMatterDecayRate)
        Me.GroupBox11.Controls.Add(Me.Label29)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox11, resources.GetString("GroupBox11.ToolTip"))
        '
        'MaxDecayRate_hard
        '
        resources.ApplyResources(Me.MaxDecayRate_hard, "MaxDecayRate_hard")
        Me.MaxDecayRate_hard.BackColor = System.Drawing.SystemColors.Window
        Me.MaxDecayRate_hard.Name = "MaxDecayRate_hard"
        Me.MaxDecayRate_hard.ReadOnly = True
        Me.tips.SetToolTip(Me.MaxDecayRate_hard, resources.GetString("MaxDecayRate_hard.ToolTip"))
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        Me.tips.SetToolTip(Me.Label27, resources.GetString("Label27.ToolTip"))
        '
        'MaxDecayRate_soft
        '
        resources.ApplyResources(Me.MaxDecayRate_soft, "MaxDecayRate_soft")
        Me.MaxDecayRate_soft.BackColor = System.Drawing.SystemColors.Window
        Me.MaxDecayRate_soft.Name = "MaxDecayRate_soft"
        Me.MaxDecayRate_soft.ReadOnly = True
        Me.tips.SetToolTip(Me.MaxDecayRate_soft, resources.GetString("MaxDecayRate_soft.ToolTip"))
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        Me.tips.SetToolTip(Me.Label28, resources.GetString("Label28.ToolTip"))
        '
        'OrganicMatterDecayRate
        '
        resources.ApplyResources(Me.OrganicMatterDecayRate, "OrganicMatterDecayRate")
        Me.OrganicMatterDecayRate.BackColor = System.Drawing.SystemColors.Window
        Me.OrganicMatterDecayRate.Name = "OrganicMatterDecayRate"
        Me.OrganicMatterDecayRate.ReadOnly = True
        Me.tips.SetToolTip(Me.OrganicMatterDecayRate, resources.GetString("OrganicMatterDecayRate.ToolTip"))
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        Me.tips.SetToolTip(Me.Label29, resources.GetString("Label29.ToolTip"))
        '
        'tpNonForestData
        '
        resources.ApplyResources(Me.tpNonForestData, "tpNonForestData")
        Me.tpNonForestData.Controls.Add(Me.GroupBox9)
        Me.tpNonForestData.Controls.Add(Me.GroupBox15)
        Me.tpNonForestData.Controls.Add(Me.GroupBox14)
        Me.tpNonForestData.Name = "tpNonForestData"
        Me.tips.SetToolTip(Me.tpNonForestData, resources.GetString("tpNonForestData.ToolTip"))
        '
        'GroupBox9
        '
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Controls.Add(Me.TabControl1)
        Me.GroupBox9.Controls.Add(Me.TotalBiomassCarbon)
        Me.GroupBox9.Controls.Add(Me.Label34)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox9, resources.GetString("GroupBox9.ToolTip"))
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.HotTrack = True
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.tips.SetToolTip(Me.TabControl1, resources.GetString("TabControl1.ToolTip"))
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.SW_CoarseRootBiomassCarbon)
        Me.TabPage1.Controls.Add(Me.SW_OtherBiomassCarbon)
        Me.TabPage1.Controls.Add(Me.Label31)
        Me.TabPage1.Controls.Add(Me.Label33)
        Me.TabPage1.Controls.Add(Me.SW_FineRootBiomassCarbon)
        Me.TabPage1.Controls.Add(Me.Label55)
        Me.TabPage1.Controls.Add(Me.SW_FoliageBiomassCarbon)
        Me.TabPage1.Controls.Add(Me.Label56)
        Me.TabPage1.Controls.Add(Me.Label57)
        Me.TabPage1.Controls.Add(Me.SW_SubMerchantableBiomassCarbon)
        Me.TabPage1.Controls.Add(Me.Label58)
        Me.TabPage1.Controls.Add(Me.SW_MerchantableBiomassCarbon)
        Me.TabPage1.Name = "TabPage1"
        Me.tips.SetToolTip(Me.TabPage1, resources.GetString("TabPage1.ToolTip"))
        '
        'SW_CoarseRootBiomassCarbon
        '
        resources.ApplyResources(Me.SW_CoarseRootBiomassCarbon, "SW_CoarseRootBiomassCarbon")
        Me.SW_CoarseRootBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.SW_CoarseRootBiomassCarbon.Name = "SW_CoarseRootBiomassCarbon"
        Me.tips.SetToolTip(Me.SW_CoarseRootBiomassCarbon, resources.GetString("SW_CoarseRootBiomassCarbon.ToolTip"))
        '
        'SW_OtherBiomassCarbon
        '
        resources.ApplyResources(Me.SW_OtherBiomassCarbon, "SW_OtherBiomassCarbon")
        Me.SW_OtherBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.SW_OtherBiomassCarbon.Name = "SW_OtherBiomassCarbon"
        Me.tips.SetToolTip(Me.SW_OtherBiomassCarbon, resources.GetString("SW_OtherBiomassCarbon.ToolTip"))
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        Me.tips.SetToolTip(Me.Label31, resources.GetString("Label31.ToolTip"))
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        Me.tips.SetToolTip(Me.Label33, resources.GetString("Label33.ToolTip"))
        '
        'SW_FineRootBiomassCarbon
        '
        resources.ApplyResources(Me.SW_FineRootBiomassCarbon, "SW_FineRootBiomassCarbon")
        Me.SW_FineRootBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.SW_FineRootBiomassCarbon.Name = "SW_FineRootBiomassCarbon"
        Me.tips.SetToolTip(Me.SW_FineRootBiomassCarbon, resources.GetString("SW_FineRootBiomassCarbon.ToolTip"))
        '
        'Label55
        '
        resources.ApplyResources(Me.Label55, "Label55")
        Me.Label55.Name = "Label55"
        Me.tips.SetToolTip(Me.Label55, resources.GetString("Label55.ToolTip"))
        '
        'SW_FoliageBiomassCarbon
        '
        resources.ApplyResources(Me.SW_FoliageBiomassCarbon, "SW_FoliageBiomassCarbon")
        Me.SW_FoliageBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.SW_FoliageBiomassCarbon.Name = "SW_FoliageBiomassCarbon"
        Me.tips.SetToolTip(Me.SW_FoliageBiomassCarbon, resources.GetString("SW_FoliageBiomassCarbon.ToolTip"))
        '
        'Label56
        '
        resources.ApplyResources(Me.Label56, "Label56")
        Me.Label56.Name = "Label56"
        Me.tips.SetToolTip(Me.Label56, resources.GetString("Label56.ToolTip"))
        '
        'Label57
        '
        resources.ApplyResources(Me.Label57, "Label57")
        Me.Label57.Name = "Label57"
        Me.tips.SetToolTip(Me.Label57, resources.GetString("Label57.ToolTip"))
        '
        'SW_SubMerchantableBiomassCarbon
        '
        resources.ApplyResources(Me.SW_SubMerchantableBiomassCarbon, "SW_SubMerchantableBiomassCarbon")
        Me.SW_SubMerchantableBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.SW_SubMerchantableBiomassCarbon.Name = "SW_SubMerchantableBiomassCarbon"
        Me.tips.SetToolTip(Me.SW_SubMerchantableBiomassCarbon, resources.GetString("SW_SubMerchantableBiomassCarbon.ToolTip"))
        '
        'Label58
        '
        resources.ApplyResources(Me.Label58, "Label58")
        Me.Label58.Name = "Label58"
        Me.tips.SetToolTip(Me.Label58, resources.GetString("Label58.ToolTip"))
        '
        'SW_MerchantableBiomassCarbon
        '
        resources.ApplyResources(Me.SW_MerchantableBiomassCarbon, "SW_MerchantableBiomassCarbon")
        Me.SW_MerchantableBiomassCarbon.BackColor = System.Drawing.SystemColors.Window
        Me.SW_MerchantableBiomassCarbon.Name = "SW_MerchantableBiomassCarbon"
        Me.tips.SetToolTip(Me.SW_MerchantableBiomassCarbon, resources.GetString("SW_MerchantableBiomassCarbon.ToolTip"))
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Controls.Add(Me.HW_CoarseRootBiomassCarbon)
        Me.TabPage2.Controls.Add(Me.HW_OtherBiomassCarbon)
        Me.TabPage2.Controls.Add(Me.Label40)
        Me.TabPage2.Controls.Add(Me.Label38)
        Me.TabPage2.Controls.Add(Me.HW_FineRootBiomassCarbon)
        Me.TabPage2.Controls.Add(Me.Label39)
        Me.TabPage2.Controls.Add(Me.HW_FoliageBiomassCarbon)
        Me.TabPage2.Controls.Add(Me.Label35)
        Me.TabPage2.Controls.Add(Me.Label37)
        Me.TabPage2.Controls.Add(Me.HW_SubMerchantableBiomassCarbon)
        Me.TabPage2.Controls.Add(Me.Label36)
        Me.TabPage2.Controls.Add(Me.HW_MerchantableBiomassCarbon)
        Me.TabPage2.Name = "TabPage2"
        Me.tips.SetToolTip(Me.TabPage2, resources.GetString("TabPage2.ToolTip"))
        '
        'HW_CoarseRootBiomassCarbon
        '
        resources.ApplyResources(Me.HW_CoarseRootBiomassCarbon, "HW_CoarseRootBiomassCarbon")
        Me.HW_CoarseRootBiomassCarbon.BackColor = System.Drawing.SystemColors.HighlightText
        Me.HW_CoarseRootBiomassCarbon.Name = "HW_CoarseRootBiomassCarbon"
        Me.tips.SetToolTip(Me.HW_CoarseRootBiomassCarbon, resources.GetString("HW_CoarseRootBiomassCarbon.ToolTip"))
        '
        'HW_OtherBiomassCarbon
        '
        resources.ApplyResources(Me.HW_OtherBiomassCarbon, "HW_OtherBiomassCarbon")
        Me.HW_OtherBiomassCarbon.BackColor = System.Drawing.SystemColors.HighlightText
        Me.HW_OtherBiomassCarbon.Name = "HW_OtherBiomassCarbon"
        Me.tips.SetToolTip(Me.HW_OtherBiomassCarbon, resources.GetString("HW_OtherBiomassCarbon.ToolTip"))
        '
        'Label40
        '
        resources.ApplyResources(Me.Label40, "Label40")
        Me.Label40.Name = "Label40"
        Me.tips.SetToolTip(Me.Label40, resources.GetString("Label40.ToolTip"))
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.Name = "Label38"
        Me.tips.SetToolTip(Me.Label38, resources.GetString("Label38.ToolTip"))
        '
        'HW_FineRootBiomassCarbon
        '
        resources.ApplyResources(Me.HW_FineRootBiomassCarbon, "HW_FineRootBiomassCarbon")
        Me.HW_FineRootBiomassCarbon.BackColor = System.Drawing.SystemColors.HighlightText
        Me.HW_FineRootBiomassCarbon.Name = "HW_FineRootBiomassCarbon"
        Me.tips.SetToolTip(Me.HW_FineRootBiomassCarbon, resources.GetString("HW_FineRootBiomassCarbon.ToolTip"))
        '
        'Label39
        '
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.Name = "Label39"
        Me.tips.SetToolTip(Me.Label39, resources.GetString("Label39.ToolTip"))
        '
        'HW_FoliageBiomassCarbon
        '
        resources.ApplyResources(Me.HW_FoliageBiomassCarbon, "HW_FoliageBiomassCarbon")
        Me.HW_FoliageBiomassCarbon.BackColor = System.Drawing.SystemColors.HighlightText
        Me.HW_FoliageBiomassCarbon.Name = "HW_FoliageBiomassCarbon"
        Me.tips.SetToolTip(Me.HW_FoliageBiomassCarbon, resources.GetString("HW_FoliageBiomassCarbon.ToolTip"))
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.Name = "Label35"
        Me.tips.SetToolTip(Me.Label35, resources.GetString("Label35.ToolTip"))
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.Name = "Label37"
        Me.tips.SetToolTip(Me.Label37, resources.GetString("Label37.ToolTip"))
        '
        'HW_SubMerchantableBiomassCarbon
        '
        resources.ApplyResources(Me.HW_SubMerchantableBiomassCarbon, "HW_SubMerchantableBiomassCarbon")
        Me.HW_SubMerchantableBiomassCarbon.BackColor = System.Drawing.SystemColors.HighlightText
        Me.HW_SubMerchantableBiomassCarbon.Name = "HW_SubMerchantableBiomassCarbon"
        Me.tips.SetToolTip(Me.HW_SubMerchantableBiomassCarbon, resources.GetString("HW_SubMerchantableBiomassCarbon.ToolTip"))
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.Name = "Label36"
        Me.tips.SetToolTip(Me.Label36, resources.GetString("Label36.ToolTip"))
        '
        'HW_MerchantableBiomassCarbon
        '
        resources.ApplyResources(Me.HW_MerchantableBiomassCarbon, "HW_MerchantableBiomassCarbon")
        Me.HW_MerchantableBiomassCarbon.BackColor = System.Drawing.SystemColors.HighlightText
        Me.HW_MerchantableBiomassCarbon.Name = "HW_MerchantableBiomassCarbon"
        Me.tips.SetToolTip(Me.HW_MerchantableBiomassCarbon, resources.GetString("HW_MerchantableBiomassCarbon.ToolTip"))
        '
        'TotalBiomassCarbon
        '
        resources.ApplyResources(Me.TotalBiomassCarbon, "TotalBiomassCarbon")
        Me.TotalBiomassCarbon.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.TotalBiomassCarbon.Name = "TotalBiomassCarbon"
        Me.TotalBiomassCarbon.ReadOnly = True
        Me.tips.SetToolTip(Me.TotalBiomassCarbon, resources.GetString("TotalBiomassCarbon.ToolTip"))
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.Name = "Label34"
        Me.tips.SetToolTip(Me.Label34, resources.GetString("Label34.ToolTip"))
        '
        'GroupBox15
        '
        resources.ApplyResources(Me.GroupBox15, "GroupBox15")
        Me.GroupBox15.Controls.Add(Me.VFSoilPoolC_AG)
        Me.GroupBox15.Controls.Add(Me.StemSnagPoolC_SW)
        Me.GroupBox15.Controls.Add(Me.BlackCPool)
        Me.GroupBox15.Controls.Add(Me.Label50)
        Me.GroupBox15.Controls.Add(Me.BranchSnagPoolC_HW)
        Me.GroupBox15.Controls.Add(Me.Label51)
        Me.GroupBox15.Controls.Add(Me.Label52)
        Me.GroupBox15.Controls.Add(Me.BranchSnagPoolC_SW)
        Me.GroupBox15.Controls.Add(Me.Label53)
        Me.GroupBox15.Controls.Add(Me.StemSnagPoolC_HW)
        Me.GroupBox15.Controls.Add(Me.Label54)
        Me.GroupBox15.Controls.Add(Me.PSoilPoolC)
        Me.GroupBox15.Controls.Add(Me.Label49)
        Me.GroupBox15.Controls.Add(Me.MSoilPoolC)
        Me.GroupBox15.Controls.Add(Me.Label48)
        Me.GroupBox15.Controls.Add(Me.SSoilPoolC_BG)
        Me.GroupBox15.Controls.Add(Me.Label41)
        Me.GroupBox15.Controls.Add(Me.Label42)
        Me.GroupBox15.Controls.Add(Me.FSoilPoolC_BG)
        Me.GroupBox15.Controls.Add(Me.Label43)
        Me.GroupBox15.Controls.Add(Me.FSoilPoolC_AG)
        Me.GroupBox15.Controls.Add(Me.Label44)
        Me.GroupBox15.Controls.Add(Me.VFSoilPoolC_BG)
        Me.GroupBox15.Controls.Add(Me.Label45)
        Me.GroupBox15.Controls.Add(Me.SSoilPoolC_AG)
        Me.GroupBox15.Controls.Add(Me.Label46)
        Me.GroupBox15.Controls.Add(Me.TotalSoilPoolCarbon)
        Me.GroupBox15.Controls.Add(Me.Label47)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox15, resources.GetString("GroupBox15.ToolTip"))
        '
        'VFSoilPoolC_AG
        '
        resources.ApplyResources(Me.VFSoilPoolC_AG, "VFSoilPoolC_AG")
        Me.VFSoilPoolC_AG.BackColor = System.Drawing.SystemColors.Window
        Me.VFSoilPoolC_AG.Name = "VFSoilPoolC_AG"
        Me.tips.SetToolTip(Me.VFSoilPoolC_AG, resources.GetString("VFSoilPoolC_AG.ToolTip"))
        '
        'StemSnagPoolC_SW
        '
        resources.ApplyResources(Me.StemSnagPoolC_SW, "StemSnagPoolC_SW")
        Me.StemSnagPoolC_SW.BackColor = System.Drawing.SystemColors.Window
        Me.StemSnagPoolC_SW.Name = "StemSnagPoolC_SW"
        Me.tips.SetToolTip(Me.StemSnagPoolC_SW, resources.GetString("StemSnagPoolC_SW.ToolTip"))
        '
        'BlackCPool
        '
        resources.ApplyResources(Me.BlackCPool, "BlackCPool")
        Me.BlackCPool.BackColor = System.Drawing.SystemColors.Window
        Me.BlackCPool.Name = "BlackCPool"
        Me.tips.SetToolTip(Me.BlackCPool, resources.GetString("BlackCPool.ToolTip"))
        '
        'Label50
        '
        resources.ApplyResources(Me.Label50, "Label50")
        Me.Label50.Name = "Label50"
        Me.tips.SetToolTip(Me.Label50, resources.GetString("Label50.ToolTip"))
        '
        'BranchSnagPoolC_HW
        '
        resources.ApplyResources(Me.BranchSnagPoolC_HW, "BranchSnagPoolC_HW")
        Me.BranchSnagPoolC_HW.BackColor = System.Drawing.SystemColors.Window
        Me.BranchSnagPoolC_HW.Name = "BranchSnagPoolC_HW"
        Me.tips.SetToolTip(Me.BranchSnagPoolC_HW, resources.GetString("BranchSnagPoolC_HW.ToolTip"))
        '
        'Label51
        '
        resources.ApplyResources(Me.Label51, "Label51")
        Me.Label51.Name = "Label51"
        Me.tips.SetToolTip(Me.Label51, resources.GetString("Label51.ToolTip"))
        '
        'Label52
        '
        resources.ApplyResources(Me.Label52, "Label52")
        Me.Label52.Name = "Label52"
        Me.tips.SetToolTip(Me.Label52, resources.GetString("Label52.ToolTip"))
        '
        'BranchSnagPoolC_SW
        '
        resources.ApplyResources(Me.BranchSnagPoolC_SW, "BranchSnagPoolC_SW")
        Me.BranchSnagPoolC_SW.BackColor = System.Drawing.SystemColors.Window
        Me.BranchSnagPoolC_SW.Name = "BranchSnagPoolC_SW"
        Me.tips.SetToolTip(Me.BranchSnagPoolC_SW, resources.GetString("BranchSnagPoolC_SW.ToolTip"))
        '
        'Label53
        '
        resources.ApplyResources(Me.Label53, "Label53")
        Me.Label53.Name = "Label53"
        Me.tips.SetToolTip(Me.Label53, resources.GetString("Label53.ToolTip"))
        '
        'StemSnagPoolC_HW
        '
        resources.ApplyResources(Me.StemSnagPoolC_HW, "StemSnagPoolC_HW")
        Me.StemSnagPoolC_HW.BackColor = System.Drawing.SystemColors.Window
        Me.StemSnagPoolC_HW.Name = "StemSnagPoolC_HW"
        Me.tips.SetToolTip(Me.StemSnagPoolC_HW, resources.GetString("StemSnagPoolC_HW.ToolTip"))
        '
        'Label54
        '
        resources.ApplyResources(Me.Label54, "Label54")
        Me.Label54.Name = "Label54"
        Me.tips.SetToolTip(Me.Label54, resources.GetString("Label54.ToolTip"))
        '
        'PSoilPoolC
        '
        resources.ApplyResources(Me.PSoilPoolC, "PSoilPoolC")
        Me.PSoilPoolC.BackColor = System.Drawing.SystemColors.Window
        Me.PSoilPoolC.Name = "PSoilPoolC"
        Me.tips.SetToolTip(Me.PSoilPoolC, resources.GetString("PSoilPoolC.ToolTip"))
        '
        'Label49
        '
        resources.ApplyResources(Me.Label49, "Label49")
        Me.Label49.Name = "Label49"
        Me.tips.SetToolTip(Me.Label49, resources.GetString("Label49.ToolTip"))
        '
        'MSoilPoolC
        '
        resources.ApplyResources(Me.MSoilPoolC, "MSoilPoolC")
        Me.MSoilPoolC.BackColor = System.Drawing.SystemColors.Window
        Me.MSoilPoolC.Name = "MSoilPoolC"
        Me.tips.SetToolTip(Me.MSoilPoolC, resources.GetString("MSoilPoolC.ToolTip"))
        '
        'Label48
        '
        resources.ApplyResources(Me.Label48, "Label48")
        Me.Label48.Name = "Label48"
        Me.tips.SetToolTip(Me.Label48, resources.GetString("Label48.ToolTip"))
        '
        'SSoilPoolC_BG
        '
        resources.ApplyResources(Me.SSoilPoolC_BG, "SSoilPoolC_BG")
        Me.SSoilPoolC_BG.BackColor = System.Drawing.SystemColors.Window
        Me.SSoilPoolC_BG.Name = "SSoilPoolC_BG"
        Me.tips.SetToolTip(Me.SSoilPoolC_BG, resources.GetString("SSoilPoolC_BG.ToolTip"))
        '
        'Label41
        '
        resources.ApplyResources(Me.Label41, "Label41")
        Me.Label41.Name = "Label41"
        Me.tips.SetToolTip(Me.Label41, resources.GetString("Label41.ToolTip"))
        '
        'Label42
        '
        resources.ApplyResources(Me.Label42, "Label42")
        Me.Label42.Name = "Label42"
        Me.tips.SetToolTip(Me.Label42, resources.GetString("Label42.ToolTip"))
        '
        'FSoilPoolC_BG
        '
        resources.ApplyResources(Me.FSoilPoolC_BG, "FSoilPoolC_BG")
        Me.FSoilPoolC_BG.BackColor = System.Drawing.SystemColors.Window
        Me.FSoilPoolC_BG.Name = "FSoilPoolC_BG"
        Me.tips.SetToolTip(Me.FSoilPoolC_BG, resources.GetString("FSoilPoolC_BG.ToolTip"))
        '
        'Label43
        '
        resources.ApplyResources(Me.Label43, "Label43")
        Me.Label43.Name = "Label43"
        Me.tips.SetToolTip(Me.Label43, resources.GetString("Label43.ToolTip"))
        '
        'FSoilPoolC_AG
        '
        resources.ApplyResources(Me.FSoilPoolC_AG, "FSoilPoolC_AG")
        Me.FSoilPoolC_AG.BackColor = System.Drawing.SystemColors.Window
        Me.FSoilPoolC_AG.Name = "FSoilPoolC_AG"
        Me.tips.SetToolTip(Me.FSoilPoolC_AG, resources.GetString("FSoilPoolC_AG.ToolTip"))
        '
        'Label44
        '
        resources.ApplyResources(Me.Label44, "Label44")
        Me.Label44.Name = "Label44"
        Me.tips.SetToolTip(Me.Label44, resources.GetString("Label44.ToolTip"))
        '
        'VFSoilPoolC_BG
        '
        resources.ApplyResources(Me.VFSoilPoolC_BG, "VFSoilPoolC_BG")
        Me.VFSoilPoolC_BG.BackColor = System.Drawing.SystemColors.Window
        Me.VFSoilPoolC_BG.Name = "VFSoilPoolC_BG"
        Me.tips.SetToolTip(Me.VFSoilPoolC_BG, resources.GetString("VFSoilPoolC_BG.ToolTip"))
        '
        'Label45
        '
        resources.ApplyResources(Me.Label45, "Label45")
        Me.Label45.Name = "Label45"
        Me.tips.SetToolTip(Me.Label45, resources.GetString("Label45.ToolTip"))
        '
        'SSoilPoolC_AG
        '
        resources.ApplyResources(Me.SSoilPoolC_AG, "SSoilPoolC_AG")
        Me.SSoilPoolC_AG.BackColor = System.Drawing.SystemColors.Window
        Me.SSoilPoolC_AG.Name = "SSoilPoolC_AG"
        Me.tips.SetToolTip(Me.SSoilPoolC_AG, resources.GetString("SSoilPoolC_AG.ToolTip"))
        '
        'Label46
        '
        resources.ApplyResources(Me.Label46, "Label46")
        Me.Label46.Name = "Label46"
        Me.tips.SetToolTip(Me.Label46, resources.GetString("Label46.ToolTip"))
        '
        'TotalSoilPoolCarbon
        '
        resources.ApplyResources(Me.TotalSoilPoolCarbon, "TotalSoilPoolCarbon")
        Me.TotalSoilPoolCarbon.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.TotalSoilPoolCarbon.Name = "TotalSoilPoolCarbon"
        Me.TotalSoilPoolCarbon.ReadOnly = True
        Me.tips.SetToolTip(Me.TotalSoilPoolCarbon, resources.GetString("TotalSoilPoolCarbon.ToolTip"))
        '
        'Label47
        '
        resources.ApplyResources(Me.Label47, "Label47")
        Me.Label47.Name = "Label47"
        Me.tips.SetToolTip(Me.Label47, resources.GetString("Label47.ToolTip"))
        '
        'GroupBox14
        '
        resources.ApplyResources(Me.GroupBox14, "GroupBox14")
        Me.GroupBox14.Controls.Add(Me.btnSvoEdit)
        Me.GroupBox14.Controls.Add(Me.btnSvoUpdate)
        Me.GroupBox14.Controls.Add(Me.cbNonForestStand)
        Me.GroupBox14.Controls.Add(Me.Label32)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox14, resources.GetString("GroupBox14.ToolTip"))
        '
        'btnSvoEdit
        '
        resources.ApplyResources(Me.btnSvoEdit, "btnSvoEdit")
        Me.btnSvoEdit.Name = "btnSvoEdit"
        Me.tips.SetToolTip(Me.btnSvoEdit, resources.GetString("btnSvoEdit.ToolTip"))
        '
        'btnSvoUpdate
        '
        resources.ApplyResources(Me.btnSvoUpdate, "btnSvoUpdate")
        Me.btnSvoUpdate.Name = "btnSvoUpdate"
        Me.tips.SetToolTip(Me.btnSvoUpdate, resources.GetString("btnSvoUpdate.ToolTip"))
        '
        'cbNonForestStand
        '
        resources.ApplyResources(Me.cbNonForestStand, "cbNonForestStand")
        Me.cbNonForestStand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbNonForestStand.Name = "cbNonForestStand"
        Me.tips.SetToolTip(Me.cbNonForestStand, resources.GetString("cbNonForestStand.ToolTip"))
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        Me.tips.SetToolTip(Me.Label32, resources.GetString("Label32.ToolTip"))
        '
        'tpDomTurnOver
        '
        resources.ApplyResources(Me.tpDomTurnOver, "tpDomTurnOver")
        Me.tpDomTurnOver.Controls.Add(Me.GroupBox12)
        Me.tpDomTurnOver.Controls.Add(Me.GroupBox5)
        Me.tpDomTurnOver.Controls.Add(Me.GroupBox6)
        Me.tpDomTurnOver.Controls.Add(Me.GroupBox7)
        Me.tpDomTurnOver.Controls.Add(Me.GroupBox8)
        Me.tpDomTurnOver.Name = "tpDomTurnOver"
        Me.tips.SetToolTip(Me.tpDomTurnOver, resources.GetString("tpDomTurnOver.ToolTip"))
        '
        'GroupBox12
        '
        resources.ApplyResources(Me.GroupBox12, "GroupBox12")
        Me.GroupBox12.Controls.Add(Me.lblEco)
        Me.GroupBox12.Controls.Add(Me.Label19)
        Me.GroupBox12.Controls.Add(Me.btnEditDOMTurn)
        Me.GroupBox12.Controls.Add(Me.btnUpdateDomTurn)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox12, resources.GetString("GroupBox12.ToolTip"))
        '
        'lblEco
        '
        resources.ApplyResources(Me.lblEco, "lblEco")
        Me.lblEco.BackColor = System.Drawing.SystemColors.Control
        Me.lblEco.Name = "lblEco"
        Me.tips.SetToolTip(Me.lblEco, resources.GetString("lblEco.ToolTip"))
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        Me.tips.SetToolTip(Me.Label19, resources.GetString("Label19.ToolTip"))
        '
        'btnEditDOMTurn
        '
        resources.ApplyResources(Me.btnEditDOMTurn, "btnEditDOMTurn")
        Me.btnEditDOMTurn.Name = "btnEditDOMTurn"
        Me.tips.SetToolTip(Me.btnEditDOMTurn, resources.GetString("btnEditDOMTurn.ToolTip"))
        '
        'btnUpdateDomTurn
        '
        resources.ApplyResources(Me.btnUpdateDomTurn, "btnUpdateDomTurn")
        Me.btnUpdateDomTurn.Name = "btnUpdateDomTurn"
        Me.tips.SetToolTip(Me.btnUpdateDomTurn, resources.GetString("btnUpdateDomTurn.ToolTip"))
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Controls.Add(Me.HardwoodBranchSnagToDOM)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.SoftwoodBranchSnagToDOM)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.HardwoodStemSnagToDOM)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.SoftwoodStemSnagToDOM)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox5, resources.GetString("GroupBox5.ToolTip"))
        '
        'HardwoodBranchSnagToDOM
        '
        resources.ApplyResources(Me.HardwoodBranchSnagToDOM, "HardwoodBranchSnagToDOM")
        Me.HardwoodBranchSnagToDOM.BackColor = System.Drawing.SystemColors.Window
        Me.HardwoodBranchSnagToDOM.Name = "HardwoodBranchSnagToDOM"
        Me.HardwoodBranchSnagToDOM.ReadOnly = True
        Me.tips.SetToolTip(Me.HardwoodBranchSnagToDOM, resources.GetString("HardwoodBranchSnagToDOM.ToolTip"))
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        Me.tips.SetToolTip(Me.Label14, resources.GetString("Label14.ToolTip"))
        '
        'SoftwoodBranchSnagToDOM
        '
        resources.ApplyResources(Me.SoftwoodBranchSnagToDOM, "SoftwoodBranchSnagToDOM")
        Me.SoftwoodBranchSnagToDOM.BackColor = System.Drawing.SystemColors.Window
        Me.SoftwoodBranchSnagToDOM.Name = "SoftwoodBranchSnagToDOM"
        Me.SoftwoodBranchSnagToDOM.ReadOnly = True
        Me.tips.SetToolTip(Me.SoftwoodBranchSnagToDOM, resources.GetString("SoftwoodBranchSnagToDOM.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.tips.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'HardwoodStemSnagToDOM
        '
        resources.ApplyResources(Me.HardwoodStemSnagToDOM, "HardwoodStemSnagToDOM")
        Me.HardwoodStemSnagToDOM.BackColor = System.Drawing.SystemColors.Window
        Me.HardwoodStemSnagToDOM.Name = "HardwoodStemSnagToDOM"
        Me.HardwoodStemSnagToDOM.ReadOnly = True
        Me.tips.SetToolTip(Me.HardwoodStemSnagToDOM, resources.GetString("HardwoodStemSnagToDOM.ToolTip"))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        Me.tips.SetToolTip(Me.Label11, resources.GetString("Label11.ToolTip"))
        '
        'SoftwoodStemSnagToDOM
        '
        resources.ApplyResources(Me.SoftwoodStemSnagToDOM, "SoftwoodStemSnagToDOM")
        Me.SoftwoodStemSnagToDOM.BackColor = System.Drawing.SystemColors.Window
        Me.SoftwoodStemSnagToDOM.Name = "SoftwoodStemSnagToDOM"
        Me.SoftwoodStemSnagToDOM.ReadOnly = True
        Me.tips.SetToolTip(Me.SoftwoodStemSnagToDOM, resources.GetString("SoftwoodStemSnagToDOM.ToolTip"))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        Me.tips.SetToolTip(Me.Label12, resources.GetString("Label12.ToolTip"))
        '
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Controls.Add(Me.SoftwoodBranchTurnOverRate)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.HardwoodBranchTurnOverRate)
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.StemAnnualTurnOverRate)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox6, resources.GetString("GroupBox6.ToolTip"))
        '
        'SoftwoodBranchTurnOverRate
        '
        resources.ApplyResources(Me.SoftwoodBranchTurnOverRate, "SoftwoodBranchTurnOverRate")
        Me.SoftwoodBranchTurnOverRate.BackColor = System.Drawing.SystemColors.Window
        Me.SoftwoodBranchTurnOverRate.Name = "SoftwoodBranchTurnOverRate"
        Me.SoftwoodBranchTurnOverRate.ReadOnly = True
        Me.tips.SetToolTip(Me.SoftwoodBranchTurnOverRate, resources.GetString("SoftwoodBranchTurnOverRate.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.tips.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'HardwoodBranchTurnOverRate
        '
        resources.ApplyResources(Me.HardwoodBranchTurnOverRate, "HardwoodBranchTurnOverRate")
        Me.HardwoodBranchTurnOverRate.BackColor = System.Drawing.SystemColors.Window
        Me.HardwoodBranchTurnOverRate.Name = "HardwoodBranchTurnOverRate"
        Me.HardwoodBranchTurnOverRate.ReadOnly = True
        Me.tips.SetToolTip(Me.HardwoodBranchTurnOverRate, resources.GetString("HardwoodBranchTurnOverRate.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.tips.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'StemAnnualTurnOverRate
        '
        resources.ApplyResources(Me.StemAnnualTurnOverRate, "StemAnnualTurnOverRate")
        Me.StemAnnualTurnOverRate.BackColor = System.Drawing.SystemColors.Window
        Me.StemAnnualTurnOverRate.Name = "StemAnnualTurnOverRate"
        Me.StemAnnualTurnOverRate.ReadOnly = True
        Me.tips.SetToolTip(Me.StemAnnualTurnOverRate, resources.GetString("StemAnnualTurnOverRate.ToolTip"))
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        Me.tips.SetToolTip(Me.Label13, resources.GetString("Label13.ToolTip"))
        '
        'GroupBox7
        '
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Controls.Add(Me.DecayMult)
        Me.GroupBox7.Controls.Add(Me.AverageDOM)
        Me.GroupBox7.Controls.Add(Me.Label15)
        Me.GroupBox7.Controls.Add(Me.Label17)
        Me.GroupBox7.Controls.Add(Me.AverageAge)
        Me.GroupBox7.Controls.Add(Me.Label18)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox7, resources.GetString("GroupBox7.ToolTip"))
        '
        'DecayMult
        '
        resources.ApplyResources(Me.DecayMult, "DecayMult")
        Me.DecayMult.BackColor = System.Drawing.SystemColors.Window
        Me.DecayMult.Name = "DecayMult"
        Me.DecayMult.ReadOnly = True
        Me.tips.SetToolTip(Me.DecayMult, resources.GetString("DecayMult.ToolTip"))
        '
        'AverageDOM
        '
        resources.ApplyResources(Me.AverageDOM, "AverageDOM")
        Me.AverageDOM.BackColor = System.Drawing.SystemColors.Window
        Me.AverageDOM.Name = "AverageDOM"
        Me.AverageDOM.ReadOnly = True
        Me.tips.SetToolTip(Me.AverageDOM, resources.GetString("AverageDOM.ToolTip"))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        Me.tips.SetToolTip(Me.Label15, resources.GetString("Label15.ToolTip"))
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        Me.tips.SetToolTip(Me.Label17, resources.GetString("Label17.ToolTip"))
        '
        'AverageAge
        '
        resources.ApplyResources(Me.AverageAge, "AverageAge")
        Me.AverageAge.BackColor = System.Drawing.SystemColors.Window
        Me.AverageAge.Name = "AverageAge"
        Me.AverageAge.ReadOnly = True
        Me.tips.SetToolTip(Me.AverageAge, resources.GetString("AverageAge.ToolTip"))
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        Me.tips.SetToolTip(Me.Label18, resources.GetString("Label18.ToolTip"))
        '
        'GroupBox8
        '
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Controls.Add(Me.HardwoodFoliageFallRate)
        Me.GroupBox8.Controls.Add(Me.Label20)
        Me.GroupBox8.Controls.Add(Me.SoftwoodFoliageFallRate)
        Me.GroupBox8.Controls.Add(Me.Label21)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox8, resources.GetString("GroupBox8.ToolTip"))
        '
        'HardwoodFoliageFallRate
        '
        resources.ApplyResources(Me.HardwoodFoliageFallRate, "HardwoodFoliageFallRate")
        Me.HardwoodFoliageFallRate.BackColor = System.Drawing.SystemColors.Window
        Me.HardwoodFoliageFallRate.Name = "HardwoodFoliageFallRate"
        Me.HardwoodFoliageFallRate.ReadOnly = True
        Me.tips.SetToolTip(Me.HardwoodFoliageFallRate, resources.GetString("HardwoodFoliageFallRate.ToolTip"))
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        Me.tips.SetToolTip(Me.Label20, resources.GetString("Label20.ToolTip"))
        '
        'SoftwoodFoliageFallRate
        '
        resources.ApplyResources(Me.SoftwoodFoliageFallRate, "SoftwoodFoliageFallRate")
        Me.SoftwoodFoliageFallRate.BackColor = System.Drawing.SystemColors.Window
        Me.SoftwoodFoliageFallRate.Name = "SoftwoodFoliageFallRate"
        Me.SoftwoodFoliageFallRate.ReadOnly = True
        Me.tips.SetToolTip(Me.SoftwoodFoliageFallRate, resources.GetString("SoftwoodFoliageFallRate.ToolTip"))
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        Me.tips.SetToolTip(Me.Label21, resources.GetString("Label21.ToolTip"))
        '
        'btnNextStep7
        '
        resources.ApplyResources(Me.btnNextStep7, "btnNextStep7")
        Me.btnNextStep7.Name = "btnNextStep7"
        Me.tips.SetToolTip(Me.btnNextStep7, resources.GetString("btnNextStep7.ToolTip"))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.tips.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        '
        'btnBackStep7
        '
        resources.ApplyResources(Me.btnBackStep7, "btnBackStep7")
        Me.btnBackStep7.Name = "btnBackStep7"
        Me.tips.SetToolTip(Me.btnBackStep7, resources.GetString("btnBackStep7.ToolTip"))
        '
        'frmStep7
        '
        Me.AcceptButton = Me.btnNextStep7
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnBackStep7)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNextStep7)
        Me.Controls.Add(Me.tabCtrlParameters)
        Me.MaximizeBox = False
        Me.Name = "frmStep7"
        Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.tabCtrlParameters.ResumeLayout(False)
        Me.tpBiomassTurnoverParams.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tpOtherDOMParameters.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.grpPeatCarbon.ResumeLayout(False)
        Me.grpPeatCarbon.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.tpNonForestData.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.tpDomTurnOver.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
