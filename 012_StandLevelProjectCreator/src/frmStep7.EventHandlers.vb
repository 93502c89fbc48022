' Backs the seventh wizard step, a form whose tabs each show one group of model parameters:
' biomass turnover, DOM turnover, DOM and peat parameters, and non-forest stand pools. On each tab
' an Edit button unlocks the boxes and enables that tab's Update button. Update reads every box,
' treating an empty box as 0, writes one row through the dataset wrapper forms, then locks the
' boxes and disables the button again. Next is refused while any Update button is still enabled,
' so edits must be saved first. Two read-only totals are rebuilt from the pool boxes on every
' TextChanged, and Next, Back and Cancel hand control to the wizard by raising events.
#Region "Imports Statements"

Imports GeneratedDataSetWrapper

#End Region

Partial Public Class frmStep7
    Inherits System.Windows.Forms.Form

#Region "Class Level Variables"
    ' Holds the current EcoID

#End Region

#Region "Controls"

#End Region

#Region "Events"
    ' Create Events for moving ahead and back
    Public Delegate Sub EventBackClickedEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' The three navigation delegates share the (sender, e) shape of a standard event handler, and
    ''' the button handlers below pass their own sender and EventArgs straight through RaiseEvent.
    ''' </summary>
    Public Delegate Sub EventCancelClickedEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Delegate Sub EventNextClickedEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)

#End Region

    ''' <summary>
    ''' Saves the DOM turnover tab. All twelve boxes are read and converted before the single
    ''' UpdateRow call, so a box holding no number throws before anything is written.
    ''' </summary>
    Private Sub updateDomTurnParameters()
        'Age column
        Dim age As Single
        ' Each box goes through CheckEmptyStr and then the implicit String-to-Single conversion:
        ' "" becomes 0, "0.35" becomes 0.35, and "abc" raises InvalidCastException, which
        ' btnUpdateDomTurn_Click catches.
        age = CheckEmptyStr(AverageAge.Text)
        'softwoodFoliageLabileAnnualRate column
        Dim softwoodFoliageLabileAnnualRate As Single
        softwoodFoliageLabileAnnualRate = CheckEmptyStr(SoftwoodFoliageFallRate.Text)
        'hardwoodFoliageLabileAnnualRate column
        Dim hardwoodFoliageLabileAnnualRate As Single
        hardwoodFoliageLabileAnnualRate = CheckEmptyStr(HardwoodFoliageFallRate.Text)
        'stemAnlTurnoverRate column
        Dim stemAnlTurnoverRate As Single
        stemAnlTurnoverRate = CheckEmptyStr(StemAnnualTurnOverRate.Text)
        'softwoodBranchAnlTurnoverRate column
        Dim softwoodBranchAnlTurnoverRate As Single
        softwoodBranchAnlTurnoverRate = CheckEmptyStr(SoftwoodBranchTurnOverRate.Text)
        'hardwoodBranchAnlTurnoverRate column
        Dim hardwoodBranchAnlTurnoverRate As Single
        hardwoodBranchAnlTurnoverRate = CheckEmptyStr(HardwoodBranchTurnOverRate.Text)
        'averageDOM column
        Dim averageDOM As Single
        ' VB names are case-insensitive, so the local averageDOM hides the AverageDOM text box;
        ' Me. is needed to reach the control here and in the snag-to-DOM lines below.
        averageDOM = CheckEmptyStr(Me.AverageDOM.Text)
        'decayValue column
        Dim decayValue As Single
        decayValue = CheckEmptyStr(DecayMult.Text)
        'softwoodstemSnagToDOM column
        Dim softwoodstemSnagToDOM As Single
        softwoodstemSnagToDOM = CheckEmptyStr(Me.SoftwoodStemSnagToDOM.Text)
        'hardwoodstemSnagToDOM column
        Dim hardwoodstemSnagToDOM As Single
        hardwoodstemSnagToDOM = CheckEmptyStr(Me.HardwoodStemSnagToDOM.Text)
        'softwoodbranchSnagToDOM column
        Dim softwoodbranchSnagToDOM As Single
        softwoodbranchSnagToDOM = CheckEmptyStr(Me.SoftwoodBranchSnagToDOM.Text)
        'hardwoodbranchSnagToDOM column
        Dim hardwoodbranchSnagToDOM As Single
        hardwoodbranchSnagToDOM = CheckEmptyStr(Me.HardwoodBranchSnagToDOM.Text)

        ' The arguments are positional and mostly Single, so two swapped values would still
        ' compile and be stored in the wrong columns. The literal 1 and EcoID are passed as they
        ' stand.
        Dim success As Boolean = RunDOMTurnoverScenarioLookupForm.UpdateRow(age, averageDOM, decayValue, EcoID, hardwoodbranchSnagToDOM, hardwoodBranchAnlTurnoverRate, hardwoodFoliageLabileAnnualRate, hardwoodstemSnagToDOM, _
        1, softwoodbranchSnagToDOM, softwoodBranchAnlTurnoverRate, softwoodFoliageLabileAnnualRate, softwoodstemSnagToDOM, stemAnlTurnoverRate)
    End Sub

    ''' <summary>
    ''' Saves the DOM and peat tab into two tables. Both rows use the same leading Short value and
    ''' the soil chosen in cbSoil.
    ''' </summary>
    Private Sub updateDomPeatParameters()
        Dim AnnualCarbonAdditionParam As Single
        Dim AnnualCarbonLossRateParam As Single
        Dim HwoodDecayMaxMultiplier As Single
        Dim SwoodDecayMaxMultiplier As Single
        Dim OrgDomAnnualDecayRate As Single
        Dim PropToAtm As Single
        Dim q10 As Single
        Dim ReferenceTemp As Single
        Dim soilIDparam As Short
        ' SelectedValue is an Object converted implicitly to Short, so cbSoil must be bound with
        ' values that fit in a Short.
        soilIDparam = cbSoil.SelectedValue
        OrgDomAnnualDecayRate = CheckEmptyStr(OrganicMatterDecayRate.Text)
        ' The locals ReferenceTemp and q10 share their names with text boxes, so Me. is what makes
        ' these lines read the controls and not the Single variables.
        ReferenceTemp = CheckEmptyStr(Me.ReferenceTemp.Text)
        q10 = CheckEmptyStr(Me.q10.Text)
        SwoodDecayMaxMultiplier = CheckEmptyStr(MaxDecayRate_soft.Text)
        HwoodDecayMaxMultiplier = CheckEmptyStr(MaxDecayRate_hard.Text)
        PropToAtm = CheckEmptyStr(PropToAtmosphere.Text)
        AnnualCarbonAdditionParam = CheckEmptyStr(AnnualCarbonAddition.Text)
        AnnualCarbonLossRateParam = CheckEmptyStr(AnnualCarbonLossRate.Text)

        ' Every box has been converted by this point, so a non-number stops both writes. The peat
        ' row is written first, then the DOM parameters row, from the same soil ID.
        PeatForm.UpdateRow(CType(1, Short), soilIDparam, AnnualCarbonAdditionParam, AnnualCarbonLossRateParam)
        DOMParametersForm.UpdateRow(CType(1, Short), soilIDparam, HwoodDecayMaxMultiplier, SwoodDecayMaxMultiplier, OrgDomAnnualDecayRate, PropToAtm, q10, ReferenceTemp)
    End Sub

    ''' <summary>
    ''' Saves the non-forest stand tab. It reads the selected inventory row, converts every pool and
    ''' biomass box, then rewrites the matching StandInitNonForest lookup row. Fields that this tab
    ''' does not edit are copied from the row as it already exists.
    ''' </summary>
    Private Sub UpdateStandInitNonForestRow()
        Dim Group_SoilID As Integer
        Dim HW_CoarseRootBiomassCarbon As Single
        Dim HW_FineRootBiomassCarbon As Single
        Dim HW_FoliageBiomassCarbon As Single
        Dim HW_MerchantableBiomassCarbon As Single
        Dim HW_OtherBiomassCarbon As Single
        Dim HW_SubMerchantableBiomassCarbon As Single
        Dim SW_CoarseRootBiomassCarbon As Single
        Dim SW_FineRootBiomassCarbon As Single
        Dim SW_FoliageBiomassCarbon As Single
        Dim SW_MerchantableBiomassCarbon As Single
        Dim SW_OtherBiomassCarbon As Single
        Dim SW_SubMerchantableBiomassCarbon As Single
        Dim TotalBiomassCarbonVar As Single
        Dim Age As Short
        Dim index As Integer
        Dim success As Boolean

        ' With no stand selected the method returns and writes nothing, and btnSvoUpdate_Click
        ' still disables its Update button afterwards.
        index = cbNonForestStand.SelectedIndex
        If index = -1 Then
            Return
        End If
        ' SelectedIndex is used directly as a row index into DtNonForestInventory, so the combo
        ' items must be listed in the same order as that table's rows.
        Group_SoilID = DtNonForestInventory.Rows(index).Item("InventoryID")
        Age = DtNonForestInventory.Rows(index).Item("Age")
        Dim forestRow As GeneratedDataset.StandInitNonForestLookupData.tblStandInitNonForestLookupRow

        Dim BlackCPool As Single
        Dim BranchSnagPoolC_HW As Single
        Dim BranchSnagPoolC_SW As Single
        Dim FSoilPoolC_AG As Single
        Dim FSoilPoolC_BG As Single
        Dim MSoilPoolC As Single
        Dim PSoilPoolC As Single

        Dim SSoilPoolC_AG As Single
        Dim SSoilPoolC_BG As Single
        Dim StemSnagPoolC_HW As Single
        Dim StemSnagPoolC_SW As Single
        Dim TotalSoilPoolC As Single
        Dim VFSoilPoolC_AG As Single
        Dim VFSoilPoolC_BG As Single

        ' The boxes are all converted before the lookup and the save, so an InvalidCastException
        ' from any of them leaves the stored row untouched.
        BlackCPool = CheckEmptyStr(Me.BlackCPool.Text)
        BranchSnagPoolC_HW = CheckEmptyStr(Me.BranchSnagPoolC_HW.Text)
        BranchSnagPoolC_SW = CheckEmptyStr(Me.BranchSnagPoolC_SW.Text)
        FSoilPoolC_AG = CheckEmptyStr(Me.FSoilPoolC_AG.Text)
        FSoilPoolC_BG = CheckEmptyStr(Me.FSoilPoolC_BG.Text)
        MSoilPoolC = CheckEmptyStr(Me.MSoilPoolC.Text)
        PSoilPoolC = CheckEmptyStr(Me.PSoilPoolC.Text)
        SSoilPoolC_AG = CheckEmptyStr(Me.SSoilPoolC_AG.Text)
        SSoilPoolC_BG = CheckEmptyStr(Me.SSoilPoolC_BG.Text)
        StemSnagPoolC_HW = CheckEmptyStr(Me.StemSnagPoolC_HW.Text)
        StemSnagPoolC_SW = CheckEmptyStr(Me.StemSnagPoolC_SW.Text)
        TotalSoilPoolC = CheckEmptyStr(Me.SSoilPoolC_BG.Text)
        VFSoilPoolC_AG = CheckEmptyStr(Me.VFSoilPoolC_AG.Text)
        VFSoilPoolC_BG = CheckEmptyStr(Me.VFSoilPoolC_BG.Text)

        HW_CoarseRootBiomassCarbon = CheckEmptyStr(Me.HW_CoarseRootBiomassCarbon.Text)
        HW_FineRootBiomassCarbon = CheckEmptyStr(Me.HW_FineRootBiomassCarbon.Text)
        HW_FoliageBiomassCarbon = CheckEmptyStr(Me.HW_FoliageBiomassCarbon.Text)
        HW_MerchantableBiomassCarbon = CheckEmptyStr(Me.HW_MerchantableBiomassCarbon.Text)
        HW_OtherBiomassCarbon = CheckEmptyStr(Me.HW_OtherBiomassCarbon.Text)
        HW_SubMerchantableBiomassCarbon = CheckEmptyStr(Me.HW_SubMerchantableBiomassCarbon.Text)

        SW_CoarseRootBiomassCarbon = CheckEmptyStr(Me.SW_CoarseRootBiomassCarbon.Text)
        SW_FineRootBiomassCarbon = CheckEmptyStr(Me.SW_FineRootBiomassCarbon.Text)
        SW_FoliageBiomassCarbon = CheckEmptyStr(Me.SW_FoliageBiomassCarbon.Text)
        SW_MerchantableBiomassCarbon = CheckEmptyStr(Me.SW_MerchantableBiomassCarbon.Text)
        SW_OtherBiomassCarbon = CheckEmptyStr(Me.SW_OtherBiomassCarbon.Text)
        SW_SubMerchantableBiomassCarbon = CheckEmptyStr(Me.SW_SubMerchantableBiomassCarbon.Text)
        TotalBiomassCarbonVar = CheckEmptyStr(Me.TotalBiomassCarbon.Text)

        ' The row is found by the composite key (inventory ID, 1), and its IsMappedPreType,
        ' YearsNonForest and HistoricalForestClassifierSetID values are carried into the update
        ' unchanged.
        forestRow = GeneratedDataset.StandInitNonForestLookupForm.Table.FindByInventoryGroupIDStandInitNonForestAssumptionID(Group_SoilID, 1)

        ' CShort needs the inventory ID to fit in a Short, at most 32767. Age is passed twice,
        ' once into each of two consecutive age parameters, and the other literals go in as
        ' written.
        success = StandInitNonForestLookupForm.UpdateRow(1, CShort(Group_SoilID), forestRow.IsMappedPreType, forestRow.YearsNonForest, _
                   forestRow.HistoricalForestClassifierSetID, VFSoilPoolC_AG, VFSoilPoolC_BG, FSoilPoolC_AG, FSoilPoolC_BG, _
                   MSoilPoolC, SSoilPoolC_AG, SSoilPoolC_BG, StemSnagPoolC_SW, BranchSnagPoolC_SW, StemSnagPoolC_HW, _
                   BranchSnagPoolC_HW, BlackCPool, PSoilPoolC, 0, False, 1990, False, 0, 0, 0, Age, Age, _
                   HW_CoarseRootBiomassCarbon, HW_FineRootBiomassCarbon, HW_FoliageBiomassCarbon, HW_MerchantableBiomassCarbon, HW_OtherBiomassCarbon, HW_SubMerchantableBiomassCarbon, _
                   SW_CoarseRootBiomassCarbon, SW_FineRootBiomassCarbon, SW_FoliageBiomassCarbon, SW_MerchantableBiomassCarbon, SW_OtherBiomassCarbon, SW_SubMerchantableBiomassCarbon)
    End Sub

    Private Sub UpdateDOMPoolC()
        ' Recomputes the total soil pool from thirteen boxes, including the snag pools and
        ' BlackCPool. Empty boxes count as 0. For example, FSoilPoolC_AG = "1.5", MSoilPoolC = "2"
        ' and the rest empty gives "3.5". It runs on every TextChanged of those boxes, so filling
        ' them from code recalculates once per box.
        ' Text that is not yet a number, such as a lone "-", leaves the total as it was.
        Try
            Me.TotalSoilPoolCarbon.Text = (CSng(CheckEmptyStr(Me.FSoilPoolC_AG.Text)) + CSng(CheckEmptyStr(Me.FSoilPoolC_BG.Text)) + CSng(CheckEmptyStr(Me.SSoilPoolC_AG.Text)) + CSng(CheckEmptyStr(Me.SSoilPoolC_BG.Text)) + CSng(CheckEmptyStr(Me.VFSoilPoolC_AG.Text)) + CSng(CheckEmptyStr(Me.VFSoilPoolC_BG.Text)) + CSng(CheckEmptyStr(Me.MSoilPoolC.Text)) + CSng(CheckEmptyStr(Me.PSoilPoolC.Text)) + CSng(CheckEmptyStr(Me.BlackCPool.Text)) + CSng(CheckEmptyStr(Me.BranchSnagPoolC_HW.Text)) + CSng(CheckEmptyStr(Me.BranchSnagPoolC_SW.Text)) + CSng(CheckEmptyStr(Me.StemSnagPoolC_HW.Text)) + CSng(CheckEmptyStr(Me.StemSnagPoolC_SW.Text))).ToString
        Catch ex As InvalidCastException
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the total biomass box from the six softwood and six hardwood biomass boxes, with
    ''' empty boxes counted as 0. For example, SW_MerchantableBiomassCarbon = "10",
    ''' HW_FoliageBiomassCarbon = "2.5" and the rest empty gives "12.5". A box that is not yet a
    ''' number makes CSng throw, and the catch keeps the previous total.
    ''' </summary>
    Private Sub UpdateTotalBiomassC()
        Try
            Me.TotalBiomassCarbon.Text = (CSng(CheckEmptyStr(Me.SW_CoarseRootBiomassCarbon.Text)) + CSng(CheckEmptyStr(Me.SW_FineRootBiomassCarbon.Text)) + CSng(CheckEmptyStr(Me.SW_FoliageBiomassCarbon.Text)) + CSng(CheckEmptyStr(Me.SW_OtherBiomassCarbon.Text)) + CSng(CheckEmptyStr(Me.SW_MerchantableBiomassCarbon.Text)) + CSng(CheckEmptyStr(Me.SW_SubMerchantableBiomassCarbon.Text)) + CSng(Me.CheckEmptyStr(Me.HW_CoarseRootBiomassCarbon.Text)) + CSng(Me.CheckEmptyStr(Me.HW_FineRootBiomassCarbon.Text)) + CSng(Me.CheckEmptyStr(Me.HW_FoliageBiomassCarbon.Text)) + CSng(Me.CheckEmptyStr(Me.HW_OtherBiomassCarbon.Text)) + CSng(Me.CheckEmptyStr(Me.HW_MerchantableBiomassCarbon.Text)) + CSng(Me.CheckEmptyStr(Me.HW_SubMerchantableBiomassCarbon.Text))).ToString()
        Catch ex As InvalidCastException
        End Try
    End Sub

    ''' <summary>
    ''' Tells the user that a box to be saved holds no number, for the four Update buttons.
    ''' </summary>
    Private Sub RefuseBoxWithNoNumber()
        ' The cursor is reset here because each Update handler returns from its Catch block before
        ' reaching its own line that restores Cursors.Default.
        Me.Cursor = Cursors.Default
        MessageBox.Show(StringUtilities.GetStringResource("SimpleDEEIsNumericError"), String.Format(StringUtilities.GetStringResource("UpdateParametersTitle"), ""), MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Turns an empty box into "0" and returns any other text unchanged, leaving the number check
    ''' to the caller's conversion. In VB, Nothing compares equal to "", so Nothing also yields "0".
    ''' </summary>
    Private Function CheckEmptyStr(ByVal strContents As String) As String
        CheckEmptyStr = IIf(strContents <> "", strContents, "0")
    End Function

    ''' <summary>
    ''' An enabled Update button means that tab has edits that were not saved. Each pending tab sets
    ''' the tab control's selected index in turn and the result becomes False.
    ''' </summary>
    Private Function IsEditUpdated() As Boolean
        Dim IsUpdated As Boolean = True

        ' The checks run in tab order, so when several tabs are pending the last one checked ends
        ' up selected: with tabs 1 and 3 pending, the user sees tab 3.
        If (Me.btnUpdateBioTurnover.Enabled) Then
            Me.tabCtrlParameters.SelectedIndex = 0
            IsUpdated = False
        End If
        If (Me.btnUpdateDomTurn.Enabled) Then
            Me.tabCtrlParameters.SelectedIndex = 1
            IsUpdated = False
        End If
        If (Me.btnUpdateDomPar.Enabled) Then
            Me.tabCtrlParameters.SelectedIndex = 2
            IsUpdated = False
        End If
        If (Me.btnSvoUpdate.Enabled) Then
            Me.tabCtrlParameters.SelectedIndex = 3
            IsUpdated = False
        End If
        Return IsUpdated
    End Function

#Region "Enabling Disabling of controls"

    ''' <summary>
    ''' Only ReadOnly is changed on the boxes, never their Text, so unlocking keeps whatever values
    ''' are currently displayed.
    ''' </summary>
    Private Sub enableEditBioTurnParameters()
        CoarseRootTurnProp.ReadOnly = False
        FineRootTurnPropIntercept.ReadOnly = False
        FineRootTurnPropSlope.ReadOnly = False
        HwoodDecayMultiplier.ReadOnly = False
        SlopeRootToTotal.ReadOnly = False
        InterceptRootToTotal.ReadOnly = False
        BranchesToBranchSnag.ReadOnly = False
    End Sub

    Private Sub enableEditDomTurn()
        AverageAge.ReadOnly = False
        SoftwoodFoliageFallRate.ReadOnly = False
        HardwoodFoliageFallRate.ReadOnly = False
        StemAnnualTurnOverRate.ReadOnly = False
        SoftwoodBranchTurnOverRate.ReadOnly = False
        HardwoodBranchTurnOverRate.ReadOnly = False
        AverageDOM.ReadOnly = False
        DecayMult.ReadOnly = False
        SoftwoodStemSnagToDOM.ReadOnly = False
        HardwoodStemSnagToDOM.ReadOnly = False
        SoftwoodBranchSnagToDOM.ReadOnly = False
        HardwoodBranchSnagToDOM.ReadOnly = False
    End Sub

    Private Sub enableEditDomPar()
        OrganicMatterDecayRate.ReadOnly = False
        ReferenceTemp.ReadOnly = False
        q10.ReadOnly = False
        MaxDecayRate_soft.ReadOnly = False
        MaxDecayRate_hard.ReadOnly = False
        PropToAtmosphere.ReadOnly = False
        AnnualCarbonAddition.ReadOnly = False
        AnnualCarbonLossRate.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Locks the biomass turnover boxes unlocked by enableEditBioTurnParameters, and is called once
    ''' that tab has been saved.
    ''' </summary>
    Private Sub disableEditParas()
        CoarseRootTurnProp.ReadOnly = True
        FineRootTurnPropIntercept.ReadOnly = True
        FineRootTurnPropSlope.ReadOnly = True
        HwoodDecayMultiplier.ReadOnly = True
        SlopeRootToTotal.ReadOnly = True
        InterceptRootToTotal.ReadOnly = True
        BranchesToBranchSnag.ReadOnly = True
    End Sub

    Private Sub disableEditDomTurn()
        AverageAge.ReadOnly = True
        SoftwoodFoliageFallRate.ReadOnly = True
        HardwoodFoliageFallRate.ReadOnly = True
        StemAnnualTurnOverRate.ReadOnly = True
        SoftwoodBranchTurnOverRate.ReadOnly = True
        HardwoodBranchTurnOverRate.ReadOnly = True
        AverageDOM.ReadOnly = True
        DecayMult.ReadOnly = True
        SoftwoodStemSnagToDOM.ReadOnly = True
        HardwoodStemSnagToDOM.ReadOnly = True
        SoftwoodBranchSnagToDOM.ReadOnly = True
        HardwoodBranchSnagToDOM.ReadOnly = True
    End Sub

    Private Sub disableEditDomPar()
        OrganicMatterDecayRate.ReadOnly = True
        ReferenceTemp.ReadOnly = True
        q10.ReadOnly = True
        MaxDecayRate_soft.ReadOnly = True
        MaxDecayRate_hard.ReadOnly = True
        PropToAtmosphere.ReadOnly = True
        AnnualCarbonAddition.ReadOnly = True
        AnnualCarbonLossRate.ReadOnly = True
    End Sub


    ''' <summary>
    ''' Unlocks the pool and biomass boxes for the non-forest stand tab. TotalBiomassCarbon and
    ''' TotalSoilPoolCarbon are left alone, so they can only change through the sums computed from
    ''' the other boxes.
    ''' </summary>
    Private Sub EnableEditSVODefaultParameters()
        BlackCPool.ReadOnly = False
        BranchSnagPoolC_HW.ReadOnly = False
        BranchSnagPoolC_SW.ReadOnly = False
        FSoilPoolC_AG.ReadOnly = False
        FSoilPoolC_BG.ReadOnly = False
        MSoilPoolC.ReadOnly = False
        PSoilPoolC.ReadOnly = False
        SSoilPoolC_AG.ReadOnly = False
        SSoilPoolC_BG.ReadOnly = False
        StemSnagPoolC_HW.ReadOnly = False
        StemSnagPoolC_SW.ReadOnly = False

        SW_CoarseRootBiomassCarbon.ReadOnly = False
        SW_FineRootBiomassCarbon.ReadOnly = False
        SW_FoliageBiomassCarbon.ReadOnly = False
        SW_MerchantableBiomassCarbon.ReadOnly = False
        SW_OtherBiomassCarbon.ReadOnly = False
        SW_SubMerchantableBiomassCarbon.ReadOnly = False

        HW_CoarseRootBiomassCarbon.ReadOnly = False
        HW_FineRootBiomassCarbon.ReadOnly = False
        HW_FoliageBiomassCarbon.ReadOnly = False
        HW_MerchantableBiomassCarbon.ReadOnly = False
        HW_OtherBiomassCarbon.ReadOnly = False
        HW_SubMerchantableBiomassCarbon.ReadOnly = False


        VFSoilPoolC_AG.ReadOnly = False
        VFSoilPoolC_BG.ReadOnly = False
    End Sub

#Region "Disable Parameter for Non forest stand Update Parameters "


    ''' <summary>
    ''' Relocks the same boxes that EnableEditSVODefaultParameters unlocks, and also the two totals.
    ''' </summary>
    Private Sub DisableEditNonForestStandInitParameters()
        BlackCPool.ReadOnly = True
        BranchSnagPoolC_HW.ReadOnly = True
        BranchSnagPoolC_SW.ReadOnly = True
        FSoilPoolC_AG.ReadOnly = True
        FSoilPoolC_BG.ReadOnly = True
        MSoilPoolC.ReadOnly = True
        PSoilPoolC.ReadOnly = True
        SSoilPoolC_AG.ReadOnly = True
        SSoilPoolC_BG.ReadOnly = True
        StemSnagPoolC_HW.ReadOnly = True
        StemSnagPoolC_SW.ReadOnly = True

        SW_CoarseRootBiomassCarbon.ReadOnly = True
        SW_FineRootBiomassCarbon.ReadOnly = True
        SW_FoliageBiomassCarbon.ReadOnly = True
        SW_MerchantableBiomassCarbon.ReadOnly = True
        SW_OtherBiomassCarbon.ReadOnly = True
        SW_SubMerchantableBiomassCarbon.ReadOnly = True

        HW_CoarseRootBiomassCarbon.ReadOnly = True
        HW_FineRootBiomassCarbon.ReadOnly = True
        HW_FoliageBiomassCarbon.ReadOnly = True
        HW_MerchantableBiomassCarbon.ReadOnly = True
        HW_OtherBiomassCarbon.ReadOnly = True
        HW_SubMerchantableBiomassCarbon.ReadOnly = True


        ' The two totals are locked here even though the Enable method never unlocks them, so they
        ' remain computed and are not typed by the user.
        TotalBiomassCarbon.ReadOnly = True
        TotalSoilPoolCarbon.ReadOnly = True
        VFSoilPoolC_AG.ReadOnly = True
        VFSoilPoolC_BG.ReadOnly = True
    End Sub

#End Region

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Moves the wizard forward, but only after every tab's edits have been saved.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextStep7.Click
        Dim msg As String

        ' When an edit is pending, IsEditUpdated has already switched to the unsaved tab, so the
        ' message appears with that tab showing and the form stays open.
        If (Not IsEditUpdated()) Then
            msg = String.Format(StringUtilities.GetStringResource("UpdateParametersTitle"), "")
            MessageBox.Show(StringUtilities.GetStringResource("EditNotUpdated"), msg, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' The flags are set and the form hidden before the event is raised, so handlers of
        ' EventNextClicked already see step7Done True and stepInBackStatus False.
        step7Done = True
        stepInBackStatus = False
        Me.Visible = False
        RaiseEvent EventNextClicked(sender, e)

    End Sub

    ''' <summary>
    ''' Only raises the event; the form's visibility and the step flags are left as they are.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent EventCancelClicked(sender, e)
    End Sub

    ''' <summary>
    ''' The Update button is enabled only from here, and that enabled state is what IsEditUpdated
    ''' reads as a pending edit. The other Edit buttons follow the same pattern.
    ''' </summary>
    Private Sub btnEditBioTurnover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditBioTurnover.Click
        enableEditBioTurnParameters()
        btnUpdateBioTurnover.Enabled = True
    End Sub

    Private Sub btnUpdateBioTurnover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateBioTurnover.Click
        'We  need to watch for if the user makes changes, and asks to update a record, but then
        'selects a different eco or species to update, and asks for another record,
        'but then goes back and makes changes to the record but doesn't ask to update it.
        Me.Cursor = Cursors.WaitCursor
        ' A box that does not hold a number is refused with a message and nothing is saved. The
        ' fields stay editable and the button stays enabled, so Next stays blocked.
        Try
            updateBioTurnParameters()
        Catch ex As InvalidCastException
            RefuseBoxWithNoNumber()
            Return
        End Try
        ' These steps run only when the save did not throw, so a failed save leaves the tab
        ' editable and Next blocked.
        disableEditParas()
        btnUpdateBioTurnover.Enabled = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnEditDOMTurn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditDOMTurn.Click
        enableEditDomTurn()
        btnUpdateDomTurn.Enabled = True
    End Sub

    Private Sub btnUpdateDomTurn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateDomTurn.Click
        ' A box that does not hold a number is refused as on the biomass turnover tab.
        Me.Cursor = Cursors.WaitCursor
        Try
            updateDomTurnParameters()
        Catch ex As InvalidCastException
            RefuseBoxWithNoNumber()
            Return
        End Try
        disableEditDomTurn()
        btnUpdateDomTurn.Enabled = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnEditDomPar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditDomPar.Click
        enableEditDomPar()
        btnUpdateDomPar.Enabled = True
    End Sub

    Private Sub btnUpdateDomPar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateDomPar.Click
        ' A box that does not hold a number is refused as on the biomass turnover tab.
        Me.Cursor = Cursors.WaitCursor
        Try
            updateDomPeatParameters()
        Catch ex As InvalidCastException
            RefuseBoxWithNoNumber()
            Return
        End Try
        disableEditDomPar()
        btnUpdateDomPar.Enabled = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cbSpecies_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSpecies.SelectedIndexChanged
        displayBioTurnoverParameters(1)
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is attached with AddHandler.
    ''' </summary>
    Private Sub cbEco_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        displayDomTurnoverLookupParameters(1)
    End Sub

    Private Sub cbSoil_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSoil.SelectedIndexChanged
        displayDomPeatParameters(1)
    End Sub

    Private Sub btnSvoEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvoEdit.Click
        EnableEditSVODefaultParameters()
        btnSvoUpdate.Enabled = True
    End Sub

    ''' <summary>
    ''' Saves the non-forest stand tab and then clears its pending state. If no stand is selected
    ''' nothing is saved, but the button is still disabled.
    ''' </summary>
    Private Sub btnSvoUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvoUpdate.Click
        Me.Cursor = Cursors.WaitCursor
        ' The fields are locked before saving. This does not change what is saved, because
        ' ReadOnly leaves Text as it is. A box that does not hold a number is refused as on the
        ' biomass turnover tab; Edit unlocks the fields again.
        DisableEditNonForestStandInitParameters()
        Try
            UpdateStandInitNonForestRow()
        Catch ex As InvalidCastException
            RefuseBoxWithNoNumber()
            Return
        End Try
        btnSvoUpdate.Enabled = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Moves the wizard back. Unlike Next it does not call IsEditUpdated, so it leaves even with
    ''' Update buttons still enabled. The step is marked not done and the back flag set before the
    ''' event is raised.
    ''' </summary>
    Private Sub btnBackStep7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackStep7.Click
        step7Done = False
        Me.Visible = False
        stepInBackStatus = True
        RaiseEvent EventBackClicked(sender, e)


    End Sub

    ''' <summary>
    ''' Each change of the selected stand repaints the tab's boxes, and the pool boxes' TextChanged
    ''' handlers then recompute the total soil pool carbon.
    ''' </summary>
    Private Sub cbNonForestStand_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbNonForestStand.SelectedIndexChanged
        DisplayNonForestStandParameters()
    End Sub

    ''' <summary>
    ''' The six biomass TextChanged handlers have no Handles clause and run only once attached with
    ''' AddHandler; each one recomputes the whole total instead of adjusting it by the box that
    ''' changed.
    ''' </summary>
    Private Sub MerchantableBiomassCarbon_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateTotalBiomassC()
    End Sub

    Private Sub SubMerchantableBiomassCarbon_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateTotalBiomassC()
    End Sub

    Private Sub CoarseRootBiomassCarbon_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateTotalBiomassC()
    End Sub

    Private Sub FineRootBiomassCarbon_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateTotalBiomassC()
    End Sub

    Private Sub FoliageBiomassCarbon_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateTotalBiomassC()
    End Sub

    Private Sub OtherBiomassCarbon_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateTotalBiomassC()
    End Sub

    ''' <summary>
    ''' Every pool box that UpdateDOMPoolC sums has a handler like this one, so typing in any of
    ''' them refreshes TotalSoilPoolCarbon at once.
    ''' </summary>
    Private Sub StemSnagPoolC_SW_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StemSnagPoolC_SW.TextChanged
        UpdateDOMPoolC()
    End Sub

    Private Sub BranchSnagPoolC_SW_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BranchSnagPoolC_SW.TextChanged
        UpdateDOMPoolC()
    End Sub

    Private Sub StemSnagPoolC_HW_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StemSnagPoolC_HW.TextChanged
        UpdateDOMPoolC()
    End Sub

    Private Sub BranchSnagPoolC_HW_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BranchSnagPoolC_HW.TextChanged
        UpdateDOMPoolC()
    End Sub

    Private Sub BlackCPool_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BlackCPool.TextChanged
        UpdateDOMPoolC()
    End Sub

    Private Sub MSoilPoolC_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSoilPoolC.TextChanged
        UpdateDOMPoolC()
    End Sub

    Private Sub PSoilPoolC_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PSoilPoolC.TextChanged
        UpdateDOMPoolC()
    End Sub

    Private Sub VFSoilPoolC_AG_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VFSoilPoolC_AG.TextChanged
        UpdateDOMPoolC()
    End Sub

    Private Sub VFSoilPoolC_BG_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VFSoilPoolC_BG.TextChanged
        UpdateDOMPoolC()
    End Sub

    Private Sub FSoilPoolC_AG_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FSoilPoolC_AG.TextChanged
        UpdateDOMPoolC()
    End Sub

    Private Sub FSoilPoolC_BG_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FSoilPoolC_BG.TextChanged
        UpdateDOMPoolC()
    End Sub

    Private Sub SSoilPoolC_AG_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SSoilPoolC_AG.TextChanged
        UpdateDOMPoolC()
    End Sub

    Private Sub SSoilPoolC_BG_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SSoilPoolC_BG.TextChanged
        UpdateDOMPoolC()
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label15.Click

    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click

    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label17.Click

    End Sub

    Private Sub Label21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label21.Click

    End Sub

    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
#End Region
End Class
