' The archive DB's default input data edited in the defaults editor.
Imports NUnit.Framework

''' <summary>
''' Unlike the other fixtures, these edits go to the archive DB and are read back through ArchiveDb.
''' </summary>
<TestFixture>
Public Class DefaultDataTests
    Inherits ProjectFixture

    <Test>
    Public Sub EditADefaultTableOfTheArchiveAndSaveIt()
        Dim editor As New DefaultInputEditor.FrmDefaultInputEditor()
        Dim closed As Boolean
        ' FrmColsedEvent (as spelled) sets the flag, which is checked after btnClose.
        AddHandler editor.FrmColsedEvent, Sub() closed = True
        editor.Show()
        Dim tables As ListBox = CType(Field(editor, "lstTables"), ListBox)
        ' The list shows names without the 'tbl' prefix, while the grid's DataTable carries the
        ' full table name.
        tables.SelectedIndex = tables.FindStringExact("DisturbanceTypeDefault")
        Dim shown As DataTable = CType(CType(Field(editor, "dgDefaults"), DataGrid).DataSource, DataTable)
        Assert.AreEqual("tblDisturbanceTypeDefault", shown.TableName)
        ' Select(...)(0) needs a DistTypeID 3 row in the archive's default table; without one it
        ' throws IndexOutOfRange.
        shown.Select("DistTypeID = 3")(0)("Description") = "Spruce budworm defoliation"
        Click(editor, "btnSave")
        Click(editor, "btnClose")

        Assert.IsTrue(closed)
        Dim saved As DataTable = Query(ArchiveDb, "SELECT Description FROM tblDisturbanceTypeDefault WHERE DistTypeID = 3")
        Assert.AreEqual("Spruce budworm defoliation", saved.Rows(0)(0))
    End Sub

    <Test>
    Public Sub AnEditOfTheClimateEffectsDefaultsWhichHaveNoKeyIsSaved()
        Dim editor As New DefaultInputEditor.FrmDefaultInputEditor()
        editor.Show()
        Dim tables As ListBox = CType(Field(editor, "lstTables"), ListBox)
        tables.SelectedIndex = tables.FindStringExact("ClimateEffectsDefault")
        Dim shown As DataTable = CType(CType(Field(editor, "dgDefaults"), DataGrid).DataSource, DataTable)
        ' The table has no key, so the check is that the save updates the one shown row in place;
        ' the row count is still 1 afterwards.
        shown.Rows(0)("GrowthSlope") = 0.5
        Click(editor, "btnSave")
        Assert.AreEqual(1, shown.Rows.Count)
        Click(editor, "btnClose")

        Assert.AreEqual(0.5, Query(ArchiveDb, "SELECT GrowthSlope FROM tblClimateEffectsDefault").Rows(0)(0))
    End Sub

    <Test>
    Public Sub TheTableListWorksAfterTheGridHadTheFocus()
        Dim editor As New DefaultInputEditor.FrmDefaultInputEditor()
        editor.Show()
        Dim grid As DataGrid = CType(Field(editor, "dgDefaults"), DataGrid)
        Dim tables As ListBox = CType(Field(editor, "lstTables"), ListBox)
        ' The grid takes the focus and then hands it back to the list before the selection change.
        ' The list must still load the chosen table into the grid.
        grid.Select()
        tables.Select()
        tables.SelectedIndex = tables.FindStringExact("PeatDefault")
        Assert.AreEqual("tblPeatDefault", CType(grid.DataSource, DataTable).TableName)
    End Sub

End Class
