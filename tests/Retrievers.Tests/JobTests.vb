' One test per job, through each step's own Main as the run client calls it, on simulation 1 of the test project.
Imports System.IO
Imports NUnit.Framework

<TestFixture()> Public Class JobTests
    Inherits RetrieversFixture

    <Test()> Public Sub MakelistInputFiles()
        ' Main gets the simulation ID as a string; 0 means it succeeded.
        Assert.AreEqual(0, createMakelistFiles.MakelistFileCreator.Main(New String() {"1"}))
        Dim input As String = Path.Combine(workDir, "Makelist", "input")
        Assert.AreEqual(".\input\", File.ReadAllLines(Path.Combine(workDir, "Makelist", "paths.inf"))(0))
        ' The first field of the second line of makelist.ini; RuleTests expects 3 there for a
        ' spatial inventory.
        Assert.AreEqual("4", Lines(input, "makelist.ini")(1)(0))
        Assert.AreEqual("1 TSA001", File.ReadAllText(Path.Combine(input, "prov.txt")).Trim())
        ' One line per inventory record of the project.
        Dim tsa()() As String = Lines(input, "TSA001.out")
        Assert.AreEqual(2, tsa.Length)
        ' Whole lines are compared, so any change in field order or count fails.
        Assert.AreEqual("1 1 1 1 1 2 2 1 1 100 20 1 1 0 0", String.Join(" ", tsa(0)))
        Assert.AreEqual("2 1 2 1 1 2 2 1 1 50 30 1 1 0 0", String.Join(" ", tsa(1)))
        ' Curve block: a header line, then one age and volume pair per line, separated by CRLF.
        StringAssert.Contains("1 40 10 1 1 0" & vbCrLf & "0 0" & vbCrLf & "10 20" & vbCrLf & "20 60", File.ReadAllText(Path.Combine(input, "gc.inf")))
        Assert.AreEqual(".5", File.ReadAllText(Path.Combine(input, "bioToC.dat")).Trim())
    End Sub

    <Test()> Public Sub EngineInputFiles()
        Assert.AreEqual(0, createCBMFiles.CBMFileCreator.Main(New String() {"1"}))
        Dim input As String = Path.Combine(workDir, "CBMRun", "input")
        ' Lines starting with "#" are dropped before the first three values are compared.
        Dim model() As String = File.ReadAllLines(Path.Combine(input, "model.inf")).Where(Function(l) Not l.StartsWith("#")).ToArray()
        Assert.AreEqual(New String() {"1", "1", "5"}, model.Take(3).ToArray())
        ' Compared without Trim, so a trailing newline would fail.
        Assert.AreEqual("1 1 12345", File.ReadAllText(Path.Combine(input, "seed.txt")))
        Assert.AreEqual(New String() {"2", "1", "2", "01", "1", "1"}, Lines(input, "reclass.lst")(8))
        Dim disturb()() As String = Lines(input, "disturb.lst")
        Assert.AreEqual("4", disturb(2)(0))
        Assert.AreEqual("1", disturb(3)(0))
        Assert.AreEqual(New String() {"2", "1", "2", "2", "1", "2", "1", "30", "0", "0", "1"}, disturb(4).Take(11).ToArray())
        ' The fifth line has 71 fields; RuleTests checks fields 12 to 51 when the default criteria
        ' are used.
        Assert.AreEqual(71, disturb(4).Length)
        Assert.IsTrue(File.Exists(Path.Combine(input, "gc.inf")))
        Assert.IsTrue(File.Exists(Path.Combine(input, "suitcase.lst")))
        Assert.IsTrue(File.Exists(Path.Combine(input, "height_parameters.txt")) AndAlso File.Exists(Path.Combine(input, "fireweather.txt")), "written from the template's tables")
    End Sub

    <Test()> Public Sub StandFiles()
        ' Puts in the stand that the dumper writes out as svl001.ini.
        AddStand()
        Assert.AreEqual(0, DumpMakelistSVL.MakelistSVLDumper.Main(New String() {"1"}))
        Dim svl()() As String = Lines(workDir, "CBMRun", "input", "svl001.ini")
        ' The first four lines are joined with "|"; the dumper writes figures with three decimals.
        Assert.AreEqual("0 0|1 100.000 0 1 20 0|1 1 1 1 20 20 19.000 10.000 2.000 1.000 3.000 2.000 1.000|2 1 1 1 20 20 0.000 0.000 0.000 0.000 0.000 0.000 0.000", _
                        String.Join("|", svl.Take(4).Select(Function(l) String.Join(" ", l))))
        ' svl(5) is the sixth line; the fifth is not checked.
        Assert.AreEqual("2 2 2 0 0 0 0 0", String.Join(" ", svl(5)))
    End Sub

    <Test()> Public Sub LoadMakelistStands()
        WriteMakelistOutput()
        Assert.AreEqual(0, MakelistSVLLoader.SVLLoader.Main(New String() {"1"}))
        Dim attributes As DataTable = Query(dbFile, "SELECT SVOID, SPUID, SVOArea, ClassifierSetID FROM tblSVLAttributes ORDER BY SVOID")
        ' Rows are ordered by SVOID and each row's values joined with spaces.
        Assert.AreEqual("1 1 100 1|2 1 10 2", String.Join("|", attributes.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray))))
        ' Four species rows after the load.
        Assert.AreEqual(4, Query(dbFile, "SELECT * FROM tblSVLBySpeciesType").Rows.Count)
    End Sub
End Class
