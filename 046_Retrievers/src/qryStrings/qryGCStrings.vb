' Growth curves of a run growth scenario (gc.inf) and the age class size.
Namespace qryStrings
Public Class qryGCStrings
    ''' <summary>
    ''' The age class size (of age class 2; class 1 holds age 0).
    ''' </summary>
    Public Shared _qryAgeClassInt As String = "SELECT tblAgeClass.AgeClassSize FROM tblAgeClass WHERE (((tblAgeClass.AgeClassNo)=2))"
    ''' <summary>
    ''' The GCIDs associated in the run growth scenario, ascending; its ID goes between part 1 and
    ''' part 2.
    ''' </summary>
    Public Shared _qryGCIdentify As String = "SELECT tblGCAssociation.GCID FROM tblGCAssociation INNER JOIN tblRunGrowthScenarioLookup ON tblGCAssociation.SPUGroupGrowthScenarioID = tblRunGrowthScenarioLookup.SPUGroupGrowthScenarioID " & _
                "WHERE (((tblRunGrowthScenarioLookup.RunGrowthScenarioID)="
    Public Shared _qryGCIdentify1 As String = ")) GROUP BY tblGCAssociation.GCID ORDER BY tblGCAssociation.GCID"
    ''' <summary>
    ''' Per curve and component (the species' forest type: 1 softwood first, 2 hardwood): GCID, type, largest volume, last age.
    ''' </summary>
    Public Shared _qryLSPbyVolume1 As String = "SELECT tblGCSpecies.GCID, tblSpeciesType.ForestTypeID, Max(tblYieldLookup.Volume) AS MaxOfVolume, Max(tblYieldLookup.Age) AS MaxOfAge " & _
                "FROM (tblGCSpecies INNER JOIN tblSpeciesType ON tblGCSpecies.SpeciesTypeID = tblSpeciesType.SpeciesTypeID) INNER JOIN tblYieldLookup ON tblGCSpecies.GCSpeciesID = tblYieldLookup.GCSpeciesID GROUP BY tblGCSpecies.GCID, tblSpeciesType.ForestTypeID ORDER BY tblGCSpecies.GCID, tblSpeciesType.ForestTypeID"
End Class
End Namespace
