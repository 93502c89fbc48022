' Holds SQL text filtered by a disturbance multiplier scenario ID and a run disturbance scenario
' ID. Each query is split into three strings. The multiplier scenario ID goes between the first
' and second, and the run scenario ID goes between the second and third.
Namespace qryStrings
Public Class qryDistSens
    ''' <summary>
    ''' Returns each disturbance group scenario with its disturbance type and multiplier. The GROUP
    ''' BY collapses rows repeated by the join to the run scenario lookup.
    ''' </summary>
    Public Shared strDistSens As String = "SELECT tblRunDistMultScenarioLookup.DisturbanceGroupScenarioID, tblDisturbanceGroupScenario.DistTypeID, tblRunDistMultScenarioLookup.Multiplier " & _
                "FROM (tblDisturbanceGroupScenario INNER JOIN tblRunDistMultScenarioLookup ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = " & _
                "tblRunDistMultScenarioLookup.DisturbanceGroupScenarioID) INNER JOIN tblRunDisturbanceScenarioLookup ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID WHERE " & _
                "(((tblRunDistMultScenarioLookup.RunDisturbanceMultiplierScenarioID)="
    ''' <summary>
    ''' For IDs 3 and 5 the filter reads (((...RunDisturbanceMultiplierScenarioID)=3) AND
    ''' ((...RunDisturbanceScenarioID)=5)).
    ''' </summary>
    Public Shared strDistSens2 As String = ") AND ((tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID)="
    Public Shared strDistSens3 As String = ")) GROUP BY tblRunDistMultScenarioLookup.DisturbanceGroupScenarioID, tblDisturbanceGroupScenario.DistTypeID, tblRunDistMultScenarioLookup.Multiplier"

    ''' <summary>
    ''' Returns a single row with the largest group scenario ID and the largest disturbance type
    ''' under the same two filters. The two maxima are taken separately, so they need not come from
    ''' the same row.
    ''' </summary>
    Public Shared strMaxDistGroupAndType1 As String = "SELECT Max(tblRunDistMultScenarioLookup.DisturbanceGroupScenarioID) AS MaxOfDisturbanceGroupScenarioID, " & _
                "Max(tblDisturbanceGroupScenario.DistTypeID) AS MaxOfDistTypeID FROM (tblDisturbanceGroupScenario INNER JOIN tblRunDisturbanceScenarioLookup ON " & _
                "tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID) INNER JOIN tblRunDistMultScenarioLookup ON " & _
                "tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblRunDistMultScenarioLookup.DisturbanceGroupScenarioID WHERE (((tblRunDistMultScenarioLookup.RunDisturbanceMultiplierScenarioID)="
    Public Shared strMaxDistGroupAndType2 As String = ") AND ((tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID)="
    Public Shared strMaxDistGroupAndType3 As String = "))"
End Class
End Namespace
