' Disturbance matrices found, edited (grid and list), copied and associated, in the project and in the archive defaults.
Imports NUnit.Framework
Imports GeneratedDataset

''' <summary>
''' Drives the disturbance matrix editors through their own forms and controls, then checks the
''' results by querying the project or archive database copies that the fixture prepares. Before
''' each test, AddMatrix seeds two disturbance types (fire and harvest) and one SPU group with a
''' fire scenario. It also seeds a matrix named Clearcut with no values, and a 25-row matrix named
''' Stand-replacing fire that is associated with fire. The helpers chain: SearchAll runs a search
''' and selects a name, OpenFromSearch turns the search's edit click into a hosted ctrDMListGrid,
''' and GridOfMatrix combines them to return the grid view at a fixed window size. Modal dialogs are
''' answered ahead of time through WhenOpen or the message box answerers, so the clicks that open
''' them can return.
''' </summary>
<TestFixture>
Public Class MatrixTests
    Inherits ProjectFixture

    ''' <summary>
    ''' Set by AddMatrix, where each AddRow call fills its first argument with the new row's ID, and
    ''' read by the tests afterwards.
    ''' </summary>
    Private fire As Short
    Private matrix As Short

    <SetUp>
    Public Sub AddMatrix()
        ' Locals for rows only the setup needs; the tests look harvest and the scenario up again,
        ' by name or as the first table row.
        Dim harvest As Short, group As Short, scenario As Integer, other As Short
        DisturbanceTypeForm.AddRow(fire, "Fire", True, "fire", 1, True, False, 0, False, True, True)
        DisturbanceTypeForm.AddRow(harvest, "Harvest", True, "harvest", 2, True, False, 0, False, True, True)
        SPUGroupForm.AddRow(group, "Boreal", True, True)
        SPUGroupDMScenarioForm.AddRow(scenario, "Boreal fire", "", fire, group, True, True)
        DMForm.AddRow(other, "Clearcut", "", 2, True, True)
        DMForm.AddRow(matrix, "Stand-replacing fire", "", 2, True, True)
        ' Row r gets proportion 1 in column r, so row 1 column 1 starts at 1.0, which the
        ' refused-save tests compare against, and the copy test expects row 25 still on the
        ' diagonal.
        For r As Byte = 1 To 25
            DMValuesLookupForm.AddRow(matrix, r, r, 1, False, False)
        Next
        ' Writes the staged value rows to the project database, so both the editors and the SQL
        ' queries in the tests see them.
        DMValuesLookupForm.GetInstance.UpdateDataSet()
        DMAssociationForm.AddRow(matrix, fire, scenario, 1, "Fire", "", True, True)
    End Sub

    ''' <summary>
    ''' Captures the editor that the search raises through EventEditDistMatrixClicked when btnEdit
    ''' is clicked. It then closes the search and parents the editor in a new, shown form so that
    ''' its child views get created and laid out. The search must already have a matrix selected for
    ''' the event to carry one.
    ''' </summary>
    Private Function OpenFromSearch(ByVal search As DMEditor.frmDMSearch) As DMEditor.ctrDMListGrid
        Dim opened As DMEditor.ctrDMListGrid = Nothing
        ' The lambda assigns the local, so the handler must run during the Click below for a value
        ' to be returned.
        AddHandler search.EventEditDistMatrixClicked, Sub(editor As DMEditor.ctrDMListGrid) opened = editor
        Click(search, "btnEdit")
        search.Close()
        Dim host As New Form
        host.Controls.Add(opened)
        host.Show()
        Return opened
    End Function

    <Test>
    Public Sub FindAProjectMatrixAndEditItsProportionsAsGridAndAsList()
        Dim search As New DMEditor.frmDMSearch()
        search.Show()
        ' With chkDistType checked and fire chosen, only matrices associated with fire match, and
        ' the seeded association makes that exactly one.
        CType(Field(search, "chkDistType"), CheckBox).Checked = True
        CType(Field(search, "cbDistType"), ComboBox).SelectedValue = fire
        Click(search, "btnSearch")
        Dim found As ListBox = CType(Field(search, "lstDMs"), ListBox)
        Assert.AreEqual(1, found.Items.Count)
        found.SelectedIndex = 0
        Dim editor As DMEditor.ctrDMListGrid = OpenFromSearch(search)
        Assert.AreEqual(matrix, editor.DistMatrixID)

        ' Row 0 is set to 0.25 in column 0 and 0.75 in column 1, a sum of 1, so the save goes
        ' through. Database row 1 then holds only these two values, with 0.75 at DMColumn 2.
        Dim grid As DMEditor.ucGridView = CType(Field(editor, "dmGridView"), DMEditor.ucGridView)
        Click(grid, "btnEdit")
        grid.distMatrixLookupTable.Rows(0)(0) = "0.25"
        grid.distMatrixLookupTable.Rows(0)(1) = "0.75"
        Click(grid, "btnSave")
        Dim saved As DataTable = Query(ProjectDb, "SELECT DMColumn, Proportion FROM tblDMValuesLookup WHERE DMID = " & matrix & " AND DMRow = 1 ORDER BY DMColumn")
        Assert.AreEqual(2, saved.Rows.Count)
        Assert.AreEqual(0.75F, saved.Rows(1)("Proportion"))

        Dim list As DMEditor.ucListView = CType(Field(editor, "dmListView"), DMEditor.ucListView)
        Dim sources As ListBox = CType(Field(list, "lstSources"), ListBox)
        ' Selecting index 1 and then 0 forces a selection change for the first source even if it
        ' was already selected, so lvValues is reloaded from the values just saved.
        sources.SelectedIndex = 1
        sources.SelectedIndex = 0
        Dim values As ListView = CType(Field(list, "lvValues"), ListView)
        Assert.AreEqual(2, values.Items.Count, "the list shows the first source's sinks saved from the grid")
        values.Items(1).Selected = True
        ' OnAfterLabelEdit is protected, so reflection raises AfterLabelEdit as if the user had
        ' typed 0.5 as the label of item 1. That item is the sink at DMColumn 2, the same cell as
        ' column 1 of grid row 0.
        GetType(ListView).GetMethod("OnAfterLabelEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(values, New Object() {New LabelEditEventArgs(1, "0.5")})
        saved = Query(ProjectDb, "SELECT Proportion FROM tblDMValuesLookup WHERE DMID = " & matrix & " AND DMRow = 1 AND DMColumn = 2")
        Assert.AreEqual(0.5F, saved.Rows(0)(0))
        Assert.AreEqual("0.5", grid.distMatrixLookupTable.Rows(0)(1), "the grid follows the list")
    End Sub

    ''' <summary>
    ''' Runs an unfiltered search and selects the entry whose text equals name exactly;
    ''' FindStringExact gives -1 when there is no match, which leaves nothing selected.
    ''' </summary>
    Private Function SearchAll(ByVal search As DMEditor.frmDMSearch, ByVal name As String) As ListBox
        search.Show()
        Click(search, "btnSearch")
        Dim found As ListBox = CType(Field(search, "lstDMs"), ListBox)
        found.SelectedIndex = found.FindStringExact(name)
        Return found
    End Function

    ''' <summary>
    ''' Opens Stand-replacing fire through the search, fills a 900 by 600 client area with the
    ''' editor and switches to the grid with rbtnGrid, so the pixel tests see a predictable layout.
    ''' </summary>
    Private Function GridOfMatrix() As DMEditor.ucGridView
        Dim search As New DMEditor.frmDMSearch()
        SearchAll(search, "Stand-replacing fire")
        Dim editor As DMEditor.ctrDMListGrid = OpenFromSearch(search)
        editor.Dock = DockStyle.Fill
        editor.FindForm().ClientSize = New Drawing.Size(900, 600)
        CType(Field(editor, "rbtnGrid"), RadioButton).Checked = True
        Return CType(Field(editor, "dmGridView"), DMEditor.ucGridView)
    End Function

    <Test>
    Public Sub TheMatrixGridNamesTheSourcePoolOfEachRowAndShowsItsValues()
        Dim grid As DataGrid = CType(Field(GridOfMatrix(), "dmLookupGrid"), DataGrid)
        ' Painting the form and pumping messages lets the DataGrid lay out its rows before cell
        ' bounds are read.
        grid.FindForm().Refresh()
        Application.DoEvents()
        Dim firstValue As Drawing.Rectangle = grid.GetCellBounds(0, 0)
        Using drawn As New Drawing.Bitmap(grid.Width, grid.Height)
            grid.DrawToBitmap(drawn, New Drawing.Rectangle(0, 0, grid.Width, grid.Height))
            ' Counts the pixels in an area whose red, green and blue are all below 30, taken as
            ' text drawn in a near-black colour.
            Dim dark = Function(area As Drawing.Rectangle) (From x In Enumerable.Range(area.Left, area.Width), y In Enumerable.Range(area.Top, area.Height)
                                                            Let c = drawn.GetPixel(x, y) Where c.R < 30 AndAlso c.G < 30 AndAlso c.B < 30).Count()
            ' The strip from x 20 to the left edge of the first cell, at the first row's height,
            ' is the row header, so dark pixels there mean a name was drawn for row 0.
            Assert.Greater(dark(Drawing.Rectangle.FromLTRB(20, firstValue.Top, firstValue.Left, firstValue.Bottom)), 0, "the row header holds the source pool name")
            Assert.Greater(dark(firstValue), 0, "the row's value is in view")
        End Using
    End Sub

    <Test>
    Public Sub TheMatrixGridNamesNoRowBelowItsLast()
        Dim grid As DataGrid = CType(Field(GridOfMatrix(), "dmLookupGrid"), DataGrid)
        ' A 900 by 900 client area leaves empty space under the last row for the check below.
        grid.FindForm().ClientSize = New Drawing.Size(900, 900)
        grid.FindForm().Refresh()
        Application.DoEvents()
        ' The row count comes from the grid's currency manager for its data source and member, so
        ' last is the bottom data row.
        Dim last As Drawing.Rectangle = grid.GetCellBounds(grid.BindingContext(grid.DataSource, grid.DataMember).Count - 1, 0)
        ' Checks the header strip from x 20 to the first column, starting one pixel under the last
        ' row and two row heights tall. For example, with 20-pixel rows and the last bottom at
        ' 500, it covers y 501 to 539.
        Dim below As Drawing.Rectangle = Drawing.Rectangle.FromLTRB(20, last.Bottom + 1, last.Left, last.Bottom + 2 * last.Height)
        ' Guards the pixel scan: a strip reaching past the grid bottom would make GetPixel read
        ' outside the bitmap.
        Assert.Less(below.Bottom, grid.Height, "the grid has room below its last row")
        Using drawn As New Drawing.Bitmap(grid.Width, grid.Height)
            grid.DrawToBitmap(drawn, New Drawing.Rectangle(0, 0, grid.Width, grid.Height))
            Assert.AreEqual(0, (From x In Enumerable.Range(below.Left, below.Width), y In Enumerable.Range(below.Top, below.Height)
                                Let c = drawn.GetPixel(x, y) Where c.R < 30 AndAlso c.G < 30 AndAlso c.B < 30).Count(), "each pool name stays on its own row")
        End Using
    End Sub

    <Test>
    Public Sub RowsNotAddingUpTo1AskToGoBackAndYesKeepsThemUnsaved()
        Dim grid As DMEditor.ucGridView = GridOfMatrix()
        Click(grid, "btnEdit")
        ' Row 0 held 1.0 only in column 0, so setting it to 0.5 leaves a row sum of 0.5. The
        ' prepared Yes answers the prompt whose text includes Go back, and the database must still
        ' hold 1.0.
        grid.distMatrixLookupTable.Rows(0)(0) = "0.5"
        AnswerMessageBox(DialogResult.Yes)
        Click(grid, "btnSave")
        StringAssert.Contains("Go back", Messages(Messages.Count - 1))
        Assert.AreEqual(1.0F, Query(ProjectDb, "SELECT Proportion FROM tblDMValuesLookup WHERE DMID = " & matrix & " AND DMRow = 1").Rows(0)(0))
    End Sub

    <Test>
    Public Sub CopyAMatrixUnderANewName()
        Dim search As New DMEditor.frmDMSearch()
        Dim found As ListBox = SearchAll(search, "Stand-replacing fire")
        ' The copy dialog is modal, so its answer is queued before btnCopy opens it. The callback
        ' names the copy and clicks the dialog's own btnCopy, after which the search list selects
        ' the new name.
        WhenOpen(Of DMEditor.CopyDistMatrixForm)(Sub(copy)
                                                     CType(Field(copy, "txtName"), TextBox).Text = "Fire copy"
                                                     Click(copy, "btnCopy")
                                                 End Sub)
        Click(search, "btnCopy")
        Assert.AreEqual("Fire copy", found.Text)
        search.Close()

        ' The copy keeps the structure value 2 that AddMatrix gave its source and gets the
        ' description Copy of. All 25 value rows are duplicated under the new DMID, and the last
        ' row by DMRow still has row equal to column.
        Dim copied As DataTable = Query(ProjectDb, "SELECT DMID, DMStructureID, Description FROM tblDM WHERE Name = 'Fire copy'")
        Assert.AreEqual(1, copied.Rows.Count)
        Assert.AreEqual(2S, copied.Rows(0)("DMStructureID"))
        Assert.AreEqual("Copy of", copied.Rows(0)("Description"))
        Dim values As DataTable = Query(ProjectDb, "SELECT DMRow, DMColumn, Proportion FROM tblDMValuesLookup WHERE DMID = " & CStr(copied.Rows(0)("DMID")) & " ORDER BY DMRow")
        Assert.AreEqual(25, values.Rows.Count)
        Assert.AreEqual(values.Rows(24)("DMRow"), values.Rows(24)("DMColumn"))
    End Sub

    <Test>
    Public Sub MapAnEmptyMatrixToATypeLocationAndOrderFillingItFromTheDefaults()
        Dim harvest As Short = DisturbanceTypeForm.GetIDFromName("Harvest")
        ' Builds a location: an eco boundary, an SPU in it and a lookup putting that SPU into the
        ' seeded group, so the scenario's location has an SPU.
        Dim eco As Short, spu As Integer, group As Short = SPUGroupForm.Table(0).SPUGroupID
        EcoBoundaryForm.AddRow(eco, "Boreal Shield", 1)
        SPUForm.AddRow(spu, 1, 1, eco, 0, True, True, True)
        SPUGroupLookupForm.AddRow(group, spu, True, True)
        Dim location As Integer = SPUGroupDMScenarioForm.Table(0).SPUGroupDMScenarioID
        ' Associates the seeded matrix with harvest at that location first, so the single harvest
        ' row checked later shows that mapping Clearcut replaced it rather than adding one.
        DMAssociationForm.AddRow(matrix, harvest, location, 1, "Harvest", "", True, True)
        ' Clearcut's ID is read back from the dataset table, because AddMatrix kept it only in a
        ' local.
        Dim empty As Short = DMForm.Table.Select("Name = 'Clearcut'")(0)("DMID")

        Dim search As New DMEditor.frmDMSearch()
        SearchAll(search, "Clearcut")
        ' Harvest is chosen so the association made through btnAssociate is for harvest, which the
        ' query on DistTypeID then checks.
        CType(Field(search, "cbDistType"), ComboBox).SelectedValue = harvest
        WhenOpen(Of DMEditor.frmDMAssociation)(Sub(association)
                                                   Dim locations As ListBox = CType(Field(association, "lstLocations"), ListBox)
                                                   ' Setting -1 then 0 forces a selection change for
                                                   ' the first location so its handlers run. The first
                                                   ' order and Clearcut are then picked, and btnMap
                                                   ' saves the pairing before the dialog is cancelled.
                                                   locations.SelectedIndex = -1
                                                   locations.SelectedIndex = 0
                                                   CType(Field(association, "lstOrder"), ListBox).SelectedIndex = 0
                                                   Dim dms As ListBox = CType(Field(association, "lstDms"), ListBox)
                                                   dms.SelectedIndex = dms.FindStringExact("Clearcut")
                                                   Click(association, "btnMap")
                                                   Click(association, "btnCancel")
                                               End Sub)
        Click(search, "btnAssociate")
        search.Close()

        Dim mapped As DataTable = Query(ProjectDb, "SELECT DMID, AnnualOrder FROM tblDMAssociation WHERE DistTypeID = " & harvest)
        Assert.AreEqual(1, mapped.Rows.Count)
        Assert.AreEqual(empty, mapped.Rows(0)("DMID"))
        ' Mapping the empty matrix fills it from the archive: the project's Clearcut values must
        ' match archive matrix 2, ordered by row and column, in count and in the fourth row.
        Dim filled As DataTable = Query(ProjectDb, "SELECT DMRow, DMColumn, Proportion FROM tblDMValuesLookup WHERE DMID = " & empty & " ORDER BY DMRow, DMColumn")
        Dim defaults As DataTable = Query(ArchiveDb, "SELECT DMRow, DMColumn, Proportion FROM tblDMValuesLookup WHERE DMID = 2 ORDER BY DMRow, DMColumn")
        Assert.AreEqual(defaults.Rows.Count, filled.Rows.Count)
        Assert.AreEqual(defaults.Rows(3).ItemArray, filled.Rows(3).ItemArray)
    End Sub

    <Test>
    Public Sub TheAssociationShowsItsOwnMatrixWhenAnotherNameBeginsWithIt()
        Dim harvest As Short = DisturbanceTypeForm.GetIDFromName("Harvest")
        Dim shorter As Short
        ' Stand-replacing is a prefix of Stand-replacing fire, so the dialog opened for it with
        ' harvest must select exactly this shorter name in lstDms and not the longer one.
        DMForm.AddRow(shorter, "Stand-replacing", "", 2, True, True)
        DMAssociationForm.AddRow(shorter, harvest, SPUGroupDMScenarioForm.Table(0).SPUGroupDMScenarioID, 1, "Harvest", "", True, True)
        Dim association As New DMEditor.frmDMAssociation(shorter, harvest)
        association.Show()
        Dim locations As ListBox = CType(Field(association, "lstLocations"), ListBox)
        locations.SelectedIndex = -1
        locations.SelectedIndex = 0
        CType(Field(association, "lstOrder"), ListBox).SelectedIndex = 0
        Assert.AreEqual("Stand-replacing", CType(Field(association, "lstDms"), ListBox).Text)
        association.Close()
    End Sub

    <Test>
    Public Sub FindAndEditADefaultMatrixFromTheDefaultsEditor()
        Dim defaults As New DefaultInputEditor.FrmDefaultInputEditor()
        Dim search As DMEditor.frmDMSearch = Nothing
        ' The defaults editor raises EditDmEvent on btnEditDM, and the handler creates a
        ' frmDMDefaultSearch, which SearchAll then shows and searches.
        AddHandler defaults.EditDmEvent, Sub() search = New DMEditor.frmDMDefaultSearch()
        defaults.Show()
        Click(defaults, "btnEditDM")
        Dim found As ListBox = SearchAll(search, "Insect defoliation")
        Assert.AreEqual(3, found.Items.Count)
        Dim editor As DMEditor.ctrDMListGrid = OpenFromSearch(search)
        ' The editor opened from the defaults search is not aimed at the project, and its save
        ' lands in the archive copy.
        Assert.IsFalse(editor.targetProject)
        Dim grid As DMEditor.ucGridView = CType(Field(editor, "dmGridView"), DMEditor.ucGridView)
        Dim firstRow As DataRow = grid.distMatrixLookupTable.Rows(0)
        ' Index of the first cell in row 0 whose text is not empty.
        Dim column As Integer = Array.FindIndex(firstRow.ItemArray, Function(v) CStr(v) <> "")
        Click(grid, "btnEdit")
        ' Splits the row as 0.4 at that column and 0.6 at the next, a sum of 1; Mod 29 wraps to
        ' column 0 when the found column is 28. Grid index c is DMColumn c + 1. So with a found
        ' column of 3, DMColumn 4 holds 0.4 and sorts first by proportion, and DMColumn 5 holds
        ' 0.6.
        firstRow(column) = "0.4"
        firstRow((column + 1) Mod 29) = "0.6"
        Click(grid, "btnSave")
        defaults.Close()

        Dim saved As DataTable = Query(ArchiveDb, "SELECT DMColumn, Proportion FROM tblDMValuesLookup WHERE DMID = 3 AND DMRow = 1 ORDER BY Proportion")
        Assert.AreEqual(2, saved.Rows.Count)
        Assert.AreEqual(column + 1, CInt(saved.Rows(0)("DMColumn")))
        Assert.AreEqual(0.6F, saved.Rows(1)("Proportion"))
    End Sub

    Private Function OpenMatrix() As DMEditor.ctrDMListGrid
        ' Opens the editor directly by ID, name and structure value 2, in a shown host form so its
        ' child views are created.
        Dim editor As New DMEditor.ctrDMListGrid(matrix, "Stand-replacing fire", 2, True)
        Dim host As New Form
        host.Controls.Add(editor)
        host.Show()
        Return editor
    End Function

    <Test>
    Public Sub ARowNotSummingToOneIsNotSavedWhenTheUserGoesBackToEditing()
        ' Every message box is answered Yes, including the one the refused save raises.
        AnswerMessageBoxes()
        Dim grid As DMEditor.ucGridView = CType(Field(OpenMatrix(), "dmGridView"), DMEditor.ucGridView)
        Click(grid, "btnEdit")
        Dim first As DataRow = grid.distMatrixLookupTable.Rows(0)
        first(0) = "0.5"
        ' The row sums to 0.5, so saving leaves the database at 1.0 and btnSave still enabled,
        ' because the grid stays in edit mode.
        Assert.IsTrue(grid.CheckSumOfEachRowFailed())
        Click(grid, "btnSave")
        Assert.AreEqual(1.0F, Query(ProjectDb, "SELECT Proportion FROM tblDMValuesLookup WHERE DMID = " & matrix & " AND DMRow = 1 AND DMColumn = 1").Rows(0)(0))
        Assert.IsTrue(CType(Field(grid, "btnSave"), Button).Enabled, "still editing")

        ' 0.333 + 0.333 + 0.334 is exactly 1, while 0.333 + 0.333 + 0.32 is 0.986, which rounds to
        ' 0.99 and fails.
        first(0) = "0.333"
        first(1) = "0.333"
        first(2) = "0.334"
        Assert.IsFalse(grid.CheckSumOfEachRowFailed(), "sums are compared rounded to two decimals")
        first(2) = "0.32"
        Assert.IsTrue(grid.CheckSumOfEachRowFailed())
    End Sub

    <Test>
    Public Sub AProportionOutsideZeroToOneTypedInTheListIsRefused()
        AnswerMessageBoxes()
        Dim list As DMEditor.ucListView = CType(Field(OpenMatrix(), "dmListView"), DMEditor.ucListView)
        Dim values As ListView = CType(Field(list, "lvValues"), ListView)
        values.Items(0).Selected = True
        ' Item 0 is the sink at column 1 of row 1. A typed 1.5 is refused, so both the dataset row
        ' and the database keep 1.0.
        GetType(ListView).GetMethod("OnAfterLabelEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(values, New Object() {New LabelEditEventArgs(0, "1.5")})
        Assert.AreEqual(1.0F, DMValuesLookupForm.Table.FindByDMColumnDMIDDMRow(1, matrix, 1).Proportion)
        Assert.AreEqual(1.0F, Query(ProjectDb, "SELECT Proportion FROM tblDMValuesLookup WHERE DMID = " & matrix & " AND DMRow = 1 AND DMColumn = 1").Rows(0)(0))
    End Sub

End Class
