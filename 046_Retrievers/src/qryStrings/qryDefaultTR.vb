' Holds SQL text for default transition rules. Each string pair ending in 1 and 2 is one statement
' split in two: a caller places a run disturbance scenario ID between the halves. The ID becomes
' the right side of an equality test, and the parentheses that open the second half close it. The
' last two strings are complete statements with no parameter.
Namespace qryStrings
Public Class qryDefaultTR
    ''' <summary>
    ''' Returns each distinct option ID reachable from a run disturbance scenario through its
    ''' disturbance group scenarios and their SPU group transition rule scenarios. With ID 7 the
    ''' joined text ends ...RunDisturbanceScenarioID)=7)) ORDER BY
    ''' tblSPUGroupTRScenarioLookup.OptionID.
    ''' </summary>
    Public Shared _qryListOfValidOptionIDs1 As String = "SELECT DISTINCT tblSPUGroupTRScenarioLookup.OptionID FROM tblRunDisturbanceScenario INNER JOIN (((tblSPUGroupTRScenario INNER JOIN tblSPUGroupTRScenarioLookup ON " & _
                "tblSPUGroupTRScenario.SPUGroupTRScenarioID = tblSPUGroupTRScenarioLookup.SPUGroupTRScenarioID) INNER JOIN tblDisturbanceGroupScenario ON tblSPUGroupTRScenario.SPUGroupTRScenarioID = tblDisturbanceGroupScenario.SPUGroupTRScenarioID) " & _
                "INNER JOIN tblRunDisturbanceScenarioLookup ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID) ON " & _
                "tblRunDisturbanceScenario.RunDisturbanceScenarioID = tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID WHERE (((tblRunDisturbanceScenario.RunDisturbanceScenarioID)="
    Public Shared _qryListOfValidOptionIDs2 As String = ")) ORDER BY tblSPUGroupTRScenarioLookup.OptionID"

    ''' <summary>
    ''' Returns one row per disturbance type, group scenario, classifier set, classifier and value,
    ''' with the softwood and hardwood age windows and the option ID. First(SPUID) takes a single
    ''' SPU per grouped row, so SPU group members do not multiply the rows. The scenario test sits
    ''' in HAVING, which is why RunDisturbanceScenarioID is in the GROUP BY list.
    ''' </summary>
    Public Shared _qryDefaultTransitionRulesEligibility1 As String = "SELECT DISTINCT tblDisturbanceGroupScenario.DistTypeID, tblDisturbanceGroupScenario.DisturbanceGroupScenarioID, tblClassifierSets.ClassifierSetID, tblClassifierSetValues.ClassifierID, tblClassifierSetValues.ClassifierValueID, " & _
                "tblDisturbanceGroupScenario.SPUGroupID, tblSPUGroupTRScenarioLookup.BeginSWAge, tblSPUGroupTRScenarioLookup.EndSWAge, tblSPUGroupTRScenarioLookup.BeginHWAge, tblSPUGroupTRScenarioLookup.EndHWAge, tblSPUGroupTRScenarioLookup.OptionID, First(tblSPUGroupLookup.SPUID) AS FirstOfSPUID " & _
                "FROM (tblSPUGroup INNER JOIN (((tblClassifierSets INNER JOIN tblClassifierSetValues ON tblClassifierSets.ClassifierSetID = tblClassifierSetValues.ClassifierSetID) INNER JOIN (tblSPUGroupTRScenario INNER JOIN tblSPUGroupTRScenarioLookup ON " & _
                "tblSPUGroupTRScenario.SPUGroupTRScenarioID = tblSPUGroupTRScenarioLookup.SPUGroupTRScenarioID) ON tblClassifierSets.ClassifierSetID = tblSPUGroupTRScenarioLookup.ClassifierSetID) INNER JOIN (tblRunDisturbanceScenario INNER JOIN (tblDisturbanceGroupScenario " & _
                "INNER JOIN tblRunDisturbanceScenarioLookup ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID) ON tblRunDisturbanceScenario.RunDisturbanceScenarioID = tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID) " & _
                "ON tblSPUGroupTRScenario.SPUGroupTRScenarioID = tblDisturbanceGroupScenario.SPUGroupTRScenarioID) ON (tblSPUGroup.SPUGroupID = tblSPUGroupTRScenario.SPUGroupID) AND (tblSPUGroup.SPUGroupID = tblDisturbanceGroupScenario.SPUGroupID)) " & _
                "INNER JOIN tblSPUGroupLookup ON tblSPUGroup.SPUGroupID = tblSPUGroupLookup.SPUGroupID " & _
                                "GROUP BY tblDisturbanceGroupScenario.DistTypeID, tblDisturbanceGroupScenario.DisturbanceGroupScenarioID, tblClassifierSets.ClassifierSetID, tblClassifierSetValues.ClassifierID, tblClassifierSetValues.ClassifierValueID, " & _
                "tblDisturbanceGroupScenario.SPUGroupID, tblSPUGroupTRScenarioLookup.BeginSWAge, tblSPUGroupTRScenarioLookup.EndSWAge, tblSPUGroupTRScenarioLookup.BeginHWAge, tblSPUGroupTRScenarioLookup.EndHWAge, tblSPUGroupTRScenarioLookup.OptionID, tblClassifierSets.ClassifierSetID, " & _
                "tblClassifierSetValues.ClassifierID, tblRunDisturbanceScenario.RunDisturbanceScenarioID HAVING (((tblRunDisturbanceScenario.RunDisturbanceScenarioID)="
    ''' <summary>
    ''' Sorting by option, set and classifier keeps the classifier rows of one eligibility set
    ''' adjacent.
    ''' </summary>
    Public Shared _qryDefaultTransitionRulesEligibility2 As String = ")) ORDER BY tblSPUGroupTRScenarioLookup.OptionID, tblClassifierSets.ClassifierSetID, tblClassifierSetValues.ClassifierID"
    ''' <summary>
    ''' Complete statement: it returns each option entry once per classifier in its classifier set.
    ''' Only OptionNumber values below 6 pass the filter. The sort by option, number and classifier
    ''' keeps each entry's classifier rows together.
    ''' </summary>
    Public Shared _qryDefaultTransitionRulesOptions As String = "SELECT DISTINCT tblTransitionRuleOptions.OptionID, tblTransitionRuleOptionsLookup.OptionNumber, tblTransitionRuleOptionsLookup.Proportion, tblTransitionRuleOptionsLookup.ManagementTypeID, " & _
                "tblClassifierSetValues.ClassifierID, tblClassifierSetValues.ClassifierValueID, tblTransitionRuleOptionsLookup.ResetAge, tblTransitionRuleOptionsLookup.RegenDelay, tblTransitionRuleOptionsLookup.ClassifierSetID " & _
                                "FROM tblTransitionRuleOptions INNER JOIN ((tblClassifierSets INNER JOIN tblClassifierSetValues ON tblClassifierSets.ClassifierSetID = tblClassifierSetValues.ClassifierSetID) INNER JOIN tblTransitionRuleOptionsLookup ON " & _
                "tblClassifierSets.ClassifierSetID = tblTransitionRuleOptionsLookup.ClassifierSetID) ON tblTransitionRuleOptions.OptionID = tblTransitionRuleOptionsLookup.OptionID WHERE (((tblTransitionRuleOptionsLookup.OptionNumber)<6))" & _
                "ORDER BY tblTransitionRuleOptions.OptionID, tblTransitionRuleOptionsLookup.OptionNumber, tblClassifierSetValues.ClassifierID"
    ''' <summary>
    ''' Complete statement with no classifier join, so an entry appears once whatever the size of
    ''' its set. A GROUP BY over every selected column works as DISTINCT.
    ''' </summary>
    Public Shared qryTRs As String = "SELECT tblTransitionRuleOptionsLookup.OptionID, tblTransitionRuleOptionsLookup.OptionNumber, tblTransitionRuleOptionsLookup.Proportion, " & _
               "tblTransitionRuleOptionsLookup.ManagementTypeID, tblTransitionRuleOptionsLookup.ClassifierSetID, tblTransitionRuleOptionsLookup.RegenDelay, tblTransitionRuleOptionsLookup.ResetAge " & _
               "FROM tblTransitionRuleOptionsLookup GROUP BY tblTransitionRuleOptionsLookup.OptionID, tblTransitionRuleOptionsLookup.OptionNumber, tblTransitionRuleOptionsLookup.Proportion, tblTransitionRuleOptionsLookup.ManagementTypeID, " & _
               "tblTransitionRuleOptionsLookup.ClassifierSetID, tblTransitionRuleOptionsLookup.RegenDelay, tblTransitionRuleOptionsLookup.ResetAge ORDER BY tblTransitionRuleOptionsLookup.OptionID, " & _
               "tblTransitionRuleOptionsLookup.OptionNumber"

End Class
End Namespace
