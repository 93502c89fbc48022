' CommonInputFiles' entry points: the simulation's assumptions, and which writers make the makelist and the engine input sets.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class CommonInputFiles

    ''' <summary>
    ''' The constructor sets these three rows once, from tables loaded into ds. StandInit and Run
    ''' read integer columns from the last two.
    ''' </summary>
    Private _simulationRow As DataRow
    Private _standInitRow As DataRow
    Private _runRow As DataRow

    ''' <summary>
    ''' The simulation of the project input database at inputDbPath; the input files are written
    ''' beside that database (Makelist or CBMRun folder).
    ''' </summary>
    Public Sub New(ByVal simulationID As Integer, ByVal inputDbPath As String)
        MyBase.New(inputDbPath)
        _simulationID = simulationID
        ' The working directory is the folder holding the database. GetFullPath resolves a
        ' relative path against the process's current directory first.
        _workingDirectory = Path.GetDirectoryName(Path.GetFullPath(_db))
        getTable("tblSimulation", _qrySimulations, -999)
        getTable("tblStandInitialization", _qryStandInitialization, -999)
        getTable("tblRunTable", _qryRunTable, -999)
        ' A missing simulation raises a resource message with the ID appended. A missing stand
        ' initialization or run row instead fails below, with an index error on the empty Select
        ' result.
        Dim rows() As DataRow = ds.Tables("tblSimulation").Select("SimulationID = " & simulationID)
        If rows.Length = 0 Then Throw New ApplicationException([Global].StringUtilities.GetStringResource("SVLCantFindSimInit") & simulationID)
        _simulationRow = rows(0)
        _standInitRow = ds.Tables("tblStandInitialization").Select("StandInitID = " & CInt(_simulationRow("StandInitID")))(0)
        _runRow = ds.Tables("tblRunTable").Select("RunID = " & CInt(_simulationRow("RunID")))(0)
    End Sub

    ''' <summary>
    ''' CInt throws if the column holds DBNull, so every column read through StandInit or Run must
    ''' be filled.
    ''' </summary>
    Private Function StandInit(ByVal column As String) As Integer
        Return CInt(_standInitRow(column))
    End Function

    Private Function Run(ByVal column As String) As Integer
        Return CInt(_runRow(column))
    End Function

    ''' <summary>
    ''' Writes the makelist input set (stand initialization) into the Makelist folder.
    ''' </summary>
    Public Sub CreateMakelistFiles()
        ' The list is cleared and then refilled with eleven IDs in this column order. All of them
        ' come from the stand initialization row, including the scenario IDs that CreateCBMFiles
        ' reads from the run row.
        _simMakelistAssumptionIDs.Clear()
        For Each column As String In New String() {"StandInitID", "StandInitDistAssumptionID", "StandInitGCAssumptionID", "StandInitNonForestAssumptionID", _
                "RunGrowthScenarioID", "RunDMScenarioID", "RunDOMTurnoverScenarioID", "RunBiomassTurnoverScenarioID", "RunBiomassConversionScenarioID", _
                "RunClimateScenarioID", "RunGrowthMultiplierScenarioID"}
            _simMakelistAssumptionIDs.Add(StandInit(column))
        Next
        ' _workingDirectory is changed in place. A later call of either entry point on the same
        ' instance combines its folder onto this one.
        _workingDirectory = Path.Combine(_workingDirectory, MakelistSubDirectory)
        Directory.CreateDirectory(_workingDirectory)
        ' Each writer below runs after _workingDirectory already points at the Makelist folder.
        createPaths()
        createMakelistIni()
        createProvTxt()
        createInventory(StandInit("RunGrowthScenarioID"), StandInit("RunDMScenarioID"), StandInit("StandInitID"))
        createMakelistReclass()
        createMakelistDisturbanceSensitivity()
        ' This writes disturbanceMatrixOrder.txt with one line per disturbance type and SPU. The
        ' engine set writes the same file name with createDisturbanceMatrixLookupFile, but into
        ' the CBMRun folder.
        createMakeListDisturbanceMatrixLookupFile()
        createDisturbanceMatrices(StandInit("RunDMScenarioID"))
        createGrowthCurves(StandInit("RunGrowthScenarioID"), StandInit("RunBiomassConversionScenarioID"))
        createGrowthCurveSensitivity(StandInit("RunGrowthMultiplierScenarioID"))
        createEcoProv(StandInit("RunDOMTurnoverScenarioID"))
        createBioToc(StandInit("RunBiomassConversionScenarioID"))
        createBioRatio(StandInit("RunBiomassConversionScenarioID"))
        createClimate(StandInit("RunClimateScenarioID"))
        createCCDist(StandInit("RunClimateScenarioID"))
    End Sub

    ''' <summary>
    ''' Writes the engine input set of the simulation's run into the CBMRun folder; cbmRunID tags
    ''' the random seed.
    ''' </summary>
    Public Sub CreateCBMFiles(ByVal cbmRunID As Integer)
        ' The list holds cbmRunID first, followed by ten IDs from the run row in this order, for
        ' eleven entries in all.
        _simCBMAssumptionIDs.Clear()
        _simCBMAssumptionIDs.Add(cbmRunID)
        For Each column As String In New String() {"RunDisturbanceScenarioID", "RunGrowthScenarioID", "RunDMScenarioID", "RunDOMTurnoverScenarioID", _
                "RunBiomassTurnoverScenarioID", "RunBiomassConversionScenarioID", "RunClimateScenarioID", "RunGrowthMultiplierScenarioID", _
                "RunDisturbanceMultiplierScenarioID", "RunID"}
            _simCBMAssumptionIDs.Add(Run(column))
        Next
        _workingDirectory = Path.Combine(_workingDirectory, CbmRunSubDirectory)
        Directory.CreateDirectory(_workingDirectory)
        createPaths()
        createClassifierRepOrder()
        createModel()
        createIndicate()
        createKF_inf()
        createSeedTxt()
        CreateReclass()
        createDisturbanceSensitivity(Run("RunDisturbanceMultiplierScenarioID"), Run("RunDisturbanceScenarioID"))
        ' This writer catches its own exceptions and logs them, so a failure here leaves the later
        ' writers running.
        createDisturbanceMatrixLookupFile(Run("RunDMScenarioID"), Run("RunDisturbanceScenarioID"))
        createDisturbanceMatrices(Run("RunDMScenarioID"))
        CreateDisturbList()
        createDefaultTransitionRules(Run("RunDisturbanceScenarioID"))
        createTransitionRules()
        createClassifierSets()
        createClassifierLkp()
        createClassifierAggregate()
        createGrowthCurves(Run("RunGrowthScenarioID"), Run("RunBiomassConversionScenarioID"))
        createGrowthCurveSensitivity(Run("RunGrowthMultiplierScenarioID"))
        createGCIDLookupByClassifierSet(Run("RunGrowthScenarioID"))
        createBioToc(Run("RunBiomassConversionScenarioID"))
        createBioRatio(Run("RunBiomassConversionScenarioID"))
        createClimate(Run("RunClimateScenarioID"))
        createCCDist(Run("RunClimateScenarioID"))
        createSuitcase(Run("RunID"))
        createBiomassToHeightParameters()
        createFWIParameterSets()
    End Sub

    ''' <summary>
    ''' speciesLookup.txt: one line per component of each curve of the run growth scenario, "GCID
    ''' type SpeciesTypeID ForestTypeID" (type 1 softwood, 2 hardwood).
    ''' </summary>
    Private Sub WriteSpeciesLookup(ByVal RunBiomassConversionScenarioID As Integer, ByVal RunGrowthScenarioID As Integer)
        ' The shared connection, command and adapter fields are replaced on each call.
        _cn = New OleDbConnection(_cs & _db)
        _cm = New OleDbCommand("SELECT tblGCSpecies.GCID, tblGCSpecies.GCType, tblGCSpecies.SpeciesTypeID, tblSpeciesType.ForestTypeID " & _
            "FROM (tblRunGrowthScenarioLookup INNER JOIN tblGCAssociation ON tblRunGrowthScenarioLookup.SPUGroupGrowthScenarioID = tblGCAssociation.SPUGroupGrowthScenarioID) " & _
            "INNER JOIN (tblGCSpecies INNER JOIN tblSpeciesType ON tblGCSpecies.SpeciesTypeID = tblSpeciesType.SpeciesTypeID) ON tblGCAssociation.GCID = tblGCSpecies.GCID " & _
            "WHERE tblRunGrowthScenarioLookup.RunGrowthScenarioID = ? " & _
            "GROUP BY tblGCSpecies.GCID, tblGCSpecies.GCType, tblGCSpecies.SpeciesTypeID, tblSpeciesType.ForestTypeID ORDER BY tblGCSpecies.GCID, tblGCSpecies.GCType", _cn)
        ' OleDb binds "?" placeholders by position, so only the order of added parameters matters,
        ' not their names.
        _cm.Parameters.AddWithValue("RunGrowthScenarioID", RunGrowthScenarioID)
        _da = New OleDbDataAdapter(_cm)
        ' The table is cleared first because Fill appends rows to an existing table of the same
        ' name, and repeated calls would otherwise duplicate lines. GROUP BY drops duplicates that
        ' come from several associations of one curve.
        ClearTable(ds.Tables("tblSpeciesLookup"))
        _da.Fill(ds, "tblSpeciesLookup")
        Using sw As New StreamWriter(Path.Combine(_workingDirectory, InputFileConstants.FILENAME_SPECIES_LOOKUP), False)
            For Each r As DataRow In ds.Tables("tblSpeciesLookup").Rows
                ' For example, GCID 12 with a softwood component of species 4 in forest type 1
                ' gives "12 1 4 1". Lines end with CR LF and appear in GCID, then type, order.
                sw.Write(String.Format("{0} {1} {2} {3}" & vbCrLf, r(0), r(1), r(2), r(3)))
            Next
        End Using
    End Sub

End Class
