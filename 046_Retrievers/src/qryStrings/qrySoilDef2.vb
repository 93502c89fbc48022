' Dead organic matter and turnover parameters of a run (soildef2.inf, ecoprov.txt); the callers append the scenario IDs.
Namespace qryStrings
Public Class qrySoilDef2
    Public Shared _qryCommentLine As String = "SELECT tblRunDOMTurnoverScenario.Name FROM tblRunDOMTurnoverScenario WHERE tblRunDOMTurnoverScenario.RunDOMTurnoverScenarioID ="
    ''' <summary>
    ''' Per eco boundary, in the column order EcoBoundary reads.
    ''' </summary>
    Public Shared _qryEcoBoundaryProps As String = "SELECT tblRunDOMTurnoverScenarioLookup.EcoBoundaryID, tblRunDOMTurnoverScenarioLookup.SoftwoodFoliageFallRate, tblRunDOMTurnoverScenarioLookup.HardwoodFoliageFallRate, " & _
                "tblRunDOMTurnoverScenarioLookup.StemAnnualTurnOverRate, tblRunDOMTurnoverScenarioLookup.SoftwoodBranchTurnOverRate, tblRunDOMTurnoverScenarioLookup.HardwoodBranchTurnOverRate, " & _
                "tblRunDOMTurnoverScenarioLookup.SoftwoodStemSnagToDOM, tblRunDOMTurnoverScenarioLookup.HardwoodStemSnagToDOM, tblRunDOMTurnoverScenarioLookup.SoftwoodBranchSnagToDOM, " & _
                "tblRunDOMTurnoverScenarioLookup.HardwoodBranchSnagToDOM, tblRunDOMTurnoverScenarioLookup.AverageDOM, tblRunDOMTurnoverScenarioLookup.AverageAge, tblRunDOMTurnoverScenarioLookup.DecayMult " & _
                "FROM tblRunDOMTurnoverScenarioLookup WHERE tblRunDOMTurnoverScenarioLookup.RunDOMTurnoverScenarioID ="
    ''' <summary>
    ''' Per soil pool, in the column order SoilPool reads.
    ''' </summary>
    Public Shared _qrySoilPoolProps As String = "SELECT tblDOMParameters.SoilPoolID, tblDOMParameters.OrganicMatterDecayRate, tblDOMParameters.ReferenceTemp, tblDOMParameters.Q10, " & _
                "tblDOMParameters.MaxDecayRate_soft, tblDOMParameters.MaxDecayRate_hard, tblDOMParameters.PropToAtmosphere FROM tblDOMParameters WHERE tblDOMParameters.RunDOMTurnoverScenarioID ="
    ''' <summary>
    ''' Coarse root turnover, forest type (1 or 3), fine root turnover intercept and slope, per
    ''' forest type of the run biomass turnover scenario.
    ''' </summary>
    Public Shared _qryRootTurnOverProps1 As String = "SELECT tblRunBiomassTurnoverScenarioLookup.CoarseRootTurnProp, tblRunBiomassTurnoverScenarioLookup.SpeciesID, tblRunBiomassTurnoverScenarioLookup.FineRootTurnPropIntercept, " & _
                "tblRunBiomassTurnoverScenarioLookup.FineRootTurnPropSlope FROM tblRunBiomassTurnoverScenarioLookup WHERE tblRunBiomassTurnoverScenarioLookup.RunBiomassTurnoverScenarioID ="
    Public Shared _qryRootTurnOverProps2 As String = "ORDER BY tblRunBiomassTurnoverScenarioLookup.SpeciesID"
    Public Shared _qryPeat As String = "SELECT tblPeat.AnnualCarbonAddition, tblPeat.AnnualCarbonLossRate FROM tblPeat WHERE tblPeat.RunDOMTurnoverScenarioID ="
    ''' <summary>
    ''' Forest type (1 or 3) and branch-to-branch-snag ratio per forest type of the run biomass
    ''' turnover scenario.
    ''' </summary>
    Public Shared _qryBranchSnagRatio1 As String = "SELECT tblRunBiomassTurnoverScenarioLookup.SpeciesID, tblRunBiomassTurnoverScenarioLookup.BranchesToBranchSnag FROM tblRunBiomassTurnoverScenarioLookup " & _
                "WHERE tblRunBiomassTurnoverScenarioLookup.RunBiomassTurnoverScenarioID ="
    Public Shared _qryBranchSnagRatio2 As String = "ORDER BY tblRunBiomassTurnoverScenarioLookup.SpeciesID"
    Public Shared _qrySlowAGToBGTransferRate As String = "SELECT tblSlowAGToBGTransferRate.SlowAGToBGTransferRate FROM tblSlowAGToBGTransferRate"
    ''' <summary>
    ''' Aboveground shares of fine and coarse root turnover per forest type of run biomass turnover
    ''' scenario {0}.
    ''' </summary>
    Public Shared _qryRootToDOMProportions As String = "SELECT tblRootTurnoverAGSplit.ForestTypeID, tblRootTurnoverAGSplit.FineRootTurnoverAGVeryFastProportion, tblRootTurnoverAGSplit.CoarseRootTurnoverAGFastProportion " & _
                "FROM tblRootTurnoverAGSplit WHERE tblRootTurnoverAGSplit.RunBiomassTurnoverScenarioID = {0} ORDER BY tblRootTurnoverAGSplit.ForestTypeID"
End Class
End Namespace
