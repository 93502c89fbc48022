' Holds the DC table names and a fixed query as shared strings, so callers can use them instead of
' literals.
Namespace clsRetStrings.DC
    Public Class tblNames
        Public Shared tblMaturityType As String = "tblMaturityType"
        Public Shared tblMerchantability As String = "tblMerchantability"
        Public Shared tblDefClassif As String = "tblDefClassif"
        Public Shared tblDECT As String = "tblDECT"
        Public Shared tblDECL As String = "tblDECL"
        Public Shared tblMaxCID As String = "tblMaxCID"
        Public Shared tblAgeClass As String = "tblAgeClass"
        Public Shared tblMT As String = "tblMT"

    End Class

    Public Class tblQueryStrings

        ''' <summary>
        ''' Yields one value, the largest CriteriaID in tblDisturbanceEventCriteriaLookup, under the
        ''' alias MaxOfCriteriaID.
        ''' </summary>
        Public Shared _qryMaxCID As String = "SELECT Max(tblDisturbanceEventCriteriaLookup.CriteriaID) AS MaxOfCriteriaID FROM tblDisturbanceEventCriteriaLookup"

    End Class
End Namespace
