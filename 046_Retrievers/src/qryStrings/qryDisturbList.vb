' Holds SQL text that builds disturbance event lists for a run disturbance scenario. Each series
' becomes one statement once values are placed between its parts. In strDistOptions the time step
' follows part 1 and the run scenario follows part 2. In the other series the run scenario follows
' part 1, and for the eligibility series the time step follows part 2. The event, option and
' eligibility queries all sort first by TimeStepStart, then by group scenario, then by event ID.
Namespace qryStrings
Public Class qryDisturbList
    ''' <summary>
    ''' Counts events per start time step for a run scenario. The bracketed inner select, written in
    ''' Jet's [ ... ]. AS alias form, groups the lookup by run and group scenario. Each group
    ''' scenario therefore joins once however many SPU rows it has. For example, a group scenario
    ''' listed for 4 SPUs with 2 events at step 1 counts 2 for that step, not 8.
    ''' </summary>
    Public Shared strNumDistEvents1 As String = "SELECT tblDisturbanceEvents.TimeStepStart, Count(tblDisturbanceEvents.DisturbanceEventID) AS CountOfDisturbanceEventID FROM [SELECT tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID, tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID, " & _
                "Count(tblRunDisturbanceScenarioLookup.SPUID) AS CountOfSPUID FROM tblRunDisturbanceScenarioLookup GROUP BY tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID, " & _
                "tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID]. AS qryRunDisturbanceScenarioGroupBySPUID INNER JOIN (tblDisturbanceGroupScenario INNER JOIN tblDisturbanceEvents ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = " & _
                "tblDisturbanceEvents.DisturbanceGroupScenarioID) ON qryRunDisturbanceScenarioGroupBySPUID.DisturbanceGroupScenarioID = tblDisturbanceGroupScenario.DisturbanceGroupScenarioID WHERE (((qryRunDisturbanceScenarioGroupBySPUID.RunDisturbanceScenarioID)="
    ''' <summary>
    ''' Gives one row per start step that has at least one event, in ascending step order; steps
    ''' with no events are absent.
    ''' </summary>
    Public Shared strNumDistEvents2 As String = ")) GROUP BY tblDisturbanceEvents.TimeStepStart ORDER BY tblDisturbanceEvents.TimeStepStart"

    ''' <summary>
    ''' Returns each event's settings together with the disturbance type of its group scenario. The
    ''' run table join supplies only the scenario ID being filtered.
    ''' </summary>
    Public Shared strDistActionsFactors1 As String = "SELECT tblDisturbanceEvents.DisturbanceEventID, tblDisturbanceGroupScenario.DistTypeID, tblDisturbanceEvents.DisturbanceGroupScenarioID, tblDisturbanceEvents.TimeStepStart, tblDisturbanceEvents.TimeStepFinish, tblDisturbanceEvents.Efficiency, " & _
                "tblDisturbanceEvents.SortingCondition, tblDisturbanceEvents.DistFormat, tblDisturbanceEvents.DistArea, tblDisturbanceEvents.MerchCarbonToDisturb, tblDisturbanceEvents.PropOfRecordToDisturb, tblDisturbanceEvents.OptionID, tblDisturbanceEvents.SVOID " & _
                "FROM tblRunDisturbanceScenario INNER JOIN ((tblDisturbanceGroupScenario INNER JOIN tblDisturbanceEvents ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = " & _
                "tblDisturbanceEvents.DisturbanceGroupScenarioID) INNER JOIN tblRunDisturbanceScenarioLookup ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID) ON tblRunDisturbanceScenario.RunDisturbanceScenarioID = " & _
                "tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID WHERE (((tblRunDisturbanceScenario.RunDisturbanceScenarioID)="
    ''' <summary>
    ''' The GROUP BY over every selected column removes copies of an event that would otherwise
    ''' repeat once per matching lookup row. Rows are sorted by start step, group scenario, event ID
    ''' and then finish step.
    ''' </summary>
    Public Shared strDistActionsFactors2 As String = ")) GROUP BY tblDisturbanceEvents.DisturbanceEventID, tblDisturbanceGroupScenario.DistTypeID, tblDisturbanceEvents.DisturbanceGroupScenarioID, tblDisturbanceEvents.TimeStepStart, tblDisturbanceEvents.TimeStepFinish, " & _
                "tblDisturbanceEvents.Efficiency, tblDisturbanceEvents.SortingCondition, tblDisturbanceEvents.DistFormat, tblDisturbanceEvents.DistArea, tblDisturbanceEvents.MerchCarbonToDisturb, tblDisturbanceEvents.PropOfRecordToDisturb, tblDisturbanceEvents.OptionID, " & _
                "tblDisturbanceEvents.SVOID " & _
                "ORDER BY tblDisturbanceEvents.TimeStepStart, tblDisturbanceEvents.DisturbanceGroupScenarioID, tblDisturbanceEvents.DisturbanceEventID, tblDisturbanceEvents.TimeStepFinish"
    ''' <summary>
    ''' Returns the transition rule option entries for events that start at one time step, with one
    ''' row per entry per classifier in that entry's classifier set. The event's OptionID links it
    ''' to tblTransitionRuleOptions and from there to the lookup entries.
    ''' </summary>
    Public Shared strDistOptions1 As String = "SELECT tblDisturbanceEvents.DisturbanceEventID, tblTransitionRuleOptionsLookup.OptionID, " & _
                "tblTransitionRuleOptionsLookup.OptionNumber, tblTransitionRuleOptionsLookup.Proportion, tblTransitionRuleOptionsLookup.ManagementTypeID, tblClassifierSetValues.ClassifierID, " & _
                "tblClassifierSetValues.ClassifierValueID, tblTransitionRuleOptionsLookup.ResetAge, tblTransitionRuleOptionsLookup.RegenDelay, tblTransitionRuleOptionsLookup.ClassifierSetID " & _
                "FROM (tblTransitionRuleOptions INNER JOIN ((tblDisturbanceGroupScenario INNER JOIN tblDisturbanceEvents ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblDisturbanceEvents.DisturbanceGroupScenarioID) INNER JOIN tblRunDisturbanceScenarioLookup ON " & _
                "tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID) ON tblTransitionRuleOptions.OptionID = tblDisturbanceEvents.OptionID) INNER JOIN ((tblClassifierSets INNER JOIN tblClassifierSetValues ON tblClassifierSets.ClassifierSetID = tblClassifierSetValues.ClassifierSetID) INNER JOIN tblTransitionRuleOptionsLookup ON " & _
                "tblClassifierSets.ClassifierSetID = tblTransitionRuleOptionsLookup.ClassifierSetID) ON tblTransitionRuleOptions.OptionID = tblTransitionRuleOptionsLookup.OptionID WHERE (((tblDisturbanceEvents.TimeStepStart)="
    ''' <summary>
    ''' For step 10 and scenario 2 the filter reads (((...TimeStepStart)=10) AND
    ''' ((...RunDisturbanceScenarioID)=2)).
    ''' </summary>
    Public Shared strDistOptions2 As String = ") AND ((tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID)="
    ''' <summary>
    ''' Grouping removes duplicates from the lookup join. The sort ends on option, option number and
    ''' classifier, so within an event each entry's classifier values are consecutive.
    ''' </summary>
    Public Shared strDistOptions3 As String = ")) GROUP BY tblDisturbanceEvents.DisturbanceEventID, tblTransitionRuleOptionsLookup.OptionID, tblTransitionRuleOptionsLookup.OptionNumber, tblTransitionRuleOptionsLookup.Proportion, " & _
                "tblTransitionRuleOptionsLookup.ManagementTypeID, tblClassifierSetValues.ClassifierID, tblClassifierSetValues.ClassifierValueID, tblTransitionRuleOptionsLookup.ResetAge, tblTransitionRuleOptionsLookup.RegenDelay, " & _
                "tblTransitionRuleOptionsLookup.ClassifierSetID, tblDisturbanceEvents.TimeStepStart, tblDisturbanceGroupScenario.DisturbanceGroupScenarioID " & _
                "ORDER BY tblDisturbanceEvents.TimeStepStart, tblDisturbanceGroupScenario.DisturbanceGroupScenarioID, tblDisturbanceEvents.DisturbanceEventID, tblTransitionRuleOptionsLookup.OptionID, " & _
                "tblTransitionRuleOptionsLookup.OptionNumber, tblClassifierSetValues.ClassifierID"
    ''' <summary>
    ''' Returns each event's non-classifier criteria, reached through the event's CriteriaID:
    ''' criterion ID, type ID, value and type name. The run scenario is tested in WHERE, while the
    ''' time step is tested in HAVING after grouping.
    ''' </summary>
    Public Shared strEligNonClassif1 As String = "SELECT tblDisturbanceEvents.DisturbanceEventID, tblDisturbanceEventCriteriaLookup.CriteriaID, tblDisturbanceEventCriteriaLookup.CriteriaTypeID, tblDisturbanceEventCriteriaLookup.CRValue, tblDisturbanceEventCriteriaType.Name, " & _
                "tblDisturbanceEvents.TimeStepStart, tblDisturbanceEvents.DisturbanceGroupScenarioID FROM (tblDisturbanceGroupScenario INNER JOIN (tblDisturbanceEventCriteriaType INNER JOIN ((tblDisturbanceEventCriteria INNER JOIN tblDisturbanceEventCriteriaLookup ON " & _
                "tblDisturbanceEventCriteria.CriteriaID = tblDisturbanceEventCriteriaLookup.CriteriaID) INNER JOIN tblDisturbanceEvents ON tblDisturbanceEventCriteria.CriteriaID = tblDisturbanceEvents.CriteriaID) ON tblDisturbanceEventCriteriaType.CriteriaTypeID = " & _
                "tblDisturbanceEventCriteriaLookup.CriteriaTypeID) ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblDisturbanceEvents.DisturbanceGroupScenarioID) INNER JOIN tblRunDisturbanceScenarioLookup ON " & _
                "tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID WHERE (((tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID)="
    ''' <summary>
    ''' The run scenario ID from part 1 precedes this string and the time step follows it, the
    ''' reverse of the strDistOptions order.
    ''' </summary>
    Public Shared strEligNonClassif2 As String = ")) GROUP BY tblDisturbanceEvents.DisturbanceEventID, tblDisturbanceEventCriteriaLookup.CriteriaID, tblDisturbanceEventCriteriaLookup.CriteriaTypeID, " & _
                "tblDisturbanceEventCriteriaLookup.CRValue, tblDisturbanceEventCriteriaType.Name, tblDisturbanceEvents.TimeStepStart, tblDisturbanceEvents.DisturbanceGroupScenarioID HAVING (((tblDisturbanceEvents.TimeStepStart)="
    ''' <summary>
    ''' Within one event, criteria rows are sorted by criteria type ID and then by value.
    ''' </summary>
    Public Shared strEligNonClassif3 As String = ")) ORDER BY tblDisturbanceEvents.TimeStepStart, tblDisturbanceEvents.DisturbanceGroupScenarioID, tblDisturbanceEvents.DisturbanceEventID, tblDisturbanceEventCriteriaLookup.CriteriaTypeID, " & _
                "tblDisturbanceEventCriteriaLookup.CRValue"
    ''' <summary>
    ''' Returns the classifier set values of each event in the run scenario, reached through the
    ''' event's ClassifierSetID.
    ''' </summary>
    Public Shared strEligClassif1 As String = "SELECT tblDisturbanceEvents.DisturbanceEventID, tblClassifierSetValues.ClassifierSetID, tblClassifierSetValues.ClassifierID, tblClassifierSetValues.ClassifierValueID, tblDisturbanceEvents.TimeStepStart, " & _
                "tblDisturbanceEvents.DisturbanceGroupScenarioID FROM tblRunDisturbanceScenario INNER JOIN ((tblDisturbanceGroupScenario INNER JOIN ((tblClassifierSets INNER JOIN tblClassifierSetValues ON tblClassifierSets.ClassifierSetID = " & _
                "tblClassifierSetValues.ClassifierSetID) INNER JOIN tblDisturbanceEvents ON tblClassifierSets.ClassifierSetID = tblDisturbanceEvents.ClassifierSetID) ON " & _
                "tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblDisturbanceEvents.DisturbanceGroupScenarioID) INNER JOIN tblRunDisturbanceScenarioLookup ON " & _
                "tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID) ON tblRunDisturbanceScenario.RunDisturbanceScenarioID = " & _
                "tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID WHERE (((tblRunDisturbanceScenario.RunDisturbanceScenarioID)="
    ''' <summary>
    ''' Uses the same slot layout as strEligNonClassif: the run scenario follows part 1 and the time
    ''' step follows this part.
    ''' </summary>
    Public Shared strEligClassif2 As String = ")) GROUP BY tblDisturbanceEvents.DisturbanceEventID, tblClassifierSetValues.ClassifierSetID, tblClassifierSetValues.ClassifierID, " & _
                "tblClassifierSetValues.ClassifierValueID, tblDisturbanceEvents.TimeStepStart, tblDisturbanceEvents.DisturbanceGroupScenarioID HAVING (((tblDisturbanceEvents.TimeStepStart)="
    ''' <summary>
    ''' Within one event, rows are sorted by classifier ID and then by value ID.
    ''' </summary>
    Public Shared strEligClassif3 As String = ")) ORDER BY tblDisturbanceEvents.TimeStepStart, tblDisturbanceEvents.DisturbanceGroupScenarioID, tblDisturbanceEvents.DisturbanceEventID, " & _
                "tblClassifierSetValues.ClassifierID, tblClassifierSetValues.ClassifierValueID"
End Class
End Namespace
