' Disturbance matrices of a run DM scenario and their lookups (disturbanceMatrices.txt, disturbanceMatrixOrder.txt, makelist inventory).
Namespace qryStrings
Public Class qryDSM
    ''' <summary>
    ''' The first SPU (by ID) of each SPU group.
    ''' </summary>
    Public Shared qryFirstSPUinSPUGroup As String = "SELECT tblSPUGroupLookup.SPUGroupID, First(tblSPUGroupLookup.SPUID) AS FirstOfSPUID FROM tblSPUGroupLookup " & _
                "GROUP BY tblSPUGroupLookup.SPUGroupID ORDER BY tblSPUGroupLookup.SPUGroupID"
    ''' <summary>
    ''' One matrix per SPU and disturbance type (the first of a multi-year series): DMID, SPUID,
    ''' DistTypeID. The run DM scenario ID goes between part 1 and part 2.
    ''' </summary>
    Public Shared qryMakelistDMID1 As String = "SELECT Min(tblDMAssociation.DMID) AS DMID, tblRunDMScenarioLookup.SPUID, tblRunDMScenarioLookup.DistTypeID " & _
                "FROM tblRunDMScenarioLookup INNER JOIN tblDMAssociation ON (tblRunDMScenarioLookup.SPUGroupDMScenarioID = tblDMAssociation.SPUGroupDMScenarioID) AND (tblRunDMScenarioLookup.DistTypeID = tblDMAssociation.DistTypeID) " & _
                "WHERE (((tblRunDMScenarioLookup.RunDMScenarioID)="
    Public Shared qryMakelistDMID2 As String = ")) GROUP BY tblRunDMScenarioLookup.SPUID, tblRunDMScenarioLookup.DistTypeID"
    ''' <summary>
    ''' Each DMID the run DM scenario uses, once; the scenario ID goes between part 1 and part 2.
    ''' </summary>
    Public Shared qryUniqueDMID1s As String = "SELECT tblDMAssociation.DMID FROM tblRunDMScenarioLookup INNER JOIN tblDMAssociation ON (tblRunDMScenarioLookup.SPUGroupDMScenarioID = tblDMAssociation.SPUGroupDMScenarioID) " & _
                "AND (tblRunDMScenarioLookup.DistTypeID = tblDMAssociation.DistTypeID) WHERE (((tblRunDMScenarioLookup.RunDMScenarioID)="
    Public Shared qryUniqueDMIDs2 As String = ")) GROUP BY tblDMAssociation.DMID ORDER BY tblDMAssociation.DMID"
    ''' <summary>
    ''' Row, column and proportion of one matrix; the DMID goes between part 1 and part 2.
    ''' </summary>
    Public Shared qryDM1 As String = "SELECT tblDMValuesLookup.DMRow, tblDMValuesLookup.DMColumn, tblDMValuesLookup.Proportion FROM tblDMValuesLookup WHERE (((tblDMValuesLookup.DMID)="
    Public Shared qryDM2 As String = ")) ORDER BY tblDMValuesLookup.DMRow, tblDMValuesLookup.DMColumn"
    ''' <summary>
    ''' The matrices (column 3, in annual order) of one disturbance type in one SPU; the run DM
    ''' scenario ID, the disturbance type ID and the SPUID follow parts 1, 2 and 3.
    ''' </summary>
    Public Shared qryDSMLookupOrder1 As String = "SELECT tblRunDMScenarioLookup.RunDMScenarioID, tblRunDMScenarioLookup.DistTypeID, tblRunDMScenarioLookup.SPUID, tblDMAssociation.DMID, tblDMAssociation.AnnualOrder " & _
                "FROM tblRunDMScenarioLookup INNER JOIN tblDMAssociation ON (tblRunDMScenarioLookup.SPUGroupDMScenarioID = tblDMAssociation.SPUGroupDMScenarioID) AND (tblRunDMScenarioLookup.DistTypeID = tblDMAssociation.DistTypeID) " & _
                "WHERE (((tblRunDMScenarioLookup.RunDMScenarioID)="
    Public Shared qryDSMLookupOrder2 As String = ") AND ((tblRunDMScenarioLookup.DistTypeID)="
    Public Shared qryDSMLookupOrder3 As String = ") AND ((tblRunDMScenarioLookup.SPUID)="
    Public Shared qryDSMLookupOrder4 As String = ")) ORDER BY tblDMAssociation.AnnualOrder"
End Class
End Namespace
