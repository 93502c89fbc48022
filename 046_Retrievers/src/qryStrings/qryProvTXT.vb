' Admin boundaries and the stand initialization's inventory for makelist (prov.txt, makelist.ini, TSAnnn.out).
Namespace qryStrings
Public Class qryProvTXT
    Public Shared _qryAdminIDandName As String = "SELECT tblAdminBoundary.AdminBoundaryID, tblAdminBoundary.AdminBoundaryName FROM tblAdminBoundary ORDER BY tblAdminBoundary.AdminBoundaryID"
    ''' <summary>
    ''' The admin boundaries (provinces) that hold inventory.
    ''' </summary>
    Public Shared _qryProvinceIDs1 As String = "SELECT tblSPU.AdminBoundaryID FROM tblSPU INNER JOIN tblInventory ON tblSPU.SPUID = tblInventory.SPUID " & _
                "GROUP BY tblSPU.AdminBoundaryID ORDER BY tblSPU.AdminBoundaryID"
    ''' <summary>
    ''' The values of one classifier set (column 2), in classifier order; the set ID goes between
    ''' part 1 and part 2.
    ''' </summary>
    Public Shared _qryClassifValues1 As String = "SELECT tblClassifierSetValues.ClassifierSetID, tblClassifierSetValues.ClassifierID, tblClassifierSetValues.ClassifierValueID " & _
                "FROM tblClassifierSetValues WHERE (((tblClassifierSetValues.ClassifierSetID)="
    Public Shared _qryClassifValues2 As String = ")) ORDER BY tblClassifierSetValues.ClassifierID"
    ''' <summary>
    ''' The forest inventory of stand initialization {0} with its historic and last-pass growth
    ''' curves and disturbance types, in the column order Prov reads, grouped by admin boundary
    ''' (TSA).
    ''' </summary>
    Public Shared qryMakelistInventory As String = "SELECT tblInventory.InventoryID AS RowIndex, tblInventory.InventoryID, tblInventory.SPUID, tblSPU.AdminBoundaryID, tblSPU.EcoBoundaryID, " & _
                "tblInventory.ClassifierSetID, tblInventory.Age, tblInventory.Area, tblInventory.Delay, tblInventory.LandClass, tblStandInitHistoricGCLookup.HistoricGCID, " & _
                "tblStandInitHistoricGCLookup.LastPassGCID, tblStandInitDistScenarioLookup.HistoricDistTypeID, tblStandInitDistScenarioLookup.LastPassDistTypeID, tblInventory.PolygonID " & _
                "FROM ((((tblStandInitialization INNER JOIN tblStandInitHistoricGCLookup ON tblStandInitialization.StandInitGCAssumptionID = tblStandInitHistoricGCLookup.StandInitGCAssumptionID) " & _
                "INNER JOIN tblStandInitDistScenarioLookup ON (tblStandInitialization.StandInitDistAssumptionID = tblStandInitDistScenarioLookup.StandInitDistAssumptionID) AND (tblStandInitHistoricGCLookup.InventoryGroupID = tblStandInitDistScenarioLookup.InventoryGroupID)) " & _
                "INNER JOIN tblInventoryGroupLookup ON tblStandInitHistoricGCLookup.InventoryGroupID = tblInventoryGroupLookup.InventoryGroupID) " & _
                "INNER JOIN tblInventory ON tblInventoryGroupLookup.InventoryID = tblInventory.InventoryID) INNER JOIN tblSPU ON tblInventory.SPUID = tblSPU.SPUID " & _
                "WHERE (((tblStandInitialization.StandInitID)={0})) ORDER BY tblSPU.AdminBoundaryID, tblInventory.SPUID, tblInventory.InventoryID"
    ''' <summary>
    ''' InventoryID and Area of the inventory that stand initialization {0} treats as non-forest.
    ''' </summary>
    Public Shared qryMakelistNonForestVerification As String = "SELECT tblInventory.InventoryID, tblInventory.Area " & _
                "FROM ((tblStandInitialization INNER JOIN tblStandInitNonForestLookup ON tblStandInitialization.StandInitNonForestAssumptionID = tblStandInitNonForestLookup.StandInitNonForestAssumptionID) " & _
                "INNER JOIN tblInventoryGroupLookup ON tblStandInitNonForestLookup.InventoryGroupID = tblInventoryGroupLookup.InventoryGroupID) " & _
                "INNER JOIN tblInventory ON tblInventoryGroupLookup.InventoryID = tblInventory.InventoryID WHERE (((tblStandInitialization.StandInitID)={0}))"
End Class
End Namespace
