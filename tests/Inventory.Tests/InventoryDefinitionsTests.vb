' The inventory-definition editors on a project input DB, as the toolbox opens them.
Imports NUnit.Framework
Imports InventoryDefinitions

''' <summary>
''' Tests drive each editor through InventoryFixture's helpers and check the outcome with SQL
''' queries against the fixture's input DB.
''' </summary>
<TestFixture()> Public Class InventoryDefinitionsTests
    Inherits InventoryFixture

    <Test()> Public Sub AddClassifierWithValuesThenEditAValue()
        Dim editor As New frmClassifiers
        Host(editor)
        ' The dialog handler is registered before the click that opens the dialog, because a modal
        ' dialog keeps Click from returning until it closes.
        WhenModalOpens(Sub(f)
                           Find(Of TextBox)(f, "txtNewClassifier").Text = "Region"
                           ' The new-values grid is bound to a DataTable, so rows added to the
                           ' table are the ones Save writes.
                           Dim newValues = DirectCast(Find(Of DataGrid)(f, "dgClassifierValues").DataSource, DataTable)
                           newValues.Rows.Add("North", "Northern region")
                           newValues.Rows.Add("South", "Southern region")
                           ' The OK answer is queued before Save, so the message box Save raises
                           ' does not wait for input.
                           AnswerMessageBox(DialogResult.OK)
                           Click(f, "btnSave")
                           Click(f, "btnClose")
                       End Sub)
        Click(editor, "btnAdd")
        ' The new classifier is expected to get ID 3.
        Assert.AreEqual("Region", Query("SELECT Name FROM tblClassifiers WHERE ClassifierID = 3").Rows(0)(0))
        Dim values = Query("SELECT ClassifierValueID, Name FROM tblClassifierValues WHERE ClassifierID = 3 ORDER BY ClassifierValueID")
        Assert.AreEqual(2, values.Rows.Count)
        ' Values are numbered from 101 in the order they were added: North gets 101 and South gets
        ' 102.
        Assert.AreEqual(101, CInt(values.Rows(0)(0)))
        Assert.AreEqual("South", values.Rows(1)(1))

        ' SelectedValue matches list values by Equals, and a boxed Integer 3 does not equal a
        ' Short 3. That is why the ID is passed as CShort.
        Find(Of ListBox)(editor, "lstClassifier").SelectedValue = CShort(3)
        Click(editor, "btnEdit")
        Dim grid = Find(Of DataGrid)(editor, "dgClassifierValues")
        ' Row 0 of the view is North, with ID 101.
        Dim north As DataRowView = DirectCast(grid.DataSource, DataView)(0)
        north("Name") = "Northeast"
        ' EndEdit commits the change to the view so that Save sees it.
        north.EndEdit()
        Click(editor, "btnSave")
        Assert.AreEqual("Northeast", Query("SELECT Name FROM tblClassifierValues WHERE ClassifierID = 3 AND ClassifierValueID = 101").Rows(0)(0))

        Find(Of ListBox)(editor, "lstClassifier").SelectedValue = CShort(3)
        ' Delete needs a Yes confirmation. It must remove the classifier's values along with the
        ' classifier.
        AnswerMessageBox(DialogResult.Yes)
        Click(editor, "btnDelete")
        Assert.AreEqual(0, Query("SELECT * FROM tblClassifiers WHERE ClassifierID = 3").Rows.Count)
        Assert.AreEqual(0, Query("SELECT * FROM tblClassifierValues WHERE ClassifierID = 3").Rows.Count)
    End Sub

    <Test()> Public Sub AddSpeciesTypesFromArchiveDefaultsThenDeleteOne()
        Dim editor As frmSpeciesType = AddDefaultSpecies("Spruce", "Aspen")
        ' IDs above 2 are the species this test added. Sorting by name puts Aspen before Spruce.
        Dim added = Query("SELECT SpeciesTypeID, SpeciesTypeName, Softwood, DefaultSpeciesTypeID FROM tblSpeciesType WHERE SpeciesTypeID > 2 ORDER BY SpeciesTypeName")
        Assert.AreEqual(2, added.Rows.Count)
        Assert.AreEqual("Aspen", added.Rows(0)("SpeciesTypeName"))
        ' The Softwood flag comes from the archive defaults: false for Aspen and true for Spruce.
        Assert.IsFalse(CBool(added.Rows(0)("Softwood")))
        Assert.AreEqual("Spruce", added.Rows(1)("SpeciesTypeName"))
        Assert.IsTrue(CBool(added.Rows(1)("Softwood")))
        Dim grid = Find(Of DataGrid)(editor, "dgSpecies")
        Assert.AreEqual(2, DirectCast(grid.DataSource, DataView).Count)
        ' The grid must accept moving to its second row and keep it.
        grid.CurrentRowIndex = 1
        Assert.AreEqual(1, grid.CurrentRowIndex)

        Click(editor, "btnEdit")
        ' Aspen, at row 0, is deleted in Edit mode. Save must then leave one added species in the
        ' table.
        DirectCast(grid.DataSource, DataView).Delete(0)
        Click(editor, "btnSave")
        Assert.AreEqual(1, Query("SELECT * FROM tblSpeciesType WHERE SpeciesTypeID > 2").Rows.Count)
    End Sub

    <Test()> Public Sub SoftwoodSpeciesShowTickedWhenTheEditorOpens()
        AddDefaultSpecies("Spruce", "Pine")
        Host(New frmSpeciesType)
        ' The editor object is not kept here, so its grid is found on the last form opened.
        Dim grid = Find(Of DataGrid)(Application.OpenForms(Application.OpenForms.Count - 1), "dgSpecies")
        Dim drawn As New Bitmap(grid.Width, grid.Height)
        ' This renders the grid as it draws on screen, so the tick boxes can be compared by
        ' pixels.
        grid.DrawToBitmap(drawn, New Rectangle(0, 0, grid.Width, grid.Height))
        ' Spruce and Pine are both softwood, so the first column's cells in rows 0 and 1 must draw
        ' the same number of dark pixels.
        Assert.AreEqual(DarkPixels(drawn, grid.GetCellBounds(1, 0)), DarkPixels(drawn, grid.GetCellBounds(0, 0)), "both boxes ticked")
    End Sub

    <Test()> Public Sub CancelAfterEditLeavesTheSpeciesInTheGrid()
        ' Two species are inserted directly with SQL, bypassing the Add dialog.
        Execute("INSERT INTO tblSpeciesType (SpeciesTypeID, SpeciesTypeName, Softwood, DefaultSpeciesTypeID) VALUES (3, 'Spruce', 1, 3)",
                "INSERT INTO tblSpeciesType (SpeciesTypeID, SpeciesTypeName, Softwood, DefaultSpeciesTypeID) VALUES (4, 'Aspen', 0, 5)")
        Dim editor As New frmSpeciesType
        Host(editor)
        Click(editor, "btnEdit")
        Click(editor, "btnCancel")
        ' Cancel straight after Edit must leave both rows in view.
        Assert.AreEqual(2, Find(Of DataGrid)(editor, "dgSpecies").VisibleRowCount)
    End Sub

    <Test()> Public Sub GridFollowsTheUserAfterTheLastSpeciesIsDeletedAndSaved()
        Execute("INSERT INTO tblSpeciesType (SpeciesTypeID, SpeciesTypeName, Softwood, DefaultSpeciesTypeID) VALUES (3, 'Spruce', 1, 3)",
                "INSERT INTO tblSpeciesType (SpeciesTypeID, SpeciesTypeName, Softwood, DefaultSpeciesTypeID) VALUES (4, 'Aspen', 0, 5)",
                "INSERT INTO tblSpeciesType (SpeciesTypeID, SpeciesTypeName, Softwood, DefaultSpeciesTypeID) VALUES (5, 'Pine', 1, 4)")
        Dim editor As New frmSpeciesType
        Host(editor)
        Dim grid = Find(Of DataGrid)(editor, "dgSpecies")
        Click(editor, "btnEdit")
        ' The deleted row is both the current row and the last one. After Save, the grid must
        ' still accept a move to row 0.
        grid.CurrentRowIndex = 2
        DirectCast(grid.DataSource, DataView).Delete(2)
        Click(editor, "btnSave")
        grid.CurrentRowIndex = 0
        Assert.AreEqual(0, grid.CurrentRowIndex)
    End Sub

    ' A species type editor with the named species added from the archive's defaults through its Add dialog.
    Private Shared Function AddDefaultSpecies(ByVal ParamArray names As String()) As frmSpeciesType
        Dim editor As New frmSpeciesType
        Host(editor)
        Dim defaults = Find(Of ListBox)(editor, "lstDefSpecies")
        For i As Integer = 0 To defaults.Items.Count - 1
            ' Each default is selected when its shown text is among the names and cleared
            ' otherwise. Only the named species are therefore added.
            defaults.SetSelected(i, Array.IndexOf(names, defaults.GetItemText(defaults.Items(i))) >= 0)
        Next
        ' Done closes the Add dialog that btnAdd opens.
        WhenModalOpens(Sub(f) Click(f, "btnDone"))
        Click(editor, "btnAdd")
        Return editor
    End Function

    ''' <summary>
    ''' Counts the pixels in the cell whose brightness is below 0.2. The function's own name serves
    ''' as the counter; it starts at 0 and is returned.
    ''' </summary>
    Private Shared Function DarkPixels(ByVal drawn As Bitmap, ByVal cell As Rectangle) As Integer
        For x As Integer = cell.Left To cell.Right - 1
            For y As Integer = cell.Top To cell.Bottom - 1
                If drawn.GetPixel(x, y).GetBrightness() < 0.2 Then DarkPixels += 1
            Next
        Next
    End Function

    <Test()> Public Sub AddDisturbanceTypeFromArchiveDefaultThenDeleteIt()
        Dim editor As New frmDType
        Host(editor)
        ' Selects default disturbance type 2 as the source for the new type.
        Find(Of ListBox)(editor, "lbDTDef").SelectedValue = CShort(2)
        WhenModalOpens(Sub(f)
                           ' The dialog opens with the default's name already filled in.
                           Assert.AreEqual("Clearcut harvesting", Find(Of TextBox)(f, "txtName").Text)
                           Find(Of TextBox)(f, "txtName").Text = "Clearcut"
                           Click(f, "btnAdd")
                       End Sub)
        ' The dialog comes from btnSaveDT. The table is checked only after btnSave.
        Click(editor, "btnSaveDT")
        Click(editor, "btnSave")
        Dim saved = Query("SELECT DistTypeID, DistTypeName, Description, DefaultDistTypeID, IsStandReplacing FROM tblDisturbanceType")
        Assert.AreEqual(1, saved.Rows.Count)
        Assert.AreEqual("Clearcut", saved.Rows(0)("DistTypeName"))
        ' The description, the default ID and the stand-replacing flag are carried over from
        ' default 2. Only the name was changed.
        Assert.AreEqual("Clearcut harvesting with products removed", saved.Rows(0)("Description"))
        Assert.AreEqual(2, CInt(saved.Rows(0)("DefaultDistTypeID")))
        Assert.IsTrue(CBool(saved.Rows(0)("IsStandReplacing")))

        Find(Of DataGrid)(editor, "dgDistType").CurrentRowIndex = 0
        AnswerMessageBox(DialogResult.Yes)
        ' Delete is confirmed with Yes and then saved. Both steps come before the table is checked
        ' for no rows.
        Click(editor, "btnDelete")
        Click(editor, "btnSave")
        Assert.AreEqual(0, Query("SELECT * FROM tblDisturbanceType").Rows.Count)
    End Sub

    <Test()> Public Sub AddBoundariesSpuAndGroupWithArchiveDefaults()
        Dim editor As New ucSpuAdmEco
        Host(editor)
        Dim tabs = Find(Of TabControl)(editor, "tbCtrDetails")
        ' Tab 2 adds admin boundaries from lstDefaultAdmins, and tab 3 later adds eco boundaries.
        ' btnAdd acts on whichever tab is shown.
        tabs.SelectedIndex = 2
        Find(Of ListBox)(editor, "lstDefaultAdmins").SelectedValue = CShort(2)
        WhenModalOpens(Sub(f)
                           Click(f, "btnAddAdm")
                           Click(f, "btnCancelAdm")
                       End Sub)
        Click(editor, "btnAdd")
        tabs.SelectedIndex = 3
        Find(Of ListBox)(editor, "lstDefaultEcos").SelectedValue = CShort(2)
        WhenModalOpens(Sub(f)
                           Click(f, "btnAddEco")
                           Click(f, "btnCloseEco")
                       End Sub)
        Click(editor, "btnAdd")
        ' Each added boundary takes its name from the chosen default, ID 2.
        Assert.AreEqual("Admin Boundary 2", Query("SELECT AdminBoundaryName FROM tblAdminBoundary WHERE DefaultAdminBoundaryID = 2").Rows(0)(0))
        Assert.AreEqual("Eco Boundary 2", Query("SELECT EcoBoundaryName FROM tblEcoBoundary WHERE DefaultEcoBoundaryID = 2").Rows(0)(0))

        ' Tab 1 builds an SPU from the two boundaries just added.
        tabs.SelectedIndex = 1
        Click(editor, "btnAdd")
        Find(Of ComboBox)(editor, "cbAdmin").SelectedValue = CShort(2)
        Find(Of ComboBox)(editor, "cbEco").SelectedValue = CShort(2)
        Click(editor, "btnSave")
        Dim spu = Query("SELECT SPUID, DefaultSPUID FROM tblSPU WHERE AdminBoundaryID = 2 AND EcoBoundaryID = 2")
        Assert.AreEqual(1, spu.Rows.Count)
        ' The SPU for admin 2 and eco 2 is expected to link to default SPU 3.
        Assert.AreEqual(3, CInt(spu.Rows(0)("DefaultSPUID")))

        ' Tab 0 adds an SPU group, which is expected to get ID 2.
        tabs.SelectedIndex = 0
        Click(editor, "btnAdd")
        Find(Of TextBox)(editor, "txtSpuGrpDesc").Text = "SPU group 2"
        Click(editor, "btnSave")
        Assert.AreEqual("SPU group 2", Query("SELECT Description FROM tblSPUGroup WHERE SPUGroupID = 2").Rows(0)(0))

        Dim tree = Find(Of TreeView)(editor, "trvSPUGrp")
        ' Nodes(1) is the group just added, the second node in the tree.
        tree.SelectedNode = tree.Nodes(1)
        Dim available = Find(Of ListBox)(editor, "lstAvaSPUs")
        ' Clearing first keeps earlier selections from being added together with the new SPU.
        available.ClearSelected()
        available.SelectedValue = spu.Rows(0)("SPUID")
        Click(editor, "btnAddDgs")
        Assert.AreEqual(spu.Rows(0)("SPUID"), Query("SELECT SPUID FROM tblSPUGroupLookup WHERE SPUGroupID = 2").Rows(0)(0))
        ' The tree must also show the SPU under the group.
        Assert.AreEqual(1, tree.Nodes(1).Nodes.Count)
    End Sub

    <Test()> Public Sub GroupTabListsStayFilteredAfterADeclinedDelete()
        Dim editor As New ucSpuAdmEco
        Host(editor)
        Dim tree = Find(Of TreeView)(editor, "trvSPUGrp")
        ' Nodes(0) is a group that already holds one SPU.
        tree.SelectedNode = tree.Nodes(0)
        AnswerMessageBox(DialogResult.No)
        Click(editor, "btnDel")
        Assert.AreEqual(1, Find(Of ListBox)(editor, "lstAppSPUs").Items.Count)
        ' After the declined delete, the group's one SPU stays applied and is not offered as
        ' available.
        Assert.AreEqual(0, Find(Of ListBox)(editor, "lstAvaSPUs").Items.Count, "the group's SPU is not offered again")
    End Sub

    <Test()> Public Sub AddForestTypeWithThePicker()
        Dim editor As New FrmForestType
        Host(editor)
        ' The forest-type picker is the first control inside Panel3.
        Dim picker = DirectCast(Find(Of Panel)(editor, "Panel3").Controls(0), ucFTC.clucFTC)
        picker.selFT = "Pine,Forest"
        Click(editor, "btnAdd")
        Dim saved = Query("SELECT ClassifierSetID FROM tblClassifierSets WHERE Name = 'Pine,Forest'")
        Assert.AreEqual(1, saved.Rows.Count)
        Dim values = Query("SELECT ClassifierID, ClassifierValueID FROM tblClassifierSetValues WHERE ClassifierSetID = " & CInt(saved.Rows(0)(0)) & " ORDER BY ClassifierID")
        ' The set stores one value per classifier. Ordered by ClassifierID, these are 102 and then
        ' 101.
        Assert.AreEqual(102, CInt(values.Rows(0)(1)))
        Assert.AreEqual(101, CInt(values.Rows(1)(1)))
        ' The grid lists the new set alongside the one other set, two rows in all.
        Assert.AreEqual(2, DirectCast(Find(Of DataGrid)(editor, "dgClassifierSets").DataSource, DataView).Count)

        AnswerMessageBox(DialogResult.OK)
        ' Adding the same set again must raise exactly one message, answered OK, and must not
        ' write a second row.
        Click(editor, "btnAdd")
        Assert.AreEqual(1, Messages.Count)
        Assert.AreEqual(1, Query("SELECT * FROM tblClassifierSets WHERE Name = 'Pine,Forest'").Rows.Count)
    End Sub

    <Test()> Public Sub AgeClassSeriesFromANonZeroStartHasNoAgeZeroClassAndNumbersFromTheStart()
        Dim ages As New frmAgeClass
        Host(ages)
        ' Start 20, finish 40 and size 10 give two classes, 21-30 and 31-40, and no Age 0 class.
        Find(Of TextBox)(ages, "txtStartAge").Text = "20"
        Find(Of TextBox)(ages, "txtFinishAge").Text = "40"
        Find(Of TextBox)(ages, "txtAgeClassSize").Text = "10"
        Click(ages, "btnAddAgeClassSeries")
        Dim classes = Query("SELECT AgeClassID, AgeClassNo, Description FROM tblAgeClass WHERE AgeClassID > 0 ORDER BY AgeClassID")
        Assert.AreEqual(2, classes.Rows.Count)
        ' Class 21-30 gets AgeClassID 4 and AgeClassNo 3. These are the places it holds in a
        ' size-10 series from 0: Age 0, 1-10, 11-20, 21-30.
        Assert.AreEqual(4, CInt(classes.Rows(0)("AgeClassID")))
        Assert.AreEqual(3, CInt(classes.Rows(0)("AgeClassNo")))
        Assert.AreEqual("Age 21 - 30", classes.Rows(0)("Description"))
        ' There is one lookup row per age from 21 to 40, 20 in all.
        Assert.AreEqual(20, Query("SELECT * FROM tblAgeClassLookup WHERE AgeClassID > 0").Rows.Count)
        Assert.AreEqual(0, Query("SELECT * FROM tblAgeClassLookup WHERE Age < 21").Rows.Count)
    End Sub

    <Test()> Public Sub CreateInventoryGroupByAgeThenDeleteIt()
        Dim editor As New FrmInventoryGroup
        Host(editor)
        WhenModalOpens(Sub(f)
                           ' The search asks for ages between 20 and 50 in land class 0.
                           Find(Of RadioButton)(f, "RadioButtonAgeRange").Checked = True
                           Find(Of TextBox)(f, "TextBoxAgeGreaterThan").Text = "20"
                           Find(Of TextBox)(f, "TextBoxAgeLessThan").Text = "50"
                           Find(Of CheckBox)(f, "CheckBoxSelectLandClasses").Checked = True
                           Find(Of ListBox)(f, "ListBoxLandClass").SelectedValue = 0
                           Click(f, "ButtonUpdateMatches")
                           Dim matches = Find(Of ListBox)(f, "ListBoxMatches")
                           Dim write = Find(Of Button)(f, "ButtonWriteGroup")
                           ' Write Group does nothing until the form's timer has enabled it for the listed
                           ' matches and while the thread that listed them is still ending.
                           WaitFor(Function() matches.Items.Count > 0 AndAlso write.Enabled AndAlso Not DirectCast(Field(f, "Worker"), Threading.Thread).IsAlive)
                           ' Exactly one inventory record matches these criteria.
                           Assert.AreEqual(1, matches.Items.Count)
                           Find(Of TextBox)(f, "TextBoxGroupName").Text = "Young forest"
                           Click(f, "ButtonWriteGroup")
                       End Sub)
        ' Here btnSaveDT opens the group dialog that the handler fills in.
        Click(editor, "btnSaveDT")
        Assert.AreEqual(2, Find(Of DataGrid)(editor, "dgInventoryGroupLookup").TableStyles(0).GridColumnStyles.Count, "the members grid keeps its columns")
        Dim group = Query("SELECT InventoryGroupID, Name FROM tblInventoryGroup")
        Assert.AreEqual(1, group.Rows.Count)
        Assert.AreEqual("Young forest", group.Rows(0)("Name"))
        Dim members = Query("SELECT InventoryID FROM tblInventoryGroupLookup WHERE InventoryGroupID = " & CInt(group.Rows(0)(0)))
        Assert.AreEqual(1, members.Rows.Count)
        ' The one member is inventory record 1.
        Assert.AreEqual(1, CInt(members.Rows(0)(0)))

        AnswerMessageBox(DialogResult.Yes)
        ' Selecting the group fills the members grid with its single member.
        Find(Of ListBox)(editor, "lbInventoryGroup").SelectedIndex = 0
        Assert.AreEqual(1, DirectCast(Find(Of DataGrid)(editor, "dgInventoryGroupLookup").DataSource, DataView).Count)
        Click(editor, "ButtonDeleteGroup")
        Assert.AreEqual(0, Query("SELECT * FROM tblInventoryGroup").Rows.Count)
        Assert.AreEqual(0, Query("SELECT * FROM tblInventoryGroupLookup").Rows.Count)
    End Sub

    <Test()> Public Sub SearchThatEndsAfterTheInventoryGroupDialogIsCancelledEndsQuietly()
        Dim editor As New FrmInventoryGroup
        Host(editor)
        ' The dialog is kept so its search method can be called after the dialog has closed.
        Dim dialog As Form = Nothing
        WhenModalOpens(Sub(f)
                           dialog = f
                           ' Age 1 matches no stand, so the search ends with a message, answered
                           ' OK in advance.
                           Find(Of RadioButton)(f, "RadioButtonAgeSingle").Checked = True
                           Find(Of TextBox)(f, "TextBoxAgeEqualTo").Text = "1"
                           AnswerMessageBox(DialogResult.OK)
                           Click(f, "ButtonUpdateMatches")
                           ' Waits for the search thread to end before pressing Cancel.
                           WaitFor(Function() Not DirectCast(Field(f, "Worker"), Threading.Thread).IsAlive)
                           Click(f, "ButtonCancel")
                       End Sub)
        ' Once this returns, the dialog has been cancelled and closed. The reflective call below
        ' must then run without throwing, and that is all this test checks.
        Click(editor, "btnSaveDT")
        ' The search thread, as it ends when the user cancelled before it did (age 1 matches no stand).
        dialog.GetType().GetMethod("SelectMatchesThread", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dialog, Nothing)
    End Sub

    <Test()> Public Sub MemberDeletedInTheInventoryGroupsGridComesBackOnCancelAndGoesOnSave()
        ' Group 1, "All", holds inventory records 1 and 2.
        Execute("INSERT INTO tblInventoryGroup (InventoryGroupID, Name) VALUES (1, 'All')",
                "INSERT INTO tblInventoryGroupLookup (InventoryGroupID, InventoryID) VALUES (1, 1)",
                "INSERT INTO tblInventoryGroupLookup (InventoryGroupID, InventoryID) VALUES (1, 2)")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        DeleteAMemberCancelThenDeleteItAndSave(New FrmInventoryGroup, "lbInventoryGroup", "dgInventoryGroupLookup")
        ' Only the member deleted on the second attempt is gone.
        Assert.AreEqual(1, Query("SELECT * FROM tblInventoryGroupLookup").Rows.Count)
    End Sub

    ' In Edit mode the members grid deletes the chosen row, as its Delete key does.
    Private Shared Sub DeleteAMemberCancelThenDeleteItAndSave(ByVal editor As Control, ByVal list As String, ByVal gridName As String)
        Host(editor)
        ' Works on the first group in the list.
        Find(Of ListBox)(editor, list).SelectedIndex = 0
        Dim grid = Find(Of DataGrid)(editor, gridName)
        Click(editor, "btnEdit")
        ' Row 1 of the view is the group's second member.
        DirectCast(grid.DataSource, DataView).Delete(1)
        Click(editor, "btnCancel")
        Assert.AreEqual(2, grid.VisibleRowCount, "Cancel brings the member back into the grid")
        ' Delete the same member again, this time followed by Save.
        Click(editor, "btnEdit")
        DirectCast(grid.DataSource, DataView).Delete(1)
        Click(editor, "btnSave")
    End Sub

    <Test()> Public Sub InventoryNamedBeforeAClassifierWasAddedMatchesTheWildcard()
        ' Classifier 3, with one value, is added after the inventory records were named.
        Execute("INSERT INTO tblClassifiers (ClassifierID, Name, RepdOrderDist, RepdOrderInd, RepdOrderSVOs) VALUES (3, 'Region', 3, 3, 3)",
                "INSERT INTO tblClassifierValues (ClassifierID, ClassifierValueID, Description, Name) VALUES (3, 101, 'North', 'North')")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        Dim editor As New FrmInventoryGroup
        Host(editor)
        ' Starting at -1 makes the assertion fail if the dialog handler never runs.
        Dim found As Integer = -1
        WhenModalOpens(Sub(f)
                           ' No criteria are set before the search starts.
                           Click(f, "ButtonUpdateMatches")
                           Dim matches = Find(Of ListBox)(f, "ListBoxMatches")
                           WaitFor(Function() matches.Items.Count > 0)
                           found = matches.Items.Count
                           f.Close()
                       End Sub)
        Click(editor, "btnSaveDT")
        ' Both inventory records must match even though their names predate classifier 3.
        Assert.AreEqual(2, found)
    End Sub

    <Test()> Public Sub GroupGrowthCurvesFoundByForestTypeThenDeleteTheGroup()
        ' Set 2, 'Pine,Forest', has a growth curve. GC 1 uses set 1 and GC 2 uses set 2.
        Execute("INSERT INTO tblClassifierSets (ClassifierSetID, HasGrowthCurve, Name) VALUES (2, 1, 'Pine,Forest')",
                "INSERT INTO tblGC (GCID, ClassifierSetID, Name) VALUES (1, 1, 'Spruce curve')",
                "INSERT INTO tblGC (GCID, ClassifierSetID, Name) VALUES (2, 2, 'Pine curve')")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        Dim editor As New FrmGCGroup
        Host(editor)
        WhenModalOpens(Sub(f)
                           Application.DoEvents()
                           ' "Spruce,?" must match set 1 only, not 'Pine,Forest'.
                           DirectCast(Find(Of Panel)(f, "PanelClassifierSelector").Controls(0), ucFTC.clucFTC).selFT = "Spruce,?"
                           Click(f, "ButtonFindMatches")
                           Dim matches = Find(Of ListBox)(f, "ListBoxMatches")
                           ' The form's timer enables Write Group once matches are listed.
                           WaitFor(Function() matches.Items.Count > 0 AndAlso Find(Of Button)(f, "ButtonWriteGroup").Enabled)
                           ' A match is listed as its set ID followed by its name in quotes.
                           Assert.AreEqual("ID: 1, 'Spruce,Forest'", matches.Items(0))
                           Assert.AreEqual(1, matches.Items.Count)
                           Find(Of TextBox)(f, "TextBoxGroupName").Text = "Spruce curves"
                           Application.DoEvents()
                           Click(f, "ButtonWriteGroup")
                       End Sub)
        Click(editor, "btnAddNewGCGroup")
        Dim group = Query("SELECT GCGroupID, GCGroupName FROM tblGCGroup")
        Assert.AreEqual("Spruce curves", group.Rows(0)("GCGroupName"))
        ' The group's one member is GC 1, the Spruce curve.
        Assert.AreEqual(1, CInt(Query("SELECT GCID FROM tblGCGroupLookup WHERE GCGroupID = " & CInt(group.Rows(0)(0))).Rows(0)(0)))

        Find(Of ListBox)(editor, "lbGCGroup").SelectedIndex = 0
        AnswerMessageBox(DialogResult.Yes)
        ' Confirmed with Yes, the delete removes the group and all of its lookup rows.
        Click(editor, "ButtonDeleteGroup")
        Assert.AreEqual(0, Query("SELECT * FROM tblGCGroup").Rows.Count)
        Assert.AreEqual(0, Query("SELECT * FROM tblGCGroupLookup").Rows.Count)
    End Sub

    <Test()> Public Sub SearchThatEndsAfterTheGCGroupDialogIsCancelledEndsQuietly()
        Dim editor As New FrmGCGroup
        Host(editor)
        Dim dialog As Form = Nothing
        ' The dialog is cancelled straight away, before any search has run.
        WhenModalOpens(Sub(f)
                           dialog = f
                           Click(f, "ButtonCancel")
                       End Sub)
        ' After this click the dialog is closed. The search method invoked next must still end
        ' without throwing.
        Click(editor, "btnAddNewGCGroup")
        ' The search thread, as it ends when the user cancelled before it did.
        dialog.GetType().GetMethod("SelectMatchesThread", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dialog, Nothing)
    End Sub

    <Test()> Public Sub DeleteInTheMembersGridRemovesOnlyTheChosenCurve()
        ' Group 1 holds GCs 1 and 2.
        Execute("INSERT INTO tblGC (GCID, ClassifierSetID, Name) VALUES (1, 1, 'Spruce curve')",
                "INSERT INTO tblGC (GCID, ClassifierSetID, Name) VALUES (2, 1, 'Spruce curve 2')",
                "INSERT INTO tblGCGroup (GCGroupID, GCGroupName) VALUES (1, 'Spruce curves')",
                "INSERT INTO tblGCGroupLookup (GCGroupID, GCID) VALUES (1, 1)",
                "INSERT INTO tblGCGroupLookup (GCGroupID, GCID) VALUES (1, 2)")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        Dim editor As New FrmGCGroup
        Host(editor)
        Find(Of ListBox)(editor, "lbGCGroup").SelectedIndex = 0
        ' Row 1 is GC 2, the member to remove.
        Find(Of DataGrid)(editor, "dgGCGroupLookup").CurrentRowIndex = 1
        AnswerMessageBox(DialogResult.Yes)
        Click(editor, "btnDelete")
        ' The group remains, and only GC 2's lookup row is gone.
        Assert.AreEqual(1, Query("SELECT * FROM tblGCGroup").Rows.Count)
        Dim members = Query("SELECT GCID FROM tblGCGroupLookup")
        Assert.AreEqual(1, members.Rows.Count)
        Assert.AreEqual(1, CInt(members.Rows(0)(0)))
    End Sub

    <Test()> Public Sub MemberDeletedInTheGCGroupsGridComesBackOnCancelAndGoesOnSave()
        Execute("INSERT INTO tblGC (GCID, ClassifierSetID, Name) VALUES (1, 1, 'Spruce curve')",
                "INSERT INTO tblGC (GCID, ClassifierSetID, Name) VALUES (2, 1, 'Spruce curve 2')",
                "INSERT INTO tblGCGroup (GCGroupID, GCGroupName) VALUES (1, 'Spruce curves')",
                "INSERT INTO tblGCGroupLookup (GCGroupID, GCID) VALUES (1, 1)",
                "INSERT INTO tblGCGroupLookup (GCGroupID, GCID) VALUES (1, 2)")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        DeleteAMemberCancelThenDeleteItAndSave(New FrmGCGroup, "lbGCGroup", "dgGCGroupLookup")
        Assert.AreEqual(1, Query("SELECT * FROM tblGCGroupLookup").Rows.Count)
    End Sub

    <Test()> Public Sub ShowAllEditorsThenBuildRenameAndDeleteAnAgeClassSeries()
        ' All eight editors are hosted together before any of them is used.
        Dim editors As Control() = {New frmAgeClass, New frmClassifiers, New frmSpeciesType, New frmDType, New ucSpuAdmEco, New FrmForestType, New FrmInventoryGroup, New FrmGCGroup}
        For Each editor As Control In editors
            Host(editor)
        Next
        Dim ages = DirectCast(editors(0), frmAgeClass)
        ' Start 0, finish 12 and size 5 give Age 0, 1-5, 6-10 and 11-15. The last class runs past
        ' 12 to a full width of 5.
        Find(Of TextBox)(ages, "txtStartAge").Text = "0"
        Find(Of TextBox)(ages, "txtFinishAge").Text = "12"
        Find(Of TextBox)(ages, "txtAgeClassSize").Text = "5"
        Click(ages, "btnAddAgeClassSeries")
        Dim classes = Query("SELECT AgeClassID, AgeClassNo, Description, StartingAge, EndingAge FROM tblAgeClass WHERE AgeClassID > 0 ORDER BY AgeClassID")
        Assert.AreEqual(4, classes.Rows.Count)
        Assert.AreEqual("Age 0", classes.Rows(0)("Description"))
        Assert.AreEqual("Age 11 - 15", classes.Rows(3)("Description"))
        Assert.AreEqual(15, CInt(classes.Rows(3)("EndingAge")))
        ' Lookup rows cover ages 0 to 15, 16 in all, and age 11 falls in class 4.
        Assert.AreEqual(16, Query("SELECT * FROM tblAgeClassLookup WHERE AgeClassID > 0").Rows.Count)
        Assert.AreEqual(4, CInt(Query("SELECT AgeClassID FROM tblAgeClassLookup WHERE Age = 11").Rows(0)(0)))
        Assert.IsFalse(Find(Of GroupBox)(ages, "GroupBox1").Visible)

        Dim list = Find(Of ListBox)(ages, "lstExistingAgeClasses")
        ' Class 2 is 1-5, which is renamed to Young.
        list.SelectedValue = CShort(2)
        Find(Of TextBox)(ages, "txtACDescription").Text = "Young"
        Click(ages, "btnSave")
        Assert.AreEqual("Young", Query("SELECT Description FROM tblAgeClass WHERE AgeClassID = 2").Rows(0)(0))

        AnswerMessageBox(DialogResult.Yes)
        ' One confirmed delete removes every class above 0 along with its lookups, and the list
        ' empties.
        Click(ages, "btnDeleteAgeClass")
        Assert.AreEqual(0, Query("SELECT * FROM tblAgeClass WHERE AgeClassID > 0").Rows.Count)
        Assert.AreEqual(0, Query("SELECT * FROM tblAgeClassLookup WHERE AgeClassID > 0").Rows.Count)
        Assert.AreEqual(0, list.Items.Count)

        ' Rebuilding 0 to 20 in steps of 10 gives Age 0, 1-10 and 11-20, with IDs starting from 1
        ' again, so age 20 falls in class 3.
        Find(Of TextBox)(ages, "txtStartAge").Text = "0"
        Find(Of TextBox)(ages, "txtFinishAge").Text = "20"
        Find(Of TextBox)(ages, "txtAgeClassSize").Text = "10"
        Click(ages, "btnAddAgeClassSeries")
        Assert.AreEqual(3, Query("SELECT * FROM tblAgeClass WHERE AgeClassID > 0").Rows.Count)
        Assert.AreEqual(3, CInt(Query("SELECT AgeClassID FROM tblAgeClassLookup WHERE Age = 20").Rows(0)(0)))
    End Sub
End Class
