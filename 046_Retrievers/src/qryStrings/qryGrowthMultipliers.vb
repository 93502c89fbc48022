' Growth multiplier series per disturbance type, SPU group and species type (growthReductionMultipliers.txt).
Namespace qryStrings
Public Class qryGrowthMultipliers
    ''' <summary>
    ''' The multiplier series (by time step) of the growth curve groups whose curves grow in the SPU
    ''' groups of the run disturbance scenario's disturbance groups; the run disturbance scenario ID
    ''' goes between part 1 and part 2.
    ''' </summary>
    Public Shared _qryGrowthMult1 As String = "SELECT tblDisturbanceGroupScenario.DistTypeID, tblDisturbanceGroupScenario.SPUGroupID, tblGCSpecies.SpeciesTypeID, tblGrowthMultiplier.TimeStep AS AnnualOrder, tblGrowthMultiplier.Multiplier AS GrowthMultiplier " & _
                "FROM ((((((tblRunDisturbanceScenarioLookup INNER JOIN tblDisturbanceGroupScenario ON tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID = tblDisturbanceGroupScenario.DisturbanceGroupScenarioID) " & _
                "INNER JOIN tblSPUGroupGrowthScenario ON tblDisturbanceGroupScenario.SPUGroupID = tblSPUGroupGrowthScenario.SPUGroupID) " & _
                "INNER JOIN tblGCAssociation ON tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID = tblGCAssociation.SPUGroupGrowthScenarioID) " & _
                "INNER JOIN tblGCGroupLookup ON tblGCAssociation.GCID = tblGCGroupLookup.GCID) INNER JOIN tblGrowthMultiplier ON tblGCGroupLookup.GCGroupID = tblGrowthMultiplier.GCGroupID) " & _
                "INNER JOIN tblGCSpecies ON tblGCAssociation.GCID = tblGCSpecies.GCID) " & _
                "WHERE (((tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID)="
    Public Shared _qryGrowthMult2 As String = ")) GROUP BY tblDisturbanceGroupScenario.DistTypeID, tblDisturbanceGroupScenario.SPUGroupID, tblGCSpecies.SpeciesTypeID, tblGrowthMultiplier.TimeStep, tblGrowthMultiplier.Multiplier " & _
                "ORDER BY tblDisturbanceGroupScenario.DistTypeID, tblDisturbanceGroupScenario.SPUGroupID, tblGCSpecies.SpeciesTypeID, tblGrowthMultiplier.TimeStep"
End Class
End Namespace
