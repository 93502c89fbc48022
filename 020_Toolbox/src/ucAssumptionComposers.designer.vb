Partial Class ucAssumptionComposers
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not _ucVolToBioAssumptionsComposer Is Nothing Then
                _ucVolToBioAssumptionsComposer = Nothing
            End If
            If Not _ucBiomassTurnoverParameterAssumptionsComposer Is Nothing Then
                _ucBiomassTurnoverParameterAssumptionsComposer = Nothing
            End If
            If Not _ucClimateAssumptionComposer Is Nothing Then
                _ucClimateAssumptionComposer = Nothing
            End If
            If Not _ucDisturbanceActivityAssumptionComposer Is Nothing Then
                _ucDisturbanceActivityAssumptionComposer = Nothing
            End If
            If Not _ucDMAssumptionsComposer Is Nothing Then
                _ucDMAssumptionsComposer = Nothing
            End If
            If Not _ucDOMTurnoverParameterAssumptionsComposer Is Nothing Then
                _ucDOMTurnoverParameterAssumptionsComposer = Nothing
            End If
            If Not _ucGrowthAndYieldAssumptionComposer Is Nothing Then
                _ucGrowthAndYieldAssumptionComposer = Nothing
            End If
            If Not _ucHistoricGCComposer Is Nothing Then
                _ucHistoricGCComposer = Nothing
            End If
            If Not _ucHistoricDistTypeComposer Is Nothing Then
                _ucHistoricDistTypeComposer = Nothing
            End If
            If Not _ucNonForestComposer Is Nothing Then
                _ucNonForestComposer = Nothing
            End If
            If Not _ucModelRunComposer Is Nothing Then
                _ucModelRunComposer = Nothing
            End If
            If Not _ucSimulationComposer Is Nothing Then
                _ucSimulationComposer = Nothing
            End If
            If Not _ucStandInitComposer Is Nothing Then
                _ucStandInitComposer = Nothing
            End If
            If Not _ucRunGrowthMultipliersAssumptionComposer Is Nothing Then
                _ucRunGrowthMultipliersAssumptionComposer = Nothing
            End If
            If Not _ucRunDistMultScenarioAssumptionComposer Is Nothing Then
                _ucRunDistMultScenarioAssumptionComposer = Nothing
            End If
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents _ucRunDistMultScenarioAssumptionComposer As AssumptionComposers.FrmDistMultComposer
    Friend WithEvents _ucRunGrowthMultipliersAssumptionComposer As AssumptionComposers.FrmGrowthMultiplierComposer
    Friend WithEvents _ucVolToBioAssumptionsComposer As AssumptionComposers.FrmBioConvComposer
    Friend WithEvents _ucBiomassTurnoverParameterAssumptionsComposer As AssumptionComposers.FrmBioTurnoverComposer
    Friend WithEvents _ucClimateAssumptionComposer As AssumptionComposers.FrmClimateAssumptionComposer
    Friend WithEvents _ucDisturbanceActivityAssumptionComposer As AssumptionComposers.FrmDistAssumptionComposer
    Friend WithEvents _ucDMAssumptionsComposer As AssumptionComposers.FrmDMComposer
    Friend WithEvents _ucDOMTurnoverParameterAssumptionsComposer As AssumptionComposers.FrmDomTurnoverComposer
    Friend WithEvents _ucGrowthAndYieldAssumptionComposer As AssumptionComposers.FrmGCAssumptionComposer
    Friend WithEvents _ucHistoricGCComposer As AssumptionComposers.FrmHistoricGCComposer
    Friend WithEvents _ucHistoricDistTypeComposer As AssumptionComposers.FrmHistoricDistTypeComposer
    Friend WithEvents _ucNonForestComposer As AssumptionComposers.FrmNonForestComposer
    Friend WithEvents _ucModelRunComposer As SimulationComposer.SimulationComposer.FrmRun
    Friend WithEvents _ucSimulationComposer As SimulationComposer.SimulationComposer.FrmSim
    Friend WithEvents TabPageHistoricGC As System.Windows.Forms.TabPage
    Friend WithEvents TabPageHistoricDistTypes As System.Windows.Forms.TabPage
    Friend WithEvents TabPageNonForestInitialization As System.Windows.Forms.TabPage
    Friend WithEvents TabPageRunGrowthMultiplierScenario As System.Windows.Forms.TabPage
    Friend WithEvents TabPageDistMult As System.Windows.Forms.TabPage
    Friend WithEvents _ucStandInitComposer As SimulationComposer.SimulationComposer.FrmStand
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageSimulation As System.Windows.Forms.TabPage
    Friend WithEvents TabPageStandInitialization As System.Windows.Forms.TabPage
    Friend WithEvents TabPageCBMRun As System.Windows.Forms.TabPage
    Friend WithEvents TabPageDisturbanceAndManagement As System.Windows.Forms.TabPage
    Friend WithEvents TabPageDisturbanceMatrices As System.Windows.Forms.TabPage
    Friend WithEvents TabPageGrowthAndYield As System.Windows.Forms.TabPage
    Friend WithEvents TabPageClimate As System.Windows.Forms.TabPage
    Friend WithEvents TabPageDOMTurnover As System.Windows.Forms.TabPage
    Friend WithEvents TabPageBiomassTurnover As System.Windows.Forms.TabPage
    Friend WithEvents TabPageVolumeToBiomassConversion As System.Windows.Forms.TabPage
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAssumptionComposers))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPageSimulation = New System.Windows.Forms.TabPage
        Me.TabPageCBMRun = New System.Windows.Forms.TabPage
        Me.TabPageDisturbanceMatrices = New System.Windows.Forms.TabPage
        Me.TabPageDOMTurnover = New System.Windows.Forms.TabPage
        Me.TabPageBiomassTurnover = New System.Windows.Forms.TabPage
        Me.TabPageStandInitialization = New System.Windows.Forms.TabPage
        Me.TabPageDisturbanceAndManagement = New System.Windows.Forms.TabPage
        Me.TabPageGrowthAndYield = New System.Windows.Forms.TabPage
        Me.TabPageClimate = New System.Windows.Forms.TabPage
        Me.TabPageVolumeToBiomassConversion = New System.Windows.Forms.TabPage
        Me.TabPageHistoricGC = New System.Windows.Forms.TabPage
        Me.TabPageHistoricDistTypes = New System.Windows.Forms.TabPage
        Me.TabPageNonForestInitialization = New System.Windows.Forms.TabPage
        Me.TabPageRunGrowthMultiplierScenario = New System.Windows.Forms.TabPage
        Me.TabPageDistMult = New System.Windows.Forms.TabPage
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPageSimulation)
        Me.TabControl1.Controls.Add(Me.TabPageCBMRun)
        Me.TabControl1.Controls.Add(Me.TabPageDisturbanceMatrices)
        Me.TabControl1.Controls.Add(Me.TabPageDOMTurnover)
        Me.TabControl1.Controls.Add(Me.TabPageBiomassTurnover)
        Me.TabControl1.Controls.Add(Me.TabPageStandInitialization)
        Me.TabControl1.Controls.Add(Me.TabPageDisturbanceAndManagement)
        Me.TabControl1.Controls.Add(Me.TabPageGrowthAndYield)
        Me.TabControl1.Controls.Add(Me.TabPageClimate)
        Me.TabControl1.Controls.Add(Me.TabPageVolumeToBiomassConversion)
        Me.TabControl1.Controls.Add(Me.TabPageHistoricGC)
        Me.TabControl1.Controls.Add(Me.TabPageHistoricDistTypes)
        Me.TabControl1.Controls.Add(Me.TabPageNonForestInitialization)
        Me.TabControl1.Controls.Add(Me.TabPageRunGrowthMultiplierScenario)
        Me.TabControl1.Controls.Add(Me.TabPageDistMult)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPageSimulation
        '
        resources.ApplyResources(Me.TabPageSimulation, "TabPageSimulation")
        Me.TabPageSimulation.Name = "TabPageSimulation"
        Me.TabPageSimulation.UseVisualStyleBackColor = True
        '
        'TabPageCBMRun
        '
        resources.ApplyResources(Me.TabPageCBMRun, "TabPageCBMRun")
        Me.TabPageCBMRun.Name = "TabPageCBMRun"
        Me.TabPageCBMRun.UseVisualStyleBackColor = True
        '
        'TabPageDisturbanceMatrices
        '
        resources.ApplyResources(Me.TabPageDisturbanceMatrices, "TabPageDisturbanceMatrices")
        Me.TabPageDisturbanceMatrices.Name = "TabPageDisturbanceMatrices"
        Me.TabPageDisturbanceMatrices.UseVisualStyleBackColor = True
        '
        'TabPageDOMTurnover
        '
        resources.ApplyResources(Me.TabPageDOMTurnover, "TabPageDOMTurnover")
        Me.TabPageDOMTurnover.Name = "TabPageDOMTurnover"
        Me.TabPageDOMTurnover.UseVisualStyleBackColor = True
        '
        'TabPageBiomassTurnover
        '
        resources.ApplyResources(Me.TabPageBiomassTurnover, "TabPageBiomassTurnover")
        Me.TabPageBiomassTurnover.Name = "TabPageBiomassTurnover"
        Me.TabPageBiomassTurnover.UseVisualStyleBackColor = True
        '
        'TabPageStandInitialization
        '
        resources.ApplyResources(Me.TabPageStandInitialization, "TabPageStandInitialization")
        Me.TabPageStandInitialization.Name = "TabPageStandInitialization"
        Me.TabPageStandInitialization.UseVisualStyleBackColor = True
        '
        'TabPageDisturbanceAndManagement
        '
        resources.ApplyResources(Me.TabPageDisturbanceAndManagement, "TabPageDisturbanceAndManagement")
        Me.TabPageDisturbanceAndManagement.Name = "TabPageDisturbanceAndManagement"
        Me.TabPageDisturbanceAndManagement.UseVisualStyleBackColor = True
        '
        'TabPageGrowthAndYield
        '
        resources.ApplyResources(Me.TabPageGrowthAndYield, "TabPageGrowthAndYield")
        Me.TabPageGrowthAndYield.Name = "TabPageGrowthAndYield"
        Me.TabPageGrowthAndYield.UseVisualStyleBackColor = True
        '
        'TabPageClimate
        '
        resources.ApplyResources(Me.TabPageClimate, "TabPageClimate")
        Me.TabPageClimate.Name = "TabPageClimate"
        Me.TabPageClimate.UseVisualStyleBackColor = True
        '
        'TabPageVolumeToBiomassConversion
        '
        resources.ApplyResources(Me.TabPageVolumeToBiomassConversion, "TabPageVolumeToBiomassConversion")
        Me.TabPageVolumeToBiomassConversion.Name = "TabPageVolumeToBiomassConversion"
        Me.TabPageVolumeToBiomassConversion.UseVisualStyleBackColor = True
        '
        'TabPageHistoricGC
        '
        resources.ApplyResources(Me.TabPageHistoricGC, "TabPageHistoricGC")
        Me.TabPageHistoricGC.Name = "TabPageHistoricGC"
        Me.TabPageHistoricGC.UseVisualStyleBackColor = True
        '
        'TabPageHistoricDistTypes
        '
        resources.ApplyResources(Me.TabPageHistoricDistTypes, "TabPageHistoricDistTypes")
        Me.TabPageHistoricDistTypes.Name = "TabPageHistoricDistTypes"
        Me.TabPageHistoricDistTypes.UseVisualStyleBackColor = True
        '
        'TabPageNonForestInitialization
        '
        resources.ApplyResources(Me.TabPageNonForestInitialization, "TabPageNonForestInitialization")
        Me.TabPageNonForestInitialization.Name = "TabPageNonForestInitialization"
        Me.TabPageNonForestInitialization.UseVisualStyleBackColor = True
        '
        'TabPageRunGrowthMultiplierScenario
        '
        resources.ApplyResources(Me.TabPageRunGrowthMultiplierScenario, "TabPageRunGrowthMultiplierScenario")
        Me.TabPageRunGrowthMultiplierScenario.Name = "TabPageRunGrowthMultiplierScenario"
        Me.TabPageRunGrowthMultiplierScenario.UseVisualStyleBackColor = True
        '
        'TabPageDistMult
        '
        resources.ApplyResources(Me.TabPageDistMult, "TabPageDistMult")
        Me.TabPageDistMult.Name = "TabPageDistMult"
        Me.TabPageDistMult.UseVisualStyleBackColor = True
        '
        'ucAssumptionComposers
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "ucAssumptionComposers"
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
