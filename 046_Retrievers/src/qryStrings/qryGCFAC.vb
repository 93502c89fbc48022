' Biomass conversion factors per growth curve and SPU (gc.fac).
Namespace qryStrings
''' <summary>
''' Holds one SQL string whose {0} and {1} placeholders must be filled before it runs. The joins go
''' from the growth scenario's SPUs to their growth curves, then to each curve's species, its forest
''' type and the stemwood parameters for that species in that SPU. They end at the SPU's top and
''' stump proportions. All joins are inner, so a curve and SPU pair with no stemwood row or no
''' proportion row is dropped. A curve with several species gives one row per species. There is no
''' ORDER BY, and both softwood and hardwood proportions come back whatever the forest type.
''' </summary>
Public Class qryGCFAC
    ''' <summary>
    ''' The stemwood-to-biomass parameters of run biomass conversion scenario {0} for the curves of
    ''' run growth scenario {1} in each SPU, with the SPU's top and stump proportions.
    ''' </summary>
    Public Shared strGCFAC As String = "SELECT tblGCAssociation.GCID, tblSpeciesType.ForestTypeID, tblRunGrowthScenarioLookup.SPUID, tblBioTotalStemwood.A, tblBioTotalStemwood.B, " & _
                "tblBioTotalStemwood.a_nonmerch, tblBioTotalStemwood.b_nonmerch, tblBioTotalStemwood.k_nonmerch, tblBioTotalStemwood.cap_nonmerch, tblBioTotalStemwood.a_sap, tblBioTotalStemwood.b_sap, " & _
                "tblBioTotalStemwood.k_sap, tblBioTotalStemwood.cap_sap, tblBioTotalStemwood.a1, tblBioTotalStemwood.a2, tblBioTotalStemwood.a3, tblBioTotalStemwood.b1, tblBioTotalStemwood.b2, tblBioTotalStemwood.b3, " & _
                "tblBioTotalStemwood.c1, tblBioTotalStemwood.c2, tblBioTotalStemwood.c3, tblBioTotalStemwood.min_volume, tblBioTotalStemwood.max_volume, tblBioTotalStemwood.low_stemwood_prop, " & _
                "tblBioTotalStemwood.high_stemwood_prop, tblBioTotalStemwood.low_stembark_prop, tblBioTotalStemwood.high_stembark_prop, tblBioTotalStemwood.low_branches_prop, tblBioTotalStemwood.high_branches_prop, " & _
                "tblBioTotalStemwood.low_foliage_prop, tblBioTotalStemwood.high_foliage_prop, tblRunGrowthTopStumpProportion.SoftwoodTopProportion, tblRunGrowthTopStumpProportion.SoftwoodStumpProportion, " & _
                "tblRunGrowthTopStumpProportion.HardwoodTopProportion, tblRunGrowthTopStumpProportion.HardwoodStumpProportion " & _
                "FROM ((((tblRunGrowthScenarioLookup INNER JOIN tblGCAssociation ON tblRunGrowthScenarioLookup.SPUGroupGrowthScenarioID = tblGCAssociation.SPUGroupGrowthScenarioID) " & _
                "INNER JOIN tblGCSpecies ON tblGCAssociation.GCID = tblGCSpecies.GCID) INNER JOIN tblSpeciesType ON tblGCSpecies.SpeciesTypeID = tblSpeciesType.SpeciesTypeID) " & _
                "INNER JOIN tblBioTotalStemwood ON (tblGCSpecies.SpeciesTypeID = tblBioTotalStemwood.SpeciesTypeID) AND (tblRunGrowthScenarioLookup.SPUID = tblBioTotalStemwood.SPUID)) " & _
                "INNER JOIN tblRunGrowthTopStumpProportion ON (tblRunGrowthScenarioLookup.RunGrowthScenarioID = tblRunGrowthTopStumpProportion.RunGrowthScenarioID) AND (tblRunGrowthScenarioLookup.SPUID = tblRunGrowthTopStumpProportion.SPUID) " & _
                "WHERE (((tblBioTotalStemwood.RunBiomassConversionScenarioID)={0}) AND ((tblRunGrowthScenarioLookup.RunGrowthScenarioID)={1}))"
End Class
End Namespace
