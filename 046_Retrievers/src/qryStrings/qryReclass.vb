' SPUs, disturbance types and disturbance groups of a run (reclass.lst, distsens.fil, disturb.lst).
Namespace qryStrings
Public Class qryReclass
    ''' <summary>
    ''' SPUID, admin boundary, eco boundary, in SPUID order.
    ''' </summary>
    Public Shared strSPUs As String = "SELECT tblSPU.SPUID, tblSPU.AdminBoundaryID, tblSPU.EcoBoundaryID FROM tblSPU ORDER BY tblSPU.SPUID"
    ''' <summary>
    ''' SPUs that hold inventory area.
    ''' </summary>
    Public Shared strSPUsWithArea As String = "SELECT tblInventory.SPUID FROM tblInventory GROUP BY tblInventory.SPUID HAVING (((Sum(tblInventory.Area))>0))"
    ''' <summary>
    ''' Disturbance type ID and its default type, in the stored order when ordered is True.
    ''' </summary>
    Public Shared Function strDT(ByVal ordered As Boolean) As String
        If ordered Then
            Return "SELECT tblDisturbanceType.DistTypeID, tblDisturbanceType.DefaultDistTypeID FROM tblDisturbanceType INNER JOIN tblDisturbanceTypeOrder ON tblDisturbanceType.DistTypeID = tblDisturbanceTypeOrder.DistTypeID " & _
                   "ORDER BY tblDisturbanceTypeOrder.DistTypeOrder"
        End If
        Return "SELECT tblDisturbanceType.DistTypeID, tblDisturbanceType.DefaultDistTypeID FROM tblDisturbanceType ORDER BY tblDisturbanceType.DistTypeID"
    End Function
    ''' <summary>
    ''' Disturbance type, disturbance group, SPU and disturbance group again (the input DB's ID) of
    ''' the run disturbance scenario, whose ID goes between part 1 and part 2.
    ''' </summary>
    Public Shared strReclass As String = "SELECT tblDisturbanceGroupScenario.DistTypeID, tblDisturbanceGroupScenario.DisturbanceGroupScenarioID, tblRunDisturbanceScenarioLookup.SPUID, tblDisturbanceGroupScenario.DisturbanceGroupScenarioID AS InputDBDisturbanceGroupID " & _
                "FROM tblDisturbanceGroupScenario INNER JOIN tblRunDisturbanceScenarioLookup ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID " & _
                "WHERE (((tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID)="
    Public Shared strReclass2 As String = ")) ORDER BY tblDisturbanceGroupScenario.DistTypeID, tblDisturbanceGroupScenario.DisturbanceGroupScenarioID, tblRunDisturbanceScenarioLookup.SPUID"
    ''' <summary>
    ''' The first disturbance group of each disturbance type in the run disturbance scenario.
    ''' </summary>
    Public Shared strMinDisturbanceGroupIDByDistType1 As String = "SELECT tblDisturbanceGroupScenario.DistTypeID, Min(tblDisturbanceGroupScenario.DisturbanceGroupScenarioID) AS MinOfDisturbanceGroupScenarioID " & _
                "FROM tblDisturbanceGroupScenario INNER JOIN tblRunDisturbanceScenarioLookup ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID " & _
                "WHERE (((tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID)="
    Public Shared strMinDisturbanceGroupIDByDistType2 As String = ")) GROUP BY tblDisturbanceGroupScenario.DistTypeID ORDER BY tblDisturbanceGroupScenario.DistTypeID"
    ''' <summary>
    ''' One row per disturbance group of the run disturbance scenario, sorted by disturbance type.
    ''' </summary>
    Public Shared strNumValidDisturbanceGroupsByDistType1 As String = "SELECT tblDisturbanceGroupScenario.DistTypeID, tblDisturbanceGroupScenario.DisturbanceGroupScenarioID " & _
                "FROM tblDisturbanceGroupScenario INNER JOIN tblRunDisturbanceScenarioLookup ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID " & _
                "WHERE (((tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID)="
    Public Shared strNumValidDisturbanceGroupsByDistType2 As String = ")) GROUP BY tblDisturbanceGroupScenario.DistTypeID, tblDisturbanceGroupScenario.DisturbanceGroupScenarioID " & _
                "ORDER BY tblDisturbanceGroupScenario.DistTypeID, tblDisturbanceGroupScenario.DisturbanceGroupScenarioID"
End Class
End Namespace
