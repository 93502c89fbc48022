' Builds a query for a simulation's run length. The simulation ID goes between the two parts, and
' the GROUP BY returns each distinct RunLength once.
Namespace qryStrings
Public Class qryRunLength
    Public Shared qryRunLength1 As String = "SELECT tblRunTableDetails.RunLength FROM (tblRunTableDetails INNER JOIN tblRunTable ON tblRunTableDetails.RunID = tblRunTable.RunID) INNER JOIN tblSimulation ON tblRunTable.RunID = tblSimulation.RunID WHERE (((tblSimulation.SimulationID)="
    Public Shared qryRunLength2 As String = ")) GROUP BY tblRunTableDetails.RunLength"
End Class
End Namespace
