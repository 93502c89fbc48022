' The project QC check that the toolbox runs (Project > QC Check), and the rules that flag errors.
Imports NUnit.Framework
Imports QCLibrary.QCConstHelper

<TestFixture()> Public Class QCTests
    Inherits InventoryFixture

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
        Dim first As New List(Of String)(rows)
        rows.Clear()
        qc.QCCheckCurrentProject()
        CollectionAssert.Contains(first, "TODO|INVENTORYEDITOR|Add disturbance matrices.")
        CollectionAssert.AreEqual(first, rows)
    End Sub

    <Test()> Public Sub MissingDefinitionsStopTheCheckBeforeTheInventory()
        Execute("INSERT INTO tblInventory (InventoryID, SPUID, ClassifierSetID, Age, Area, LandClass) VALUES (3, 1, 1, 10, -5, 0)")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        Dim rows = RunQC()
        CollectionAssert.AreEqual(New String() {"TODO|DISTURBANCETYPES|Add disturbance types."}, rows)
    End Sub

    <Test()> Public Sub SpuWithoutInventoryIsAnError()
        AddDisturbanceType()
        Execute("INSERT INTO tblSPU (SPUID, AdminBoundaryID, EcoBoundaryID, DefaultSPUID, MapsheetID) VALUES (2, 1, 1, 1, -1)")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        Dim rows = RunQC()
        Assert.AreEqual("ERROR|INVENTORYEDITOR|Some spatial units have no inventory area.2", rows(0).TrimEnd())
    End Sub
End Class
