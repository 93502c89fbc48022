' The rules the composers rest on: they open without errors, also on a project without assumptions; a processed assumption is edited only after the user agrees, which resets its simulations; what a simulation uses is not deleted; a copy carries its parameters.
Imports NUnit.Framework
Imports AssumptionComposers
Imports SimulationComposer.SimulationComposer

''' <summary>
''' Several tests queue a message-box answer with AnswerMessageBox before the click that asks, and
''' count EventResetSimulation raises in resets.
''' </summary>
<TestFixture()> Public Class RuleTests
    Inherits ProjectFixture

    ''' <summary>
    ''' Zeroed by this class's own SetUp. NUnit runs the base fixture's SetUp first.
    ''' </summary>
    Private resets As Integer

    <SetUp()> Public Sub NoResetsYet()
        resets = 0
    End Sub

    Private Sub MarkProcessed(ByVal table As String, ByVal id As Integer)
        ' A tblProjectStatus row with the table name and record ID marks that record as processed
        ' for the tests below.
        Execute(dbFile, "INSERT INTO tblProjectStatus (TableName, RecordID) VALUES ('" & table & "', " & id & ")")
        GeneratedDataset.ProjectStatusForm.DisposeFrm()
    End Sub

    Private Sub CountReset()
        resets += 1
    End Sub

    ''' <summary>
    ''' Answering No leaves txtName read-only and raises no reset. Answering Yes raises one reset
    ''' and unlocks txtName. Two messages are expected in all, one for each prompt.
    ''' </summary>
    <Test()> Public Sub EditingAProcessedAssumptionAsksAndResetsItsSimulations()
        MarkProcessed("tblRunDOMTurnoverScenario", 1)
        Dim dom As FrmDomTurnoverComposer = FrmDomTurnoverComposer.getInstance()
        AddHandler dom.EventResetSimulation, AddressOf CountReset
        Host(dom)
        AnswerMessageBox(DialogResult.No)
        Click(dom, "btnEdit")
        Assert.AreEqual(0, resets)
        Assert.IsTrue(Find(Of TextBox)(dom, "txtName").ReadOnly)
        AnswerMessageBox(DialogResult.Yes)
        Click(dom, "btnEdit")
        Assert.AreEqual(1, resets)
        Assert.IsFalse(Find(Of TextBox)(dom, "txtName").ReadOnly)
        Assert.AreEqual(2, Messages.Count)
    End Sub

    <Test()> Public Sub EditingAProcessedDisturbanceMatrixAssumptionResetsItsSimulations()
        MarkProcessed("tblRunDMScenario", 1)
        Dim dm As FrmDMComposer = FrmDMComposer.getInstance()
        AddHandler dm.EventResetSimulation, AddressOf CountReset
        Host(dm)
        AnswerMessageBox(DialogResult.Yes)
        Click(dm, "btnEditDm")
        Assert.AreEqual(1, resets)
    End Sub

    <Test()> Public Sub EditingAProcessedVolumeToBiomassAssumptionResetsItsSimulations()
        MarkProcessed("tblRunBiomassConversionScenario", 1)
        Dim bc As FrmBioConvComposer = FrmBioConvComposer.getInstance()
        AddHandler bc.EventResetSimulation, AddressOf CountReset
        Host(bc)
        AnswerMessageBox(DialogResult.Yes)
        Click(bc, "btnEdit")
        Assert.AreEqual(1, resets)
        Find(Of TextBox)(bc, "txtName").Text = "Renamed equations"
        AnswerMessageBox(DialogResult.Yes)
        Click(bc, "btnSave")
        Assert.AreEqual("Renamed equations", Query(dbFile, "SELECT Name FROM tblRunBiomassConversionScenario WHERE RunBiomassConversionScenarioID = 1").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' The run is added first. Its archive CBMRunID is then looked up under InputDBID 1 and marked
    ''' processed, so only the saves below meet the prompt.
    ''' </summary>
    <Test()> Public Sub SavingAProcessedRunResetsItsSimulations()
        Dim run As FrmRun = FrmRun.getInstance()
        AddHandler run.EventResetSimulation, AddressOf CountReset
        Host(run)
        Click(run, "ButtonAddNew")
        Dim archiveRun As Integer = CInt(Query(archiveFile, "SELECT CBMRunID FROM tblCBMRun WHERE InputDBID = 1").Rows(0)(0))
        MarkProcessed("tblCBMRun", archiveRun)
        AnswerMessageBox(DialogResult.No)
        Click(run, "ButtonSave")
        Assert.AreEqual(0, resets)
        AnswerMessageBox(DialogResult.Yes)
        Click(run, "ButtonSave")
        Assert.AreEqual(1, resets)
    End Sub

    ''' <summary>
    ''' Creates a stand, a run and a simulation in that order, then tries to delete the run. One
    ''' message is expected, and the run must remain in both tblRunTable and the archive's
    ''' tblCBMRun.
    ''' </summary>
    <Test()> Public Sub ARunASimulationUsesIsNotDeleted()
        Host(FrmStand.getInstance())
        Click(FrmStand.getInstance(), "ButtonAddNew")
        Dim run As FrmRun = FrmRun.getInstance()
        Host(run)
        Click(run, "ButtonAddNew")
        Host(FrmSim.getInstance())
        Click(FrmSim.getInstance(), "ButtonAddNew")
        AnswerMessageBox(DialogResult.OK)
        Click(run, "ButtonDelete")
        Assert.AreEqual(1, Messages.Count)
        Assert.AreEqual(1, Query(dbFile, "SELECT * FROM tblRunTable").Rows.Count)
        Assert.AreEqual(1, Query(archiveFile, "SELECT * FROM tblCBMRun WHERE InputDBID = 1").Rows.Count)
    End Sub

    <Test()> Public Sub ACopiedVolumeToBiomassAssumptionCarriesItsParameters()
        Dim bc As FrmBioConvComposer = FrmBioConvComposer.getInstance()
        Host(bc)
        Click(bc, "btnCopy")
        ' The copy is found by a name ending in " Default volume to biomass".
        Dim copy As DataTable = Query(dbFile, "SELECT RunBiomassConversionScenarioID FROM tblRunBiomassConversionScenario WHERE Name LIKE '% Default volume to biomass'")
        Assert.AreEqual(1, copy.Rows.Count)
        Dim id As Integer = CInt(copy.Rows(0)(0))
        ' The copy's coefficient A for species type 2 must be 0.6 within 0.000001, and it must
        ' have 10 tblBiomassToCarbon rows.
        Assert.AreEqual(0.6, CDbl(Query(dbFile, "SELECT A FROM tblBioTotalStemwood WHERE SpeciesTypeID = 2 AND RunBiomassConversionScenarioID = " & id).Rows(0)(0)), 0.000001)
        Assert.AreEqual(10, Query(dbFile, "SELECT * FROM tblBiomassToCarbon WHERE RunBiomassConversionScenarioID = " & id).Rows.Count)

        AnswerMessageBox(DialogResult.Yes)
        Click(bc, "btnDelete")
        Assert.AreEqual(0, Query(dbFile, "SELECT * FROM tblRunBiomassConversionScenario WHERE RunBiomassConversionScenarioID = " & id).Rows.Count)
    End Sub
    <Test()> Public Sub ComposersOpenWithoutErrorsOnThisProjectAndOnANewOne()
        Dim logged As New List(Of String)
        ' Collects the message of every new log entry raised while the composers open.
        Dim handler As New Logger.LogJamCollection.NewLogJamEventEventHandler(Sub(lj) logged.Add(lj.Message))
        AddHandler Logger.LogJamCollection.GetInstance.NewLogJamEvent, handler
        Try
            Host(FrmDMComposer.getInstance()).Dispose()
            ' A fresh template copy gives a project with no assumptions. Only the file name
            ' changes below, so the path still points at dbDir, where New.mdb was copied.
            IO.File.Copy(IO.Path.Combine([Global].Options.StartupPath, "Admin/DBs/InputDB_Template.mdb"), IO.Path.Combine(dbDir, "New.mdb"))
            [Global].Options.getInstance("", True).InputDbFileName = "New.mdb"
            ' Reloads the shared dataset so the composers below read from New.mdb.
            GeneratedDataset.RefreshAll.DoRefreshAll()
            For Each composer As Control In New Control() {FrmDomTurnoverComposer.getInstance(), FrmBioTurnoverComposer.getInstance(), FrmDMComposer.getInstance(), FrmDistAssumptionComposer.getInstance(), FrmStand.getInstance()}
                Host(composer)
            Next
        Finally
            ' Removed in Finally so the handler does not outlive this test even when a composer
            ' throws.
            RemoveHandler Logger.LogJamCollection.GetInstance.NewLogJamEvent, handler
        End Try
        Assert.IsEmpty(logged)
    End Sub
End Class
