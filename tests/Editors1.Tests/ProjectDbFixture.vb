' A copy of the shipped input DB template with a small project (classifiers, disturbance groups, events, transition rules), and helpers to drive the editors' screens.
Imports System.Data.OleDb
Imports System.IO
Imports NUnit.Framework

''' <summary>
''' Base for the NUnit fixtures: before each test it seeds its own copy of the template DB and
''' points the global options at it. After the test it closes the editors, rolls back, restores the
''' options and deletes the copy. The seed has two classifiers, two classifier sets, one
''' transition-rule option and three disturbance groups.
''' </summary>
Public MustInherit Class ProjectDbFixture
    Protected dbDir As String
    Protected dbFile As String
    ''' <summary>
    ''' Input DB folder and file name in effect before CopyTemplate redirects them; DropCopy writes
    ''' them back so later tests and fixtures see the original location.
    ''' </summary>
    Private savedDbPath, savedDbFileName As String

    <SetUp()> Public Sub CopyTemplate()
        Dim options As Global.Options = Global.Options.getInstance("", True)
        ' A GUID-named folder under the temp path gives each test a copy of its own, so rows
        ' written by one test never reach another and File.Copy never meets an existing target.
        dbDir = Path.Combine(Path.GetTempPath(), "ed1test" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dbDir)
        dbFile = Path.Combine(dbDir, "Project.mdb")
        File.Copy(Path.Combine(options.InputDbTemplatePath, options.InputDbTemplateFileName), dbFile)
        ' Seed rows written straight to the file before the dataset is pointed at it. Value 1 of
        ' each classifier is '?' ('any'). Sets 1 and 2 are Spruce,Forest and Pine,Forest. Option 1
        ' covers ages 0 to 100 for set 1 in scenario 1, with one rule sending proportion 1 to set
        ' 2. Events 1 and 2 belong to group 1 and event 3 to group 2; group 3 has no events.
        Execute("INSERT INTO tblClassifiers (ClassifierID, Name, RepdOrderDist, RepdOrderInd, RepdOrderSVOs) VALUES (1, 'Species', 1, 1, 1)",
                "INSERT INTO tblClassifiers (ClassifierID, Name, RepdOrderDist, RepdOrderInd, RepdOrderSVOs) VALUES (2, 'Status', 2, 2, 2)",
                "INSERT INTO tblClassifierValues (ClassifierID, ClassifierValueID, Description, Name) VALUES (1, 1, 'any', '?')",
                "INSERT INTO tblClassifierValues (ClassifierID, ClassifierValueID, Description, Name) VALUES (1, 2, 'Spruce', 'Spruce')",
                "INSERT INTO tblClassifierValues (ClassifierID, ClassifierValueID, Description, Name) VALUES (1, 3, 'Pine', 'Pine')",
                "INSERT INTO tblClassifierValues (ClassifierID, ClassifierValueID, Description, Name) VALUES (2, 1, 'any', '?')",
                "INSERT INTO tblClassifierValues (ClassifierID, ClassifierValueID, Description, Name) VALUES (2, 2, 'Forest', 'Forest')",
                "INSERT INTO tblClassifierSets (ClassifierSetID, HasGrowthCurve, Name) VALUES (1, 1, 'Spruce,Forest')",
                "INSERT INTO tblClassifierSets (ClassifierSetID, HasGrowthCurve, Name) VALUES (2, 1, 'Pine,Forest')",
                "INSERT INTO tblClassifierSetValues (ClassifierID, ClassifierSetID, ClassifierValueID) VALUES (1, 1, 2)",
                "INSERT INTO tblClassifierSetValues (ClassifierID, ClassifierSetID, ClassifierValueID) VALUES (2, 1, 2)",
                "INSERT INTO tblClassifierSetValues (ClassifierID, ClassifierSetID, ClassifierValueID) VALUES (1, 2, 3)",
                "INSERT INTO tblClassifierSetValues (ClassifierID, ClassifierSetID, ClassifierValueID) VALUES (2, 2, 2)",
                "INSERT INTO tblAgeClass (AgeClassID, AgeClassNo, AgeClassSize, Description, EndingAge, StartingAge) VALUES (1, 1, 20, '1-20', 20, 1)",
                "INSERT INTO tblDisturbanceType (DistTypeID, DistTypeName, Description) VALUES (1, 'Wildfire', 'Wildfire')",
                "INSERT INTO tblDisturbanceType (DistTypeID, DistTypeName, Description) VALUES (2, 'Clearcut', 'Clearcut')",
                "INSERT INTO tblSPUGroup (SPUGroupID, Description) VALUES (1, 'Boreal Shield East')",
                "INSERT INTO tblSPUGroupTRScenario (SPUGroupTRScenarioID, Name, Description, DistTypeID, SPUGroupID) VALUES (1, 'Fire transitions', '', 1, 1)",
                "INSERT INTO tblTransitionRuleOptions (OptionID, Description, BeginSWAge, EndSWAge, BeginHWAge, EndHWAge) VALUES (1, 'Spruce 0 to 100', 0, 100, 0, 100)",
                "INSERT INTO tblSPUGroupTRScenarioLookup (SPUGroupTRScenarioID, ClassifierSetID, OptionID, BeginSWAge, EndSWAge, BeginHWAge, EndHWAge) VALUES (1, 1, 1, 0, 100, 0, 100)",
                "INSERT INTO tblTransitionRuleOptionsLookup (OptionID, OptionNumber, ClassifierSetID, ManagementTypeID, Proportion, RegenDelay, ResetAge) VALUES (1, 1, 2, 1, 1, 0, 0)",
                "INSERT INTO tblDisturbanceGroupScenario (DisturbanceGroupScenarioID, Name, DistTypeID, SPUGroupID, SPUGroupTRScenarioID, ClassifierSetID, CriteriaID, TimeStepSize) VALUES (1, 'Fire events', 1, 1, 1, -1, -1, 1)",
                "INSERT INTO tblDisturbanceGroupScenario (DisturbanceGroupScenarioID, Name, DistTypeID, SPUGroupID, SPUGroupTRScenarioID, ClassifierSetID, CriteriaID, TimeStepSize) VALUES (2, 'Harvest events', 2, 1, 1, -1, -1, 1)",
                "INSERT INTO tblDisturbanceGroupScenario (DisturbanceGroupScenarioID, Name, DistTypeID, SPUGroupID, SPUGroupTRScenarioID, ClassifierSetID, CriteriaID, TimeStepSize) VALUES (3, 'Empty group', 1, 1, 1, -1, -1, 1)",
                "INSERT INTO tblDisturbanceEvents (DisturbanceEventID, DisturbanceGroupScenarioID, DistArea, TimeStepStart, TimeStepFinish, SVOID, Efficiency, SortingCondition, DistFormat, MerchCarbonToDisturb, PropOfRecordToDisturb, ClassifierSetID, CriteriaID, OptionID, OverrideStaticTR) VALUES (1, 1, 50, 1, 1, -1, 1, 3, 1, 0, 0, 1, -1, -1, 0)",
                "INSERT INTO tblDisturbanceEvents (DisturbanceEventID, DisturbanceGroupScenarioID, DistArea, TimeStepStart, TimeStepFinish, SVOID, Efficiency, SortingCondition, DistFormat, MerchCarbonToDisturb, PropOfRecordToDisturb, ClassifierSetID, CriteriaID, OptionID, OverrideStaticTR) VALUES (2, 1, 70, 3, 3, -1, 1, 3, 1, 0, 0, 1, -1, -1, 0)",
                "INSERT INTO tblDisturbanceEvents (DisturbanceEventID, DisturbanceGroupScenarioID, DistArea, TimeStepStart, TimeStepFinish, SVOID, Efficiency, SortingCondition, DistFormat, MerchCarbonToDisturb, PropOfRecordToDisturb, ClassifierSetID, CriteriaID, OptionID, OverrideStaticTR) VALUES (3, 2, 30, 2, 2, -1, 1, 1, 1, 0, 0, 2, -1, -1, 0)")
        ' Read before the two assignments below overwrite them.
        savedDbPath = options.InputDbPath
        savedDbFileName = options.InputDbFileName
        options.InputDbPath = dbDir
        options.InputDbFileName = "Project.mdb"
        ' The refresh comes after the path switch, so the generated dataset loads from the copy;
        ' the seed rows must already be in the file by now.
        GeneratedDataset.RefreshAll.DoRefreshAll()
    End Sub

    <TearDown()> Public Sub DropCopy()
        ' The forms are copied into an ArrayList first, because disposing a form removes it from
        ' Application.OpenForms, and enumerating that live collection while it shrinks would
        ' throw.
        For Each f As Form In New ArrayList(Application.OpenForms)
            f.Dispose()
        Next
        ' Any transaction the test left open is rolled back while the dataset still points at the
        ' copy, before the path is switched back and reloaded.
        GeneratedDataset.Utilities.RollbackTransaction()
        Dim options As Global.Options = Global.Options.getInstance("", True)
        options.InputDbPath = savedDbPath
        options.InputDbFileName = savedDbFileName
        GeneratedDataset.RefreshAll.DoRefreshAll()
        ' Deleted last, once the forms are disposed and the dataset has been reloaded from the
        ' restored location.
        Directory.Delete(dbDir, True)
    End Sub

    ''' <summary>
    ''' Runs the statements directly on the file rather than through the generated dataset;
    ''' CopyTemplate uses this to seed before the dataset is refreshed.
    ''' </summary>
    Protected Sub Execute(ByVal ParamArray sql() As String)
        DatabaseFiles.Execute(dbFile, sql)
    End Sub

    ''' <summary>Rows of the project DB file as saved (read on a connection of its own).</summary>
    Protected Function Query(ByVal sql As String) As DataTable
        Return DatabaseFiles.Query(dbFile, sql)
    End Function

    ''' <summary>
    ''' The picker is taken as the first child of the named panel; DirectCast throws if that child
    ''' is not a clucFTC.
    ''' </summary>
    Protected Shared Function Picker(ByVal parent As Control, ByVal panel As String) As ucFTC.clucFTC
        Return DirectCast(Find(Of Control)(parent, panel).Controls(0), ucFTC.clucFTC)
    End Function

    ''' <summary>Picks one value per classifier in the forest-type tree, as a user clicks them.</summary>
    Protected Shared Sub PickForestType(ByVal picker As ucFTC.clucFTC, ByVal ParamArray values() As String)
        ' Top-level node i stands for classifier i, and values(i) is matched by text against its
        ' children. A value with no match leaves the selection unchanged. With duplicate texts,
        ' the last match is selected.
        Dim tree = Find(Of TreeView)(picker, "tvFT")
        For i As Integer = 0 To values.Length - 1
            For Each node As TreeNode In tree.Nodes(i).Nodes
                If node.Text = values(i) Then tree.SelectedNode = node
            Next
        Next
        ' Pumps the message queue so handlers queued by the selection changes have run before the
        ' caller goes on.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shows a control docked in a new 920x620 form and pumps messages, so its load and layout
    ''' handlers have run by the time it returns; DropCopy disposes the form.
    ''' </summary>
    Protected Shared Function Host(ByVal ctrl As Control) As Form
        Dim f As New Form
        f.Size = New Size(920, 620)
        ctrl.Dock = DockStyle.Fill
        f.Controls.Add(ctrl)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Protected Shared Sub Click(ByVal parent As Control, ByVal name As String)
        ' PerformClick is followed by DoEvents so that work posted by the click handler is done
        ' before the caller asserts.
        Find(Of Button)(parent, name).PerformClick()
        Application.DoEvents()
    End Sub
End Class
