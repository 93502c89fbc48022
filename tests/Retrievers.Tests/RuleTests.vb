' The rules the input-file writers and loaders rest on: inventory coverage, spatial layouts, growth curves by classifier set, loads that are not repeated, events on the template's default criteria.
Imports System.IO
Imports NUnit.Framework

<TestFixture()> Public Class RuleTests
    Inherits RetrieversFixture

    <Test()> Public Sub InventoryInNoGroup_StopsTheMakelistFiles()
        ' Inventory 4 belongs to no inventory group.
        Execute(dbFile, "INSERT INTO tblInventory (InventoryID, SPUID, ClassifierSetID, Age, Area, Delay, LandClass, PolygonID, IsNonForest) VALUES (4, 1, 1, 10, 5, 0, 0, -1, 0)")
        ' The exception message must match exactly.
        Assert.That(Sub() createMakelistFiles.MakelistFileCreator.Main(New String() {"1"}), _
                    Throws.Exception.With.Message.EqualTo("Inventory IDs found in tblInventory but not in queries"))
    End Sub

    <Test()> Public Sub InventoryInForestAndNonForestGroups_StopsTheMakelistFiles()
        ' Puts inventory 1 into group 2 as well as the group it already has.
        Execute(dbFile, "INSERT INTO tblInventoryGroupLookup (InventoryGroupID, InventoryID) VALUES (2, 1)")
        Assert.That(Sub() createMakelistFiles.MakelistFileCreator.Main(New String() {"1"}), _
                    Throws.Exception.With.Message.StartsWith("Inventory ID 1 found in both"))
    End Sub

    <Test()> Public Sub SpatialInventory_WritesPolygonsAndStandIDs()
        ' PolygonIDs become 11 and 12, so the inventory is spatial.
        Execute(dbFile, "UPDATE tblInventory SET PolygonID = InventoryID + 10")
        Assert.AreEqual(0, createMakelistFiles.MakelistFileCreator.Main(New String() {"1"}))
        Dim input As String = Path.Combine(workDir, "Makelist", "input")
        ' 3 here, where JobTests expects 4 for the non-spatial project.
        Assert.AreEqual("3", Lines(input, "makelist.ini")(1)(0))
        ' The line now starts with polygon 11 instead of inventory ID 1.
        Assert.AreEqual(New String() {"11", "1", "1", "1", "1", "1"}, Lines(input, "TSA001.out")(0).Take(6).ToArray())
        Assert.AreEqual(0, createCBMFiles.CBMFileCreator.Main(New String() {"1"}))
        Dim disturb()() As String = Lines(workDir, "CBMRun", "input", "disturb.lst")
        ' 3 here, where JobTests expects 4.
        Assert.AreEqual("3", disturb(2)(0))
        Assert.AreEqual(New String() {"2", "1", "0", "2", "2"}, disturb(4).Take(5).ToArray())
    End Sub

    <Test()> Public Sub AnEventWithTheDefaultCriteria_IsWrittenWithNoEligibilityBounds()
        ' CriteriaID -1 means the template's default criteria.
        Execute(dbFile, "UPDATE tblDisturbanceEvents SET CriteriaID = -1")
        Assert.AreEqual(0, createCBMFiles.CBMFileCreator.Main(New String() {"1"}))
        Dim disturb()() As String = Lines(workDir, "CBMRun", "input", "disturb.lst")
        Assert.AreEqual(71, disturb(4).Length)
        ' Fields 12 to 51, forty in all, are -1.
        CollectionAssert.AreEqual(Enumerable.Repeat("-1", 40), disturb(4).Skip(11).Take(40))
    End Sub

    <Test()> Public Sub RunGrowthCurvesDiffer_StandFilesTakeTheMostSpecificClassifierSetsCurve()
        WriteMakelistOutput()
        Assert.AreEqual(0, MakelistSVLLoader.SVLLoader.Main(New String() {"1"}))
        ' Set 3 "?,Good" gets curve 3, and set 1 switches to curve 2, so the two sets differ.
        Execute(dbFile, _
            "INSERT INTO tblClassifierSets (ClassifierSetID, HasGrowthCurve, Name) VALUES (3, 1, '?,Good')", _
            "INSERT INTO tblClassifierSetValues (ClassifierSetID, ClassifierID, ClassifierValueID) VALUES (3, 1, 1)", _
            "INSERT INTO tblClassifierSetValues (ClassifierSetID, ClassifierID, ClassifierValueID) VALUES (3, 2, 2)", _
            "INSERT INTO tblGCAssociation (SPUGroupGrowthScenarioID, ClassifierSetID, GCID) VALUES (1, 3, 3)", _
            "UPDATE tblGCAssociation SET GCID = 2 WHERE ClassifierSetID = 1")
        Assert.AreEqual(0, DumpMakelistSVL.MakelistSVLDumper.Main(New String() {"1"}))
        Dim svl()() As String = Lines(workDir, "CBMRun", "input", "svl001.ini")
        ' The second field of the third line is the stand's curve ID.
        Assert.AreEqual("2", svl(2)(1), "Spruce,Good matches its own curve before ?,Good")
        ' The ninth line belongs to the aspen stand, which matches only "?,Good".
        Assert.AreEqual("3", svl(8)(1), "Aspen,Good takes the curve of ?,Good")
    End Sub

    <Test()> Public Sub MakelistOutputLoadedAgain_SkipsItsSPU()
        WriteMakelistOutput()
        Assert.AreEqual(0, MakelistSVLLoader.SVLLoader.Main(New String() {"1"}))
        ' The second load of the same output must not add a second 100 ha stand.
        Assert.AreEqual(0, MakelistSVLLoader.SVLLoader.Main(New String() {"1"}))
        Assert.AreEqual(1, Query(dbFile, "SELECT * FROM tblSVLAttributes WHERE SVOArea = 100").Rows.Count)
    End Sub

    <Test()> Public Sub MakelistOutputWithANegativeExponentArea_LoadsBesideSetNamesDifferingInCase()
        ' A set name that differs from Spruce,Good only in case.
        Execute(dbFile, "INSERT INTO tblClassifierSets (ClassifierSetID, HasGrowthCurve, Name) VALUES (3, 0, 'spruce,good')")
        WriteMakelistOutput()
        Dim svl As String = Path.Combine(workDir, "Makelist", "output", "svl001.dat")
        File.WriteAllText(svl, File.ReadAllText(svl).Replace("1 100.0 ", "1 2.5e-01 "))
        Assert.AreEqual(0, MakelistSVLLoader.SVLLoader.Main(New String() {"1"}))
        Assert.AreEqual(1, Query(dbFile, "SELECT * FROM tblSVLAttributes WHERE SVOArea = 0.25").Rows.Count)
    End Sub

    <Test()> Public Sub MakelistOutputWithAnUnknownClassifierSet_StopsTheLoad()
        WriteMakelistOutput()
        Dim svl As String = Path.Combine(workDir, "Makelist", "output", "svl001.dat")
        ' Classifier values 3 1 name the set "Aspen,?", which the project does not have.
        File.WriteAllText(svl, File.ReadAllText(svl).Replace("2 2 0 0 1990", "3 1 0 0 1990"))
        AnswerMessageBox(DialogResult.OK)
        Assert.That(Sub() MakelistSVLLoader.SVLLoader.Main(New String() {"1"}), Throws.Exception.With.Message.Contains("Aspen,?"))
    End Sub

    <Test()> Public Sub MissingGrowthCurveIDs_GetFlatCurves()
        ' Curves 2 and 3 are named by associations but have no points.
        Execute(dbFile, "INSERT INTO tblGCAssociation (SPUGroupGrowthScenarioID, ClassifierSetID, GCID) VALUES (1, 2, 3)")
        Assert.AreEqual(0, createCBMFiles.CBMFileCreator.Main(New String() {"1"}))
        Dim gc As String = File.ReadAllText(Path.Combine(workDir, "CBMRun", "input", "gc.inf"))
        For Each id As String In New String() {"2", "3"}
            ' Each missing curve gets a block per type with points 0 0 and 10 0 only.
            StringAssert.Contains(id & " 10 10 1 1 0" & vbCrLf & "0 0" & vbCrLf & "10 0" & vbCrLf & id & " 10 10 2 1 0" & vbCrLf & "0 0" & vbCrLf & "10 0", gc)
        Next
    End Sub

    <Test()> Public Sub ACurveWithBothTypes_KeepsTheHardwoodPointsAfterAZeroVolume()
        ' Adds a hardwood species (GCType 2) to curve 1, plus a zero volume at age 50 for the
        ' softwood species.
        Execute(dbFile, _
            "INSERT INTO tblGCSpecies (GCSpeciesID, GCID, GCType, SpeciesTypeID, MerchantabilityID, SpeciesComposition) VALUES (2, 1, 2, 2, 1, 50)", _
            "INSERT INTO tblYieldLookup (GCSpeciesID, Age, Volume) VALUES (1, 50, 0)", _
            "INSERT INTO tblYieldLookup (GCSpeciesID, Age, Volume) VALUES (2, 10, 0)", _
            "INSERT INTO tblYieldLookup (GCSpeciesID, Age, Volume) VALUES (2, 20, 10)", _
            "INSERT INTO tblYieldLookup (GCSpeciesID, Age, Volume) VALUES (2, 30, 40)")
        Assert.AreEqual(0, createCBMFiles.CBMFileCreator.Main(New String() {"1"}))
        Dim gc As String = File.ReadAllText(Path.Combine(workDir, "CBMRun", "input", "gc.inf"))
        ' The softwood block ends at 40 120, and the hardwood block keeps all its points, even its
        ' zero volume at age 10.
        StringAssert.Contains("40 120" & vbCrLf & "1 30 10 2 1 0" & vbCrLf & "0 0" & vbCrLf & "10 0" & vbCrLf & "20 10" & vbCrLf & "30 40" & vbCrLf, gc)
    End Sub

    <Test()> Public Sub ACurveWithBothTypes_HeadsTheSoftwoodBlockWithItsLastPointBeforeAZeroVolume()
        ' The softwood species gets zero volumes at 50 and 60 after its last non-zero point.
        Execute(dbFile, _
            "INSERT INTO tblGCSpecies (GCSpeciesID, GCID, GCType, SpeciesTypeID, MerchantabilityID, SpeciesComposition) VALUES (2, 1, 2, 2, 1, 50)", _
            "INSERT INTO tblYieldLookup (GCSpeciesID, Age, Volume) VALUES (1, 50, 0)", _
            "INSERT INTO tblYieldLookup (GCSpeciesID, Age, Volume) VALUES (1, 60, 0)", _
            "INSERT INTO tblYieldLookup (GCSpeciesID, Age, Volume) VALUES (2, 10, 5)")
        Assert.AreEqual(0, createCBMFiles.CBMFileCreator.Main(New String() {"1"}))
        ' The softwood header matches the one JobTests expects without the zero points.
        StringAssert.Contains("1 40 10 1 1 0" & vbCrLf & "0 0" & vbCrLf & "10 20", File.ReadAllText(Path.Combine(workDir, "CBMRun", "input", "gc.inf")))
    End Sub

    <Test()> Public Sub RemovingTheForestStands_TakesTheirSpeciesRows()
        AddStand()
        ' The constructor arguments are not used by this call's path to dbFile; 0 is the expected
        ' result.
        Assert.AreEqual(0, New Retrievers.SVLDumper("", "", 1, "").RemoveAllForestSVLs(dbFile))
        Assert.AreEqual(0, Query(dbFile, "SELECT * FROM tblSVLAttributes").Rows.Count)
    End Sub

    <Test()> Public Sub UnknownSimulation_IsRefused()
        ' Simulation 99 is not in the archive; Dispose is called inside the lambda so a built
        ' object is released.
        Assert.Throws(Of ApplicationException)(Sub() Call New Retrievers.CommonInputFiles(99, dbFile).Dispose())
    End Sub

    <Test()> Public Sub AnArchiveThatCannotBeOpened_DeletesNoRecordAndSaysSo()
        ' Changes the file name on the current options instance to a file that does not exist.
        [Global].Options.getInstance().ArchiveIndexDbFileName = "Missing.mdb"
        Assert.IsFalse(New Processor().deleteArchiveRecord("tblSimulation", 1))
    End Sub

    <Test()> Public Sub AnInventoryRowTheDbRefuses_DoesNotBlockTheNextOne()
        Dim inv As New Retrievers.InventoryProcessor(dbFile)
        ' The table is loaded before rows are added.
        inv.getinv(Retrievers.InventoryProcessor.table.tblEcoBoundary)
        ' Two rows are added one after the other; the check at 537 needs ID 3 stored.
        inv.addNewEcoBoundary(New Object() {1, 1, "Eco Boundary 1"}, "tblEcoBoundary")
        inv.addNewEcoBoundary(New Object() {3, 3, "Eco Boundary 3"}, "tblEcoBoundary")
        Assert.AreEqual(1, Query(dbFile, "SELECT * FROM tblEcoBoundary WHERE EcoBoundaryID = 3").Rows.Count)
    End Sub

    <Test()> Public Sub TwoClassifierSetsOfOneName_StopTheDEERetriever()
        ' A second set named Spruce,Good.
        Execute(dbFile, "INSERT INTO tblClassifierSets (ClassifierSetID, HasGrowthCurve, Name) VALUES (3, 0, 'Spruce,Good')")
        Assert.Throws(Of ArgumentException)(Sub() Call New Retrievers.DEERetriev(dbFile).Dispose())
    End Sub

    <Test()> Public Sub GrowthCurvesOfAnotherDatabase_AreReadAfterChangeDataBase()
        Dim other As String = Path.Combine(dbDir, "Other.mdb")
        ' The copy has the same schema; the new row exists only in Other.mdb.
        File.Copy(dbFile, other)
        Execute(other, "INSERT INTO tblRunGrowthScenario (RunGrowthScenarioID, Name, Description) VALUES (2, 'Other growth', '')")
        Dim gc As New Retrievers.GrowthCurveRetriever(dbFile)
        gc.changeDataBase(other)
        gc.getTable("tblRunGrowthScenario")
        ' Found through DataTable.Select on the retriever's dataset.
        Assert.AreEqual(1, gc.ds.Tables("tblRunGrowthScenario").Select("Name = 'Other growth'").Length)
    End Sub

    <Test()> Public Sub ATableThatCannotBeLoaded_StopsInitQryDb()
        ' Assert.Catch accepts any exception; the missing table comes first in each list.
        Assert.Catch(Sub() Call New Processor().initQryDb(New String() {"tblMissing", "tblEcoBoundary"}, Nothing))
        Assert.Catch(Sub() Call New Processor().initQryDb(Nothing, New String() {"tblMissing", "tblSimulation"}))
    End Sub

    ''' <summary>
    ''' Gives the tests a BaseProcessor instance, built through its constructor taking True.
    ''' </summary>
    Private Class Processor
        Inherits Retrievers.BaseProcessor
        Public Sub New()
            MyBase.New(True)
        End Sub
    End Class
End Class
