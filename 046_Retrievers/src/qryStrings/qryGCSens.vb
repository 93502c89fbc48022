' Growth multipliers per growth curve of a run growth multiplier scenario (gcsens.inf).
Namespace qryStrings
Public Class qryGCSens
    ''' <summary>
    ''' GCID, growth multiplier, maximum biomass multiplier; the scenario ID goes between part 1 and
    ''' part 2.
    ''' </summary>
    Public Shared strGCSens As String = "SELECT tblGCGroupLookup.GCID, tblRunGrowthMultScenarioLookup.growthMult, tblRunGrowthMultScenarioLookup.bioMaxMult " & _
                "FROM tblRunGrowthMultScenarioLookup INNER JOIN tblGCGroupLookup ON tblRunGrowthMultScenarioLookup.GCGroupID = tblGCGroupLookup.GCGroupID " & _
                "WHERE (((tblRunGrowthMultScenarioLookup.RunGrowthMultiplierScenarioID)="
    Public Shared strGCSens2 As String = ")) ORDER BY tblGCGroupLookup.GCID"
    ''' <summary>
    ''' The largest GCID of the project (column 0), whatever the scenario, which goes in column 1.
    ''' </summary>
    Public Shared strMaxGCID1 As String = "SELECT Max(tblGC.GCID) AS MaxOfGCID, "
    Public Shared strMaxGCID2 As String = " AS RunGrowthMultiplierScenarioID FROM tblGC"
End Class
End Namespace
