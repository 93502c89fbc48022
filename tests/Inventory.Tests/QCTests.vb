' The project QC check that the toolbox runs (Project > QC Check), and the rules that flag errors.
Imports NUnit.Framework
Imports QCLibrary.QCConstHelper

''' <summary>
''' Each test adds its rows to the fixture project and refreshes the datasets before running the
''' check.
''' </summary>
<TestFixture()> Public Class QCTests
    Inherits InventoryFixture

    ''' <summary>
    ''' Each message becomes "type|tool|message", kept in the order raised, so a row can be compared
    ''' as one string.
    ''' </summary>
    Private Function RunQC() As List(Of String)
        Dim rows As New List(Of String)
        Dim qc As New QCLibrary.QC
        AddHandler qc.ToolboxQCMessage, Sub(type, msg, tool) rows.Add(type & "|" & tool.ToString() & "|" & msg)
        qc.QCCheckCurrentProject()
        Return rows
    End Function

    Private Sub AddDisturbanceType()
        Execute("INSERT INTO tblDisturbanceType (DistTypeID, DistTypeName, Description, DefaultDistTypeID) VALUES (1, 'Wildfire', 'Stand-replacing wildfire', 1)")
    End Sub

    <Test()> Public Sub ProjectCheckListsTodoWarningAndErrorRowsNamingTheEditors()
        AddDisturbanceType()
        ' Value 103 repeats the name Pine under Species, and record 3 has an area of -5.
        Execute("INSERT INTO tblClassifierValues (ClassifierID, ClassifierValueID, Description, Name) VALUES (1, 103, 'Pine again', 'Pine')",
                "INSERT INTO tblInventory (InventoryID, SPUID, ClassifierSetID, Age, Area, LandClass) VALUES (3, 1, 1, 10, -5, 0)")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        Dim rows = RunQC()
        Assert.AreEqual(3, rows.Count, String.Join(vbLf, rows))
        StringAssert.StartsWith("WARNING|CLASSIFIERS|", rows(0))
        StringAssert.Contains("'Pine'", rows(0))
        StringAssert.StartsWith("ERROR|INVENTORYEDITOR|", rows(1))
        StringAssert.Contains("area -5", rows(1))
        Assert.AreEqual("TODO|INVENTORYEDITOR|Add disturbance matrices.", rows(2))
    End Sub

    <Test()> Public Sub ASecondCheckOfTheSameProjectListsTheSameRows()
        AddDisturbanceType()
        GeneratedDataset.RefreshAll.DoRefreshAll()
        Dim rows As New List(Of String)
        Dim qc As New QCLibrary.QC
        AddHandler qc.ToolboxQCMessage, Sub(type, msg, tool) rows.Add(type & "|" & tool.ToString() & "|" & msg)
        qc.QCCheckCurrentProject()
        ' The rows are copied before clearing, because the same list collects the second run.
        Dim first As New List(Of String)(rows)
        rows.Clear()
        qc.QCCheckCurrentProject()
        CollectionAssert.Contains(first, "TODO|INVENTORYEDITOR|Add disturbance matrices.")
        ' Running the same QC object twice must give identical rows in the same order.
        CollectionAssert.AreEqual(first, rows)
    End Sub

    <Test()> Public Sub MissingDefinitionsStopTheCheckBeforeTheInventory()
        ' The -5 area would be an error, but with no disturbance types the check ends before the
        ' inventory is examined.
        Execute("INSERT INTO tblInventory (InventoryID, SPUID, ClassifierSetID, Age, Area, LandClass) VALUES (3, 1, 1, 10, -5, 0)")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        Dim rows = RunQC()
        CollectionAssert.AreEqual(New String() {"TODO|DISTURBANCETYPES|Add disturbance types."}, rows)
    End Sub

    <Test()> Public Sub SpuWithoutInventoryIsAnError()
        AddDisturbanceType()
        ' SPU 2 gets no inventory record, so the expected text ends with its ID, 2. TrimEnd drops
        ' any trailing whitespace.
        Execute("INSERT INTO tblSPU (SPUID, AdminBoundaryID, EcoBoundaryID, DefaultSPUID, MapsheetID) VALUES (2, 1, 1, 1, -1)")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        Dim rows = RunQC()
        Assert.AreEqual("ERROR|INVENTORYEDITOR|Some spatial units have no inventory area.2", rows(0).TrimEnd())
    End Sub

    ''' <summary>
    ''' Option 1's proportions sum to 0.5 + 0.7 = 1.2, which is over one and must be an error.
    ''' Option 2's proportions 0.2 + 0.4 + 0.3 + 0.1 sum to one, though not necessarily to exactly
    ''' 1.0 in floating point, and must not be flagged.
    ''' </summary>
    <Test()> Public Sub TransitionRuleOptionsOverOneAreAnErrorAndRoundedSumsOfOneAreNot()
        AddDisturbanceType()
        Execute("INSERT INTO tblDM (DMID, DMStructureID, Name, Description) VALUES (1, 1, 'Fire matrix', 'Fire matrix')",
                "INSERT INTO tblSPUGroupTRScenario (SPUGroupTRScenarioID, Name, Description, DistTypeID, SPUGroupID) VALUES (1, 'After fire', 'After fire', 1, 1)",
                "INSERT INTO tblTransitionRuleOptions (OptionID, Description, BeginSWAge, EndSWAge, BeginHWAge, EndHWAge) VALUES (1, 'Young', 0, 50, 0, 50)",
                "INSERT INTO tblTransitionRuleOptions (OptionID, Description, BeginSWAge, EndSWAge, BeginHWAge, EndHWAge) VALUES (2, 'Old', 51, 100, 51, 100)",
                "INSERT INTO tblSPUGroupTRScenarioLookup (SPUGroupTRScenarioID, OptionID, ClassifierSetID, BeginSWAge, EndSWAge, BeginHWAge, EndHWAge) VALUES (1, 1, 1, 0, 50, 0, 50)",
                "INSERT INTO tblSPUGroupTRScenarioLookup (SPUGroupTRScenarioID, OptionID, ClassifierSetID, BeginSWAge, EndSWAge, BeginHWAge, EndHWAge) VALUES (1, 2, 1, 51, 100, 51, 100)",
                "INSERT INTO tblTransitionRuleOptionsLookup (OptionID, OptionNumber, ClassifierSetID, Proportion, RegenDelay, ResetAge) VALUES (1, 1, 1, 0.5, 0, 0)",
                "INSERT INTO tblTransitionRuleOptionsLookup (OptionID, OptionNumber, ClassifierSetID, Proportion, RegenDelay, ResetAge) VALUES (1, 2, 1, 0.7, 0, 0)",
                "INSERT INTO tblTransitionRuleOptionsLookup (OptionID, OptionNumber, ClassifierSetID, Proportion, RegenDelay, ResetAge) VALUES (2, 1, 1, 0.2, 0, 0)",
                "INSERT INTO tblTransitionRuleOptionsLookup (OptionID, OptionNumber, ClassifierSetID, Proportion, RegenDelay, ResetAge) VALUES (2, 2, 1, 0.4, 0, 0)",
                "INSERT INTO tblTransitionRuleOptionsLookup (OptionID, OptionNumber, ClassifierSetID, Proportion, RegenDelay, ResetAge) VALUES (2, 3, 1, 0.3, 0, 0)",
                "INSERT INTO tblTransitionRuleOptionsLookup (OptionID, OptionNumber, ClassifierSetID, Proportion, RegenDelay, ResetAge) VALUES (2, 4, 1, 0.1, 0, 0)")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        ' Only transition-rule errors are kept. There must be exactly one, naming both the
        ' scenario and its disturbance type.
        Dim errors = RunQC().FindAll(Function(r) r.StartsWith("ERROR|TRANSITIONRULESEDITOR|"))
        Assert.AreEqual(1, errors.Count, String.Join(vbLf, errors))
        StringAssert.Contains("After fire", errors(0))
        StringAssert.Contains("Wildfire", errors(0))
    End Sub
End Class
