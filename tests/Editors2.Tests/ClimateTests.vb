' Climate assumptions of an SPU group found in the climate search and edited in the climate table editor.
Imports NUnit.Framework
Imports GeneratedDataset

<TestFixture>
Public Class ClimateTests
    Inherits ProjectFixture

    ''' <summary>
    ''' ID of the 'Cold' climate scenario; AddRow fills it in through its first argument.
    ''' </summary>
    Private scenario As Integer

    ''' <summary>
    ''' Two SPU groups, each with its own climate scenario, so the search has to filter. Only Cold
    ''' gets climate rows: time steps 1 and 2 with precipitation 400 and 410 and temperatures -2 and
    ''' -1.5.
    ''' </summary>
    Private Sub AddClimateAssumption()
        Dim other As Short, boreal As Short, otherScenario As Integer
        SPUGroupForm.AddRow(other, "Temperate", True, True)
        SPUGroupForm.AddRow(boreal, "Boreal", True, True)
        SPUGroupClimateScenarioForm.AddRow(otherScenario, "Warm", "warm", other)
        SPUGroupClimateScenarioForm.AddRow(scenario, "Cold", "cold", boreal)
        ClimateForm.AddRow(scenario, 1, 400, -2)
        ClimateForm.AddRow(scenario, 2, 410, -1.5F)
    End Sub

    <Test>
    Public Sub FindAnSPUGroupsClimateAssumptionAndEditItsTemperatureAndPrecipitation()
        AddClimateAssumption()
        Dim search As New ucClimate.frmClimateSearch(ucClimate.frmClimateSearch.DisplayState.SearchOnly)
        Dim opened As New List(Of Integer)
        AddHandler search.ClimateScenario_Changed, Sub(id As Integer) opened.Add(id)
        search.Show()
        ' Index 1 picks the group whose search lists only Cold, as the asserts below confirm.
        CType(Field(search, "cbSPUGroups"), ComboBox).SelectedIndex = 1
        Click(search, "btnSearch")
        Dim found As ListBox = CType(Field(search, "lbClimateScenarios"), ListBox)
        Assert.AreEqual(1, found.Items.Count)
        Assert.AreEqual("Cold", found.GetItemText(found.Items(0)))
        found.SelectedIndex = 0
        Click(search, "btnEdit")
        ' The search is closed before checking that ClimateScenario_Changed fired exactly once,
        ' with the Cold scenario's ID.
        search.Close()
        Assert.AreEqual(New Integer() {scenario}, opened.ToArray())

        Dim editor As New ucClimate.ucClimate(opened(0))
        Dim host As New Form
        host.Controls.Add(editor)
        host.Show()
        Dim table As DataTable = CType(CType(Field(editor, "dgClimate"), DataGrid).DataSource, DataTable)
        Assert.AreEqual(2, table.Rows.Count)
        ' Edit mode is switched on before the table is changed. The new row's item array holds
        ' scenario, temperature 1.0, precipitation 420 and time step 3. Time step 3 sorts last, so
        ' its 420 is row 2 of the saved query.
        Click(editor, "btnEdit")
        table.Rows(1)("MeanAnnualTemp") = 0.5F
        Dim added As DataRow = table.NewRow()
        added.ItemArray = New Object() {scenario, 1.0F, 420.0F, 3}
        table.Rows.Add(added)
        Click(editor, "btnSave")
        host.Close()

        Dim saved As DataTable = Query(ProjectDb, "SELECT TimeStep, MeanAnnualTemp, MeanAnnualPrecip FROM tblClimate WHERE SPUGroupClimateScenarioID = " & scenario & " ORDER BY TimeStep")
        Assert.AreEqual(3, saved.Rows.Count)
        Assert.AreEqual(0.5F, saved.Rows(1)("MeanAnnualTemp"))
        Assert.AreEqual(420.0F, saved.Rows(2)("MeanAnnualPrecip"))
    End Sub

    <Test>
    Public Sub SaveRefusedForARepeatedTimeStepStaysInEditAndTheCorrectedRowsAreAllStored()
        AddClimateAssumption()
        Dim editor As New ucClimate.ucClimate(scenario)
        Dim host As New Form
        host.Controls.Add(editor)
        host.Show()
        Dim table As DataTable = CType(CType(Field(editor, "dgClimate"), DataGrid).DataSource, DataTable)
        Click(editor, "btnEdit")
        ' Changing time step 1 to 2 repeats the existing step 2, so the save is refused and
        ' btnSave stays enabled. After changing it to 3, the save stores both rows.
        table.Rows(0)("TimeStep") = 2
        Click(editor, "btnSave")
        Assert.IsTrue(CType(Field(editor, "btnSave"), Button).Enabled, "the failed save is not shown as done")
        table.Rows(0)("TimeStep") = 3
        Click(editor, "btnSave")
        host.Close()
        Assert.AreEqual(2, Query(ProjectDb, "SELECT * FROM tblClimate WHERE SPUGroupClimateScenarioID = " & scenario).Rows.Count)
    End Sub

    <Test>
    Public Sub DeleteRemovesTheCurrentRowAndSavesAtOnceWhileCancelledEditsAreNotSaved()
        AddClimateAssumption()
        Dim editor As New ucClimate.ucClimate(scenario)
        Dim host As New Form
        host.Controls.Add(editor)
        host.Show()
        Dim grid As DataGrid = CType(Field(editor, "dgClimate"), DataGrid)
        Dim table As DataTable = CType(grid.DataSource, DataTable)
        Click(editor, "btnEdit")
        ' Delete is disabled during editing.
        Assert.IsFalse(CType(Field(editor, "btnDel"), Button).Enabled, "no delete while editing")
        table.Rows(0)("MeanAnnualPrecip") = 999
        ' Cancel drops the 999 edit; the DB still holds 400 for time step 1.
        Click(editor, "btnCancel")
        Assert.AreEqual(400.0F, Query(ProjectDb, "SELECT MeanAnnualPrecip FROM tblClimate WHERE SPUGroupClimateScenarioID = " & scenario & " AND TimeStep = 1").Rows(0)(0))

        ' Row index 1 is time step 2. Deleting it saves at once, and the row left keeps 400, so
        ' the delete did not write the cancelled edit. 1S matches TimeStep coming back as a Short.
        grid.CurrentRowIndex = 1
        Click(editor, "btnDel")
        Dim saved As DataTable = Query(ProjectDb, "SELECT TimeStep, MeanAnnualPrecip FROM tblClimate WHERE SPUGroupClimateScenarioID = " & scenario)
        Assert.AreEqual(1, saved.Rows.Count)
        Assert.AreEqual(New Object() {1S, 400.0F}, saved.Rows(0).ItemArray, "the delete saves no cancelled edit")
    End Sub

End Class
