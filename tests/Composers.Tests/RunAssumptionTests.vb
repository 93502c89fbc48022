' The DOM turnover, biomass turnover and volume-to-biomass composers of 031, each adding an assumption from the defaults and editing its parameters.
Imports NUnit.Framework
Imports AssumptionComposers

<TestFixture()> Public Class RunAssumptionTests
    Inherits ProjectFixture

    ''' <summary>
    ''' Reads the project file as plain text, so a test can check that a saved scenario name reached
    ''' the project file as well as the database.
    ''' </summary>
    Private Function ProjectFileText() As String
        Return IO.File.ReadAllText(IO.Path.Combine(dbDir, "Project.cbmproj"))
    End Function

    ''' <summary>
    ''' Adding a DOM turnover scenario must copy three sets of archive defaults into the project
    ''' database under the new scenario ID: the per-ecoboundary average age, every DOM parameter row
    ''' and every peat row. Editing the age afterwards must overwrite that copied value.
    ''' </summary>
    <Test()> Public Sub DomTurnoverAssumptionCopiesTheDefaults()
        Dim dom As FrmDomTurnoverComposer = FrmDomTurnoverComposer.getInstance()
        Host(dom)
        Click(dom, "btnAdd")
        Find(Of TextBox)(dom, "txtName").Text = "Fire-prone DOM"
        Click(dom, "btnSave")
        ' Exactly one row must carry the typed name, so a save that inserted the scenario twice
        ' also fails here.
        Dim scenario As DataTable = Query(dbFile, "SELECT RunDOMTurnoverScenarioID FROM tblRunDOMTurnoverScenario WHERE Name = 'Fire-prone DOM'")
        Assert.AreEqual(1, scenario.Rows.Count)
        Dim id As Integer = CInt(scenario.Rows(0)(0))
        Dim lookup As DataTable = Query(dbFile, "SELECT AverageAge FROM tblRunDOMTurnoverScenarioLookup WHERE EcoBoundaryID = 1 AND RunDOMTurnoverScenarioID = " & id)
        ' Both sides go through CSng, so the default and its copy are compared as Single whatever
        ' numeric type each column returns.
        Assert.AreEqual(CSng(Query(archiveFile, "SELECT AverageAge FROM tblEcoBoundaryDefault WHERE EcoBoundaryID = 1").Rows(0)(0)), CSng(lookup.Rows(0)(0)))
        ' Only row counts are compared for parameters and peat, which shows each default row was
        ' copied but not that its values match.
        Assert.AreEqual(Query(archiveFile, "SELECT * FROM tblDOMParametersDefault").Rows.Count, Query(dbFile, "SELECT * FROM tblDOMParameters WHERE RunDOMTurnoverScenarioID = " & id).Rows.Count)
        Assert.AreEqual(Query(archiveFile, "SELECT * FROM tblPeatDefault").Rows.Count, Query(dbFile, "SELECT * FROM tblPeat WHERE RunDOMTurnoverScenarioID = " & id).Rows.Count)
        StringAssert.Contains("Fire-prone DOM", ProjectFileText())

        ' The editable box is found by the column name AverageAge. The Yes answer is set up before
        ' btnUpdateDomTurn because that click is what asks for confirmation.
        Click(dom, "btnEditTurn")
        Find(Of TextBox)(dom, "AverageAge").Text = "123"
        AnswerMessageBox(DialogResult.Yes)
        Click(dom, "btnUpdateDomTurn")
        Assert.AreEqual(123.0F, CSng(Query(dbFile, "SELECT AverageAge FROM tblRunDOMTurnoverScenarioLookup WHERE EcoBoundaryID = 1 AND RunDOMTurnoverScenarioID = " & id).Rows(0)(0)))
    End Sub

    <Test()> Public Sub BiomassTurnoverParametersPerSpecies()
        Dim bt As FrmBioTurnoverComposer = FrmBioTurnoverComposer.getInstance()
        Host(bt)
        Click(bt, "btnAdd")
        Find(Of TextBox)(bt, "txtName").Text = "Fast roots"
        Click(bt, "btnSave")
        Dim id As Integer = CInt(Query(dbFile, "SELECT RunBiomassTurnoverScenarioID FROM tblRunBiomassTurnoverScenario WHERE Name = 'Fast roots'").Rows(0)(0))
        ' There is one lookup row per species type: the count of 2 covers species 1 and 2, both of
        ' which are queried below.
        Assert.AreEqual(2, Query(dbFile, "SELECT * FROM tblRunBiomassTurnoverScenarioLookup WHERE RunBiomassTurnoverScenarioID = " & id).Rows.Count)
        Assert.AreEqual(CSng(Query(archiveFile, "SELECT InterceptRootToTotal FROM tblSpeciesTypeDefault WHERE SpeciesTypeID = 2").Rows(0)(0)), CSng(Query(dbFile, "SELECT InterceptRootToTotal FROM tblRunBiomassTurnoverScenarioLookup WHERE SpeciesID = 2 AND RunBiomassTurnoverScenarioID = " & id).Rows(0)(0)))

        ' DoEvents lets the selection-change handling run before edit mode starts; the asserts
        ' below show that Hardwood is species 2 in this project.
        Find(Of ComboBox)(bt, "cbSpecies").SelectedItem = "Hardwood"
        Application.DoEvents()
        Click(bt, "btnEditPar")
        Find(Of TextBox)(bt, "CoarseRootTurnProp").Text = "0.05"
        AnswerMessageBox(DialogResult.Yes)
        Click(bt, "btnUpdate")
        Assert.AreEqual(0.05F, CSng(Query(dbFile, "SELECT CoarseRootTurnProp FROM tblRunBiomassTurnoverScenarioLookup WHERE SpeciesID = 2 AND RunBiomassTurnoverScenarioID = " & id).Rows(0)(0)))
        ' Species 1 must still hold 0.02, which confirms that the update wrote only the selected
        ' species' row.
        Assert.AreEqual(0.02F, CSng(Query(dbFile, "SELECT CoarseRootTurnProp FROM tblRunBiomassTurnoverScenarioLookup WHERE SpeciesID = 1 AND RunBiomassTurnoverScenarioID = " & id).Rows(0)(0)))
    End Sub

    <Test()> Public Sub VolumeToBiomassCoefficientsAndCarbonMultipliers()
        ' Adds a third species type before the composer opens, so the new scenario must build a
        ' stemwood row for it too; the count of 3 and the null check below rely on this insert.
        Execute(dbFile, "INSERT INTO tblSpeciesType (SpeciesTypeID, SpeciesTypeName, ForestTypeID, GenusID, CanFI_Code, DefaultSpeciesTypeID, Softwood) VALUES (3, 'Aspen', 2, 5, 5, 5, 0)")
        Dim bc As FrmBioConvComposer = FrmBioConvComposer.getInstance()
        Host(bc)
        Click(bc, "btnAdd")
        Find(Of TextBox)(bc, "txtName").Text = "Regional equations"
        Click(bc, "btnSave")
        Dim id As Integer = CInt(Query(dbFile, "SELECT RunBiomassConversionScenarioID FROM tblRunBiomassConversionScenario WHERE Name = 'Regional equations'").Rows(0)(0))
        Assert.AreEqual(3, Query(dbFile, "SELECT * FROM tblBioTotalStemwood WHERE RunBiomassConversionScenarioID = " & id).Rows.Count)
        Assert.AreEqual(0, Query(dbFile, "SELECT * FROM tblBioTotalStemwood WHERE A IS NULL AND RunBiomassConversionScenarioID = " & id).Rows.Count, "Aspen takes its forest type's coefficients")
        Assert.AreEqual(CDbl(Query(archiveFile, "SELECT A FROM tblBioTotalStemwoodSpeciesTypeDefault WHERE DefaultSPUID = 1 AND DefaultSpeciesTypeID = 1").Rows(0)(0)), CDbl(Query(dbFile, "SELECT A FROM tblBioTotalStemwood WHERE SPUID = 1 AND SpeciesTypeID = 1 AND RunBiomassConversionScenarioID = " & id).Rows(0)(0)))
        Assert.AreEqual(Query(archiveFile, "SELECT * FROM tblBiomassToCarbonDefault").Rows.Count, Query(dbFile, "SELECT * FROM tblBiomassToCarbon WHERE RunBiomassConversionScenarioID = " & id).Rows.Count)

        ' The value is passed as Short because SelectedValue matches by Equals, and a boxed
        ' Integer 1 never equals a boxed Short 1.
        Find(Of ComboBox)(bc, "cbSpecies").SelectedValue = CShort(1)
        Application.DoEvents()
        Click(bc, "btnEditPars")
        Find(Of TextBox)(bc, "A").Text = "0.75"
        AnswerMessageBox(DialogResult.Yes)
        Click(bc, "btnUpdateVb")
        Assert.AreEqual(0.75, CDbl(Query(dbFile, "SELECT A FROM tblBioTotalStemwood WHERE SPUID = 1 AND SpeciesTypeID = 1 AND RunBiomassConversionScenarioID = " & id).Rows(0)(0)))

        Click(bc, "btnEditBioPar")
        ' The multiplier is changed in the grid's bound DataTable itself rather than through a
        ' cell edit.
        Dim grid As DataTable = CType(Find(Of DataGrid)(bc, "dgBioToCarbon").DataSource, DataTable)
        grid.Rows(0)("SoftwoodMultiplier") = 0.52
        AnswerMessageBox(DialogResult.Yes)
        Click(bc, "btnUpdateBc")
        ' The grid shows a SoftwoodMultiplier column per biomass row, while the table keeps one
        ' Multiplier per Softwood flag, so the softwood row for the edited BiomassID is checked.
        ' The tolerance absorbs the loss when 0.52 is kept as Single.
        Assert.AreEqual(0.52F, CSng(Query(dbFile, "SELECT Multiplier FROM tblBiomassToCarbon WHERE Softwood = 1 AND BiomassID = " & CInt(grid.Rows(0)("BiomassID")) & " AND RunBiomassConversionScenarioID = " & id).Rows(0)(0)), 0.0001F)
    End Sub

    ''' <summary>
    ''' Answering No to saving a rename must leave scenario 1 under its old name, and Cancel must
    ''' still raise the close event afterwards.
    ''' </summary>
    <Test()> Public Sub DecliningToSaveAnEditLeavesCloseWorking()
        Dim bt As FrmBioTurnoverComposer = FrmBioTurnoverComposer.getInstance()
        Dim closed As Boolean = False
        AddHandler bt.CloseBioTurnoverAssumptionComposer, Sub() closed = True
        Host(bt)
        Click(bt, "btnEdit")
        Find(Of TextBox)(bt, "txtName").Text = "Not kept"
        AnswerMessageBox(DialogResult.No)
        Click(bt, "btnSave")
        Click(bt, "btnCancel")
        Assert.IsTrue(closed)
        Assert.AreEqual("Default biomass turnover", Query(dbFile, "SELECT Name FROM tblRunBiomassTurnoverScenario WHERE RunBiomassTurnoverScenarioID = 1").Rows(0)(0))
    End Sub
End Class
