' The constructor, load code and display/update methods of step 7.
Imports Interfaces


Partial Public Class frmStep7
 Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the thread's UI culture before InitializeComponent, so the form's resources load under
    ''' that culture. The handlers below need the controls that InitializeComponent creates, so they
    ''' must come after it, and the final refresh must come after them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        System.Threading.Thread.CurrentThread.CurrentUICulture = ci

        InitializeComponent()

        ' The softwood and hardwood boxes of each pool share one handler. Because the handlers are
        ' attached before RefreshDataBindings, filling these boxes in
        ' DisplayNonForestStandParameters already raises them.
        AddHandler SW_MerchantableBiomassCarbon.TextChanged, AddressOf MerchantableBiomassCarbon_TextChanged
        AddHandler HW_MerchantableBiomassCarbon.TextChanged, AddressOf MerchantableBiomassCarbon_TextChanged
        AddHandler SW_SubMerchantableBiomassCarbon.TextChanged, AddressOf SubMerchantableBiomassCarbon_TextChanged
        AddHandler HW_SubMerchantableBiomassCarbon.TextChanged, AddressOf SubMerchantableBiomassCarbon_TextChanged
        AddHandler SW_CoarseRootBiomassCarbon.TextChanged, AddressOf CoarseRootBiomassCarbon_TextChanged
        AddHandler HW_CoarseRootBiomassCarbon.TextChanged, AddressOf CoarseRootBiomassCarbon_TextChanged
        AddHandler SW_FineRootBiomassCarbon.TextChanged, AddressOf FineRootBiomassCarbon_TextChanged
        AddHandler HW_FineRootBiomassCarbon.TextChanged, AddressOf FineRootBiomassCarbon_TextChanged
        AddHandler SW_FoliageBiomassCarbon.TextChanged, AddressOf FoliageBiomassCarbon_TextChanged
        AddHandler HW_FoliageBiomassCarbon.TextChanged, AddressOf FoliageBiomassCarbon_TextChanged
        AddHandler SW_OtherBiomassCarbon.TextChanged, AddressOf OtherBiomassCarbon_TextChanged
        AddHandler HW_OtherBiomassCarbon.TextChanged, AddressOf OtherBiomassCarbon_TextChanged

        RefreshDataBindings()
    End Sub

    ''' <summary>
    ''' Reloads everything the step shows and locks it for editing. Scenario ID 1 is used throughout
    ''' for display, defaults and updates. The inventory table and the forest-type list are rebuilt
    ''' from scratch on each call, so repeated calls do not accumulate rows.
    ''' </summary>
    Public Sub RefreshDataBindings()
        EcoID = ProjectRecords.newEcoBoundaryId
        AdmID = ProjectRecords.newAdminBoundaryId
        ' Must follow the EcoID assignment, because the defaults are keyed by it. The displays
        ' below also rely on the rows it adds.
        AddDefaultDomRecords()

        cbSpecies.DisplayMember = "SpeciesTypeName"
        cbSpecies.ValueMember = "SpeciesTypeID"
        ' The display and value members are set before the data source, so the binding picks them
        ' up when the source is assigned.
        cbSpecies.DataSource = New DataView(GeneratedDataset.SpeciesTypeForm.Table)

        cbSoil.DisplayMember = "SoilPoolName"
        cbSoil.ValueMember = "SoilPoolID"
        ' Only rows above 12 of DM structure 2 are listed, and each ID is the row minus 13. Row 13
        ' gives SoilPoolID 0 and row 20 gives 7.
        cbSoil.DataSource = ArchiveIndexDataset.Utilities.ExecuteQuery("SELECT tblSourceName.Description As SoilPoolName, [Row]-13 AS SoilPoolID FROM(tblSourceName) WHERE (((tblSourceName.Row)>12) AND ((tblSourceName.DMStructureID)=2));")

        DtNonForestInventory = New DataTable
        DtNonForestInventory.Columns.Add("InventoryID", GetType(Integer))
        DtNonForestInventory.Columns.Add("Age", GetType(Short))
        DtNonForestInventory.Columns.Add("Name", GetType(String))
        aryLstSVOForestTypes = New ArrayList
        ' Only lookup rows of non-forest assumption 1 are used. A group whose inventory row is
        ' missing is skipped in both collections, so aryLstSVOForestTypes and DtNonForestInventory
        ' stay index-aligned.
        For Each lookupRow As GeneratedDataset.StandInitNonForestLookupData.tblStandInitNonForestLookupRow In GeneratedDataset.StandInitNonForestLookupForm.Table.Select("StandInitNonForestAssumptionID = 1")
            Dim inventoryRow As GeneratedDataset.InventoryData.tblInventoryRow = GeneratedDataset.InventoryForm.Table.FindByInventoryID(lookupRow.InventoryGroupID)
            If Not inventoryRow Is Nothing Then
                aryLstSVOForestTypes.Add(inventoryRow.ClassifierSetID)
                DtNonForestInventory.Rows.Add(inventoryRow.InventoryID, inventoryRow.Age, GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(inventoryRow.ClassifierSetID).Name)
            End If
        Next
        ' No ValueMember is set. DisplayNonForestStandParameters maps SelectedIndex back to a row
        ' of DtNonForestInventory, so the combo's order must match the table's row order.
        cbNonForestStand.DisplayMember = "Name"
        cbNonForestStand.DataSource = DtNonForestInventory

        ' Runs the eco selection handler directly, with lblEco as the sender.
        cbEco_SelectedIndexChanged(lblEco, EventArgs.Empty)
        displayBioTurnoverParameters(1)
        displayDomPeatParameters(1)
        DisplayNonForestStandParameters()

        ' Every edit section starts read-only with its update button disabled. Only the non-forest
        ' edit button depends on data, and it is enabled when at least one stand row exists.
        disableEditParas()
        disableEditDomTurn()
        disableEditDomPar()
        DisableEditNonForestStandInitParameters()
        btnUpdateBioTurnover.Enabled = False
        btnUpdateDomTurn.Enabled = False
        btnUpdateDomPar.Enabled = False
        btnSvoUpdate.Enabled = False
        btnSvoEdit.Enabled = DtNonForestInventory.Rows.Count > 0
    End Sub

    ''' <summary>
    ''' Fills in any missing rows of DOM scenario 1 from the archive defaults and never overwrites
    ''' existing rows, so a second call adds nothing.
    ''' </summary>
    Private Sub AddDefaultDomRecords()
        Dim defaultEco As ArchiveIndexDataset.EcoBoundaryDefaultData.tblEcoBoundaryDefaultRow
        If GeneratedDataset.RunDOMTurnoverScenarioLookupForm.Table.FindByEcoBoundaryIDRunDOMTurnoverScenarioID(EcoID, 1) Is Nothing Then
            ' The defaults come from the boundary's DefaultEcoBoundaryID, not from EcoID itself.
            ' In the AddRow call, EcoID and the scenario ID 1 sit at fixed positions, so the
            ' argument order must match the wrapper's signature.
            defaultEco = ArchiveIndexDataset.EcoBoundaryDefaultForm.Table.FindByEcoBoundaryID(GeneratedDataset.EcoBoundaryForm.Table.FindByEcoBoundaryID(EcoID).DefaultEcoBoundaryID)
            GeneratedDataSetWrapper.RunDOMTurnoverScenarioLookupForm.AddRow(defaultEco.AverageAge, defaultEco.AverageDOM, defaultEco.DecayMult, EcoID, defaultEco.HardwoodBranchSnagToDOM, defaultEco.HardwoodBranchTurnOverRate, _
                defaultEco.HardwoodFoliageFallRate, defaultEco.HardwoodStemSnagToDOM, 1, defaultEco.SoftwoodBranchSnagToDOM, _
                defaultEco.SoftwoodBranchTurnOverRate, defaultEco.SoftwoodFoliageFallRate, defaultEco.SoftwoodStemSnagToDOM, defaultEco.StemAnnualTurnOverRate, True)
        End If
        ' Each default soil pool is checked on its own, so a partly filled scenario only gains the
        ' pools it lacks.
        For Each defaultDom As ArchiveIndexDataset.DOMParametersDefaultData.tblDOMParametersDefaultRow In ArchiveIndexDataset.DOMParametersDefaultForm.Table.Rows
            If GeneratedDataset.DOMParametersForm.Table.FindByRunDOMTurnoverScenarioIDSoilPoolID(1, defaultDom.SoilPoolID) Is Nothing Then
                GeneratedDataSetWrapper.DOMParametersForm.AddRow(1, defaultDom.SoilPoolID, defaultDom.MaxDecayRate_hard, defaultDom.MaxDecayRate_soft, defaultDom.OrganicMatterDecayRate, _
                    defaultDom.PropToAtmosphere, defaultDom.Q10, defaultDom.ReferenceTemp, True)
            End If
        Next
        For Each defaultPeat As ArchiveIndexDataset.PeatDefaultData.tblPeatDefaultRow In ArchiveIndexDataset.PeatDefaultForm.Table.Rows
            If GeneratedDataset.PeatForm.Table.FindByRunDOMTurnoverScenarioIDSoilPoolID(1, defaultPeat.SoilPoolID) Is Nothing Then
                GeneratedDataSetWrapper.PeatForm.AddRow(1, defaultPeat.SoilPoolID, defaultPeat.AnnualCarbonAddition, defaultPeat.AnnualCarbonLossRate, True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Looks up the row by scenario and selected species. With no selection or no row, it returns
    ''' early and the boxes keep their previous text.
    ''' </summary>
    Private Sub displayBioTurnoverParameters(ByVal selBioTurnId As Short)
        If cbSpecies.SelectedValue Is Nothing Then Exit Sub
        Dim row As GeneratedDataset.RunBiomassTurnoverScenarioLookupData.tblRunBiomassTurnoverScenarioLookupRow = _
            GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.Table.FindByRunBiomassTurnoverScenarioIDSpeciesID(selBioTurnId, CShort(cbSpecies.SelectedValue))
        If row Is Nothing Then Exit Sub
        CoarseRootTurnProp.Text = row.CoarseRootTurnProp
        FineRootTurnPropIntercept.Text = row.FineRootTurnPropIntercept
        FineRootTurnPropSlope.Text = row.FineRootTurnPropSlope
        HwoodDecayMultiplier.Text = row.HwoodDecayMultiplier
        SlopeRootToTotal.Text = row.SlopeRootToTotal
        InterceptRootToTotal.Text = row.InterceptRootToTotal
        BranchesToBranchSnag.Text = row.BranchesToBranchSnag
    End Sub

    ''' <summary>
    ''' Always writes to scenario 1 for the selected species. Here the arguments follow UpdateRow's
    ''' parameter order, not the order of the boxes on screen.
    ''' </summary>
    Private Sub updateBioTurnParameters()
        GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.UpdateRow(1, CShort(cbSpecies.SelectedValue), CheckEmptyStr(BranchesToBranchSnag.Text), CheckEmptyStr(CoarseRootTurnProp.Text), _
            CheckEmptyStr(FineRootTurnPropIntercept.Text), CheckEmptyStr(FineRootTurnPropSlope.Text), CheckEmptyStr(HwoodDecayMultiplier.Text), _
            CheckEmptyStr(InterceptRootToTotal.Text), CheckEmptyStr(SlopeRootToTotal.Text))
    End Sub

    ''' <summary>
    ''' The label is set before the row lookup, so it changes even when no turnover row exists for
    ''' the boundary.
    ''' </summary>
    Private Sub displayDomTurnoverLookupParameters(ByVal selDomId As Short)
        lblEco.Text = GeneratedDataset.EcoBoundaryForm.Table.FindByEcoBoundaryID(EcoID).EcoBoundaryName
        Dim row As GeneratedDataset.RunDOMTurnoverScenarioLookupData.tblRunDOMTurnoverScenarioLookupRow = _
            GeneratedDataset.RunDOMTurnoverScenarioLookupForm.Table.FindByEcoBoundaryIDRunDOMTurnoverScenarioID(EcoID, selDomId)
        If row Is Nothing Then Exit Sub
        AverageAge.Text = row.AverageAge
        SoftwoodFoliageFallRate.Text = row.SoftwoodFoliageFallRate
        HardwoodFoliageFallRate.Text = row.HardwoodFoliageFallRate
        StemAnnualTurnOverRate.Text = row.StemAnnualTurnOverRate
        SoftwoodBranchTurnOverRate.Text = row.SoftwoodBranchTurnOverRate
        HardwoodBranchTurnOverRate.Text = row.HardwoodBranchTurnOverRate
        AverageDOM.Text = row.AverageDOM
        DecayMult.Text = row.DecayMult
        SoftwoodStemSnagToDOM.Text = row.SoftwoodStemSnagToDOM
        HardwoodStemSnagToDOM.Text = row.HardwoodStemSnagToDOM
        SoftwoodBranchSnagToDOM.Text = row.SoftwoodBranchSnagToDOM
        HardwoodBranchSnagToDOM.Text = row.HardwoodBranchSnagToDOM
    End Sub

    ''' <summary>
    ''' The DOM row and the peat row are found independently by the same scenario and soil pool. If
    ''' the DOM row is missing, its boxes keep their old values.
    ''' </summary>
    Private Sub displayDomPeatParameters(ByVal selDomId As Short)
        If cbSoil.SelectedValue Is Nothing Then Exit Sub
        Dim soilID As Short = CShort(cbSoil.SelectedValue)
        Dim domRow As GeneratedDataset.DOMParametersData.tblDOMParametersRow = GeneratedDataset.DOMParametersForm.Table.FindByRunDOMTurnoverScenarioIDSoilPoolID(selDomId, soilID)
        Dim peatRow As GeneratedDataset.PeatData.tblPeatRow = GeneratedDataset.PeatForm.Table.FindByRunDOMTurnoverScenarioIDSoilPoolID(selDomId, soilID)
        If Not domRow Is Nothing Then
            OrganicMatterDecayRate.Text = domRow.OrganicMatterDecayRate
            ReferenceTemp.Text = domRow.ReferenceTemp
            q10.Text = domRow.Q10
            MaxDecayRate_soft.Text = domRow.MaxDecayRate_soft
            MaxDecayRate_hard.Text = domRow.MaxDecayRate_hard
            PropToAtmosphere.Text = domRow.PropToAtmosphere
        End If
        ' The peat group is shown only for pools that have a peat row, so switching to a pool
        ' without one hides the previous pool's peat values.
        grpPeatCarbon.Visible = Not peatRow Is Nothing
        If Not peatRow Is Nothing Then
            AnnualCarbonAddition.Text = peatRow.AnnualCarbonAddition
            AnnualCarbonLossRate.Text = peatRow.AnnualCarbonLossRate
        End If
    End Sub

    Private Sub DisplayNonForestStandParameters()
        ' SelectedIndex is -1 when DtNonForestInventory has no rows, so nothing is shown then.
        If cbNonForestStand.SelectedIndex = -1 Then Exit Sub
        Dim row As GeneratedDataset.StandInitNonForestLookupData.tblStandInitNonForestLookupRow = _
            GeneratedDataset.StandInitNonForestLookupForm.Table.FindByInventoryGroupIDStandInitNonForestAssumptionID(DtNonForestInventory.Rows(cbNonForestStand.SelectedIndex).Item("InventoryID"), 1)
        If row Is Nothing Then Exit Sub
        BlackCPool.Text = row.BlackCPool
        BranchSnagPoolC_HW.Text = row.BranchSnagPoolC_HW
        BranchSnagPoolC_SW.Text = row.BranchSnagPoolC_SW
        FSoilPoolC_AG.Text = row.FSoilPoolC_AG
        FSoilPoolC_BG.Text = row.FSoilPoolC_BG
        MSoilPoolC.Text = row.MSoilPoolC
        PSoilPoolC.Text = row.PSoilPoolC
        SSoilPoolC_AG.Text = row.SSoilPoolC_AG
        SSoilPoolC_BG.Text = row.SSoilPoolC_BG
        StemSnagPoolC_HW.Text = row.StemSnagPoolC_HW
        StemSnagPoolC_SW.Text = row.StemSnagPoolC_SW
        VFSoilPoolC_AG.Text = row.VFSoilPoolC_AG
        VFSoilPoolC_BG.Text = row.VFSoilPoolC_BG
        ' These twelve assignments raise the TextChanged handlers attached in the constructor, one
        ' event per box.
        SW_CoarseRootBiomassCarbon.Text = row.SW_CoarseRootBiomassCarbon
        SW_FineRootBiomassCarbon.Text = row.SW_FineRootBiomassCarbon
        SW_FoliageBiomassCarbon.Text = row.SW_FoliageBiomassCarbon
        SW_MerchantableBiomassCarbon.Text = row.SW_MerchantableBiomassCarbon
        SW_OtherBiomassCarbon.Text = row.SW_OtherBiomassCarbon
        SW_SubMerchantableBiomassCarbon.Text = row.SW_SubMerchantableBiomassCarbon
        HW_CoarseRootBiomassCarbon.Text = row.HW_CoarseRootBiomassCarbon
        HW_FineRootBiomassCarbon.Text = row.HW_FineRootBiomassCarbon
        HW_FoliageBiomassCarbon.Text = row.HW_FoliageBiomassCarbon
        HW_MerchantableBiomassCarbon.Text = row.HW_MerchantableBiomassCarbon
        HW_OtherBiomassCarbon.Text = row.HW_OtherBiomassCarbon
        HW_SubMerchantableBiomassCarbon.Text = row.HW_SubMerchantableBiomassCarbon
    End Sub

End Class
