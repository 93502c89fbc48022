' Climate change effect parameters of a run climate scenario (ccdist.inf); the caller closes the WHERE clause.
Namespace qryStrings
Public Class qryCCDIST
    ''' <summary>
    ''' Column 0 is the SPU group climate scenario, then intercept/slope pairs for temperature and
    ''' precipitation on fire (1-4) and on insects (5-8), then growth (9-10). The caller appends the
    ''' run climate scenario ID and "))".
    ''' </summary>
    Public Shared _qryCCDIST As String = "SELECT tblClimateEffects.SPUGroupClimateScenarioID, tblClimateEffects.TempOnFireIntercept, tblClimateEffects.TempOnFireSlope, " & _
                "tblClimateEffects.PrecipOnFireIntercept, tblClimateEffects.PrecipOnFireSlope, tblClimateEffects.TempOnInsectsIntercept, tblClimateEffects.TempOnInsectsSlope, " & _
                "tblClimateEffects.PrecipOnInsectsIntercept, tblClimateEffects.PrecipOnInsectsSlope, tblClimateEffects.GrowthIntercept, tblClimateEffects.GrowthSlope " & _
                "FROM tblRunClimateScenarioLookup INNER JOIN tblClimateEffects ON tblRunClimateScenarioLookup.SPUGroupClimateScenarioID = tblClimateEffects.SPUGroupClimateScenarioID " & _
                "WHERE ((tblRunClimateScenarioLookup.RunClimateScenarioID="
End Class
End Namespace
