' Mean annual temperature and precipitation of a run climate scenario (climate.inf).
Namespace qryStrings
Public Class qryClimate
    ''' <summary>
    ''' SPU, time step, temperature, precipitation; the run climate scenario ID goes between part 1
    ''' and part 2.
    ''' </summary>
    Public Shared _qryClimate1 As String = "SELECT tblRunClimateScenarioLookup.SPUID, tblClimate.TimeStep, tblClimate.MeanAnnualTemp, tblClimate.MeanAnnualPrecip " & _
                "FROM tblRunClimateScenarioLookup INNER JOIN tblClimate ON (tblRunClimateScenarioLookup.SPUGroupClimateScenarioID = tblClimate.SPUGroupClimateScenarioID) " & _
                "WHERE (((tblRunClimateScenarioLookup.RunClimateScenarioID)="
    Public Shared _qryClimate2 As String = ")) ORDER BY tblRunClimateScenarioLookup.SPUID, tblClimate.TimeStep"
End Class
End Namespace
