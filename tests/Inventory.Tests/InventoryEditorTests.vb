' The inventory grid editor of one SPU (add, merge, replace through Update) and its area-by-age chart.
Imports NUnit.Framework
Imports InventoryEditor

''' <summary>
''' Each test starts from the fixture's project: two Spruce,Forest records in SPU 1, at age 30 with
''' 100 ha and at age 60 with 50 ha.
''' </summary>
<TestFixture()> Public Class InventoryEditorTests
    Inherits InventoryFixture

    ''' <summary>
    ''' Every row gets Status "Forest", so a row's classifier set is "&lt;species&gt;,Forest". The
    ''' row exists only in the grid's DataTable until Update saves it.
    ''' </summary>
    Private Shared Sub AddRow(ByVal grid As DataTable, ByVal species As String, ByVal age As Integer, ByVal area As Double)
        Dim row As DataRow = grid.NewRow()
        row("Species") = species
        row("Status") = "Forest"
        row("Age") = age
        row("Area") = area
        grid.Rows.Add(row)
    End Sub

    ''' <summary>Clicks Update, confirms the save and, when the record exists, answers the dialog with the given choice.</summary>
    Private Shared Sub Update(ByVal summary As ucInventoryEditor, Optional ByVal choice As String = Nothing)
        ' The handler for the save confirmation queues the merge dialog's handler before it
        ' answers Yes, so that handler is already waiting when the dialog opens during the same
        ' click. With choice Nothing no second handler is queued, which suits rows whose set and
        ' age have no record yet.
        WhenModalOpens(Sub(box)
                           If choice IsNot Nothing Then WhenModalOpens(Sub(f)
                                                                           Find(Of RadioButton)(f, choice).Checked = True
                                                                           Click(f, "btnOK")
                                                                       End Sub)
                           Answer(box, DialogResult.Yes)
                       End Sub)
        ' The click comes last because the handlers must be registered before the modal box opens
        ' and blocks.
        Click(summary, "btnUpdate")
    End Sub

    ''' <summary>
    ''' Rows(0) throws on an empty result, so a missing record fails the test with an exception
    ''' rather than an assertion. When several records share the set and age, only the first one is
    ''' read.
    ''' </summary>
    Private Function Area(ByVal setName As String, ByVal age As Integer) As Double
        Return CDbl(Query("SELECT i.Area FROM tblInventory i INNER JOIN tblClassifierSets s ON s.ClassifierSetID = i.ClassifierSetID WHERE s.Name = '" & setName & "' AND i.Age = " & age).Rows(0)(0))
    End Function

    <Test()> Public Sub UpdateAddsMergesAndReplacesInventoryAndTheChartFollows()
        Dim editor As New ctrInventoyEditor
        Host(editor)
        Find(Of RadioButton)(editor, "rdiSummary").Checked = True
        Dim summary = Find(Of ucInventoryEditor)(editor, "ucInventoryEditor")
        Dim grid As DataTable = summary.ds.Tables("qryInventoryEditor")
        ' The grid holds the two fixture records, both Spruce,Forest.
        Assert.AreEqual(2, grid.Rows.Count)
        Assert.AreEqual("Spruce", grid.Rows(0)("Species"))

        AddRow(grid, "Pine", 40, 20)
        Update(summary)
        ' Pine,Forest does not exist yet, so saving creates that set and a record holding the
        ' row's 20 ha.
        Assert.AreEqual(20.0, Area("Pine,Forest", 40))
        ' The new set is linked to value 102, the fixture's Pine species.
        Assert.AreEqual(1, Query("SELECT * FROM tblClassifierSetValues WHERE ClassifierSetID = (SELECT ClassifierSetID FROM tblClassifierSets WHERE Name = 'Pine,Forest') AND ClassifierValueID = 102").Rows.Count)

        AddRow(summary.ds.Tables("qryInventoryEditor"), "Spruce", 30, 10)
        ' The row has the same set and age as record 1 (100 ha), so adding area gives 100 + 10 =
        ' 110.
        Update(summary, "RadioAddArea")
        Assert.AreEqual(110.0, Area("Spruce,Forest", 30))

        AddRow(summary.ds.Tables("qryInventoryEditor"), "Spruce", 30, 7)
        ' Replacing drops the 110 and keeps only this row's 7.
        Update(summary, "RadioReplace")
        Assert.AreEqual(7.0, Area("Spruce,Forest", 30))
        ' Merges create no new records, so Spruce at 30, Spruce at 60 and Pine at 40 remain.
        Assert.AreEqual(3, Query("SELECT * FROM tblInventory").Rows.Count)
        ' After Update the grid also has three rows, not one for each row typed.
        Assert.AreEqual(3, summary.ds.Tables("qryInventoryEditor").Rows.Count)

        Dim chart = Find(Of SoftwareFX.ChartFX.Chart)(editor, "chart")
        Dim byAge = DirectCast(chart.DataSource, DataTable)
        ' Column 1 of the chart's table holds the area: 20 for Pine at age 40, and the replaced 7
        ' for Spruce at age 30.
        Assert.AreEqual(20.0, CDbl(byAge.Select("Age = 40")(0)(1)))
        Assert.AreEqual(7.0, CDbl(byAge.Select("Age = 30")(0)(1)))
    End Sub

    ''' <summary>
    ''' Record 3 has the same set and age (60) as record 2. Record 1 is then edited to age 60 as
    ''' well, so the edited row meets two existing records.
    ''' </summary>
    <Test()> Public Sub AModifiedRowWhoseMergeFailsIsKept()
        Execute("INSERT INTO tblInventory (InventoryID, SPUID, ClassifierSetID, Age, Area, LandClass, PolygonID) VALUES (3, 1, 1, 60, 5, 0, 1)")
        Dim summary As New ucInventoryEditor
        Host(summary)
        ' This changes record 1's age from 30 to 60 in the grid only.
        summary.ds.Tables("qryInventoryEditor").Select("InventoryID = 1")(0)("Age") = 60
        ' Four modals open in order: the save confirmation (Yes), the merge dialog (Replace, then
        ' OK), and two message boxes (OK each). Each handler queues the next one before it closes
        ' its own form.
        WhenModalOpens(Sub(box)
                           WhenModalOpens(Sub(f)
                                              WhenModalOpens(Sub(m)
                                                                 WhenModalOpens(Sub(m2) Answer(m2, DialogResult.OK))
                                                                 Answer(m, DialogResult.OK)
                                                             End Sub)
                                              Find(Of RadioButton)(f, "RadioReplace").Checked = True
                                              Click(f, "btnOK")
                                          End Sub)
                           Answer(box, DialogResult.Yes)
                       End Sub)
        Click(summary, "btnUpdate")
        ' The edited record is still in the file after its merge fails.
        Assert.AreEqual(1, Query("SELECT * FROM tblInventory WHERE InventoryID = 1").Rows.Count)
    End Sub

    <Test()> Public Sub RecordsAddedHereAreForestLandThatInventoryGroupsMatchByAge()
        Dim editor As New ctrInventoyEditor
        Host(editor)
        Find(Of RadioButton)(editor, "rdiSummary").Checked = True
        Dim summary = Find(Of ucInventoryEditor)(editor, "ucInventoryEditor")
        AddRow(summary.ds.Tables("qryInventoryEditor"), "Pine", 40, 20)
        AddRow(summary.ds.Tables("qryInventoryEditor"), "Pine", 45, 5)
        Update(summary)
        ' Records 1 and 2 come from the fixture, so the records with higher IDs are the two rows
        ' typed here, saved with land class 0 and delay 0.
        Assert.AreEqual(2, Query("SELECT * FROM tblInventory WHERE InventoryID > 2 AND LandClass = 0 AND Delay = 0").Rows.Count)

        Dim groups As New InventoryDefinitions.FrmInventoryGroup
        Host(groups)
        Dim found As Integer = -1
        ' The ages are now 30, 40, 45 and 60. Only 60 falls outside the range above 10 and below
        ' 50, so three matches are expected.
        WhenModalOpens(Sub(f)
                           Find(Of RadioButton)(f, "RadioButtonAgeRange").Checked = True
                           Find(Of TextBox)(f, "TextBoxAgeGreaterThan").Text = "10"
                           Find(Of TextBox)(f, "TextBoxAgeLessThan").Text = "50"
                           Click(f, "ButtonUpdateMatches")
                           Dim matches = Find(Of ListBox)(f, "ListBoxMatches")
                           ' The match list is polled for up to 20 seconds. If it never fills,
                           ' found takes the list's count of 0; found stays -1 only if the dialog
                           ' never opened.
                           WaitFor(Function() matches.Items.Count > 0)
                           found = matches.Items.Count
                           ' Closing the form ends its modal loop, so the click on btnSaveDT can
                           ' return.
                           f.Close()
                       End Sub)
        Click(groups, "btnSaveDT")
        Assert.AreEqual(3, found)
    End Sub

    <Test()> Public Sub TheChartReplacesTheNoDataMessageOnceInventoryIsAdded()
        ' With no inventory the graph cannot be drawn, so the failure label shows as soon as the
        ' editor loads.
        Execute("DELETE FROM tblInventory")
        Dim editor As New ctrInventoyEditor
        Host(editor)
        Dim failed = Find(Of Label)(editor, "lblFailedToGraph")
        Assert.IsTrue(failed.Visible)
        Find(Of RadioButton)(editor, "rdiSummary").Checked = True
        Dim summary = Find(Of ucInventoryEditor)(editor, "ucInventoryEditor")
        AddRow(summary.ds.Tables("qryInventoryEditor"), "Pine", 40, 20)
        Update(summary)
        Find(Of RadioButton)(editor, "rdiGraph").Checked = True
        ' This lets the editor handle the switch to the graph view before visibility is checked.
        Application.DoEvents()
        Assert.IsFalse(failed.Visible)
        Assert.IsTrue(Find(Of SoftwareFX.ChartFX.Chart)(editor, "chart").Visible)
    End Sub

    <Test()> Public Sub AssignDomPoolValuesWritesStandAttributesForEachInventoryRecord()
        ' These rows add a pre-type classifier whose value 4 (Grassland) belongs to set 1. They
        ' also add default soil and biomass values for admin boundary 1, eco boundary 1 and
        ' pre-type 4, the boundaries of SPU 1.
        Execute("INSERT INTO tblClassifiers (ClassifierID, Name, RepdOrderDist, RepdOrderInd, RepdOrderSVOs) VALUES (3, 'Pre-type', 3, 3, 3)",
                "INSERT INTO tblClassifierValues (ClassifierID, ClassifierValueID, Description, Name) VALUES (3, 4, 'Grassland', 'Grassland')",
                "INSERT INTO tblClassifierSetValues (ClassifierID, ClassifierSetID, ClassifierValueID) VALUES (3, 1, 4)",
                "INSERT INTO tblSVLAttributesDefaultAfforestation (AdminBoundaryID, EcoBoundaryID, PreTypeID, TotalSoilPoolCarbon, VFSoilPoolC_AG, VFSoilPoolC_BG, MSoilPoolC, MerchantableBiomassCarbon) VALUES (1, 1, 4, 80, 5, 7, 30, 2)")
        Dim summary As New ucInventoryEditor
        Host(summary)
        Click(summary, "Button1")
        Dim attributes = Query("SELECT SVOID, SVOArea, TotalSoilPoolCarbon, VFSoilPoolC_BG FROM tblSVLAttributes ORDER BY SVOID")
        ' There are two attribute rows, one for each inventory record. Ordered by SVOID, the
        ' second has 50 ha, fixture record 2's area, and the first takes 80 and 7 from the
        ' defaults row.
        Assert.AreEqual(2, attributes.Rows.Count)
        Assert.AreEqual(50.0, CDbl(attributes.Rows(1)("SVOArea")))
        Assert.AreEqual(80.0, CDbl(attributes.Rows(0)("TotalSoilPoolCarbon")))
        Assert.AreEqual(7.0, CDbl(attributes.Rows(0)("VFSoilPoolC_BG")))
        Dim bySpecies = Query("SELECT SpeciesTypeID, MerchantableBiomassCarbon FROM tblSVLBySpeciesType WHERE SVOID = 1 ORDER BY SpeciesTypeID")
        Assert.AreEqual(2, bySpecies.Rows.Count)
        ' The value 2 is the defaults row's MerchantableBiomassCarbon.
        Assert.AreEqual(2.0, CDbl(bySpecies.Rows(1)("MerchantableBiomassCarbon")))
    End Sub
End Class
