' Growth curves of each inventory record through its classifier set (gcID_CSet_Lookup.txt).
Namespace qryStrings
Public Class qryGCIDLookupByClassifierSet
    ''' <summary>
    ''' SPU, inventory ID, forest type, classifier set, GCID, grouped by the first three; the run
    ''' growth scenario ID goes between part 1 and part 2.
    ''' </summary>
    Public Shared _qryGCIDLookupByCSet1 As String = "SELECT tblInventory.SPUID, tblInventory.InventoryID, tblSpeciesType.ForestTypeID, tblInventory.ClassifierSetID, tblGCAssociation.GCID " & _
                "FROM (((tblInventory INNER JOIN tblRunGrowthScenarioLookup ON tblInventory.SPUID = tblRunGrowthScenarioLookup.SPUID) " & _
                "INNER JOIN tblGCAssociation ON (tblRunGrowthScenarioLookup.SPUGroupGrowthScenarioID = tblGCAssociation.SPUGroupGrowthScenarioID) AND (tblInventory.ClassifierSetID = tblGCAssociation.ClassifierSetID)) " & _
                "INNER JOIN tblGCSpecies ON tblGCAssociation.GCID = tblGCSpecies.GCID) INNER JOIN tblSpeciesType ON tblGCSpecies.SpeciesTypeID = tblSpeciesType.SpeciesTypeID " & _
                "WHERE (((tblRunGrowthScenarioLookup.RunGrowthScenarioID)="
    Public Shared _qryGCIDLookupByCSet2 As String = ")) GROUP BY tblInventory.SPUID, tblInventory.InventoryID, tblSpeciesType.ForestTypeID, tblInventory.ClassifierSetID, tblGCAssociation.GCID " & _
                "ORDER BY tblInventory.SPUID, tblInventory.InventoryID, tblSpeciesType.ForestTypeID, tblGCAssociation.GCID"
End Class
End Namespace
