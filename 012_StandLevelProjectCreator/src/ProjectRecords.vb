' Builds and removes the starting records of a new stand-level project in the generated dataset,
' as a multi-step designer moves forward and back through its steps. Constructing ProjectRecords
' renames the two wildcard species types and adds the empty growth curve and the wildcard
' classifier set. It then adds the three mandatory classifiers with their values and one default
' row in each assumption table. The shared new* id fields must be set before the Add methods that
' read them; those methods copy library defaults from ArchiveIndexDataset into
' GeneratedDataSetWrapper tables under those ids. The DeleteForStepN methods undo what their step
' added, save each touched table with UpdateDataSet, refresh the datasets built on them and, in
' some steps, commit the open transaction.
Imports Interfaces
Imports GeneratedDataSetWrapper
Imports StandLevelProjectCreator.Global.StringUtilities

''' <summary>
''' Apart from its constructor every member is shared, so an instance holds no state of its own;
''' creating one is how a fresh project gets seeded, and all later work goes through the shared
''' fields and methods.
''' </summary>
Public Class ProjectRecords
    ''' <summary>
    ''' Class-level Dataset Records Instance
    ''' </summary>
    Private Shared databaseRecordsInst As ProjectRecords
    Public Shared runTimeSteps As Short
    ''' <summary>
    ''' Shared target keys for the location records: AddLocationRelatedRecords writes the admin
    ''' boundary, eco boundary, SPU and SPU group rows under these ids, and the species, disturbance
    ''' and growth curve methods link to them, so they must be assigned before any of those calls.
    ''' </summary>
    Public Shared newAdminBoundaryId As Short
    Public Shared newEcoBoundaryId As Short
    Public Shared DefaultAdmin As Short
    Public Shared DefaultEco As Short
    Public Shared newSPUID As Integer
    Public Shared newSPUGroupID As Short
    ''' <summary>
    ''' Set by AddDisturbanceTypeRelatedRecords to the DMID of the matrix being linked, and read by
    ''' CopyDMValuesLookup as the DMID of every value row it copies.
    ''' </summary>
    Public Shared newDMID As Short

    ''' <summary>
    ''' SPUGroupDMAssumption Default RecordKey
    ''' </summary>
    Public Shared newSPUGroupDMAssumptionID As Short
    ''' <summary>
    ''' RunDMAssumption Default RecordKey
    ''' </summary>
    Public Shared newRunDMAssumptionID As Short
    Public Shared newSpeciesTypeID As Short
    Public Shared newRunBiomassConversionAssumptionID As Short
    Public Shared newRunBiomassTurnoverAssumptionID As Short

    Public Shared SelectedAfforestationPreTypes As ArrayList
    ''' <summary>
    ''' All the classifier names
    ''' </summary>
    Public Shared ClassifierNames As ArrayList

    Public Shared SelectedPreTypes As ArrayList

    Public Shared SelectedSpecies As ArrayList

    ''' <summary>
    ''' Holds classifier set IDs created during step 3; DeleteForStep3 deletes each of them from
    ''' ClassifierSetsForm when the user goes back.
    ''' </summary>
    Public Shared AryLstForesTypeIDsAddedInStep3 As ArrayList


    ''' <summary>
    ''' The index used where a record number is needed in a new record module, typically 1
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared ReadOnly DEFAULT_RECORD_KEY As Short = 1

    ''' <summary>
    ''' Display names and descriptions are read from the string resources when the class is first
    ''' used; the stand initialization, run and simulation names are used as String.Format patterns,
    ''' so any {0} in them is filled with the project name.
    ''' </summary>
    Private Shared ReadOnly NAME_CLIMATE_ASSUMPTION As String = GetStringResource("NAME_CLIMATE_ASSUMPTION")
    Private Shared ReadOnly NAME_BIOMASS_CONVERSION_ASSUMPTION As String = GetStringResource("NAME_BIOMASS_CONVERSION_ASSUMPTION")
    Private Shared ReadOnly NAME_BIOMASS_TURNOVER_ASSUMPTION As String = GetStringResource("NAME_BIOMASS_TURNOVER_ASSUMPTION")
    Private Shared ReadOnly NAME_DOM_TURNOVER_ASSUMPTION As String = GetStringResource("NAME_DOM_TURNOVER_ASSUMPTION")
    Private Shared ReadOnly NAME_DISTURBANCE_GROUP_ASSUMPTION As String = GetStringResource("NAME_DISTURBANCE_GROUP_ASSUMPTION")
    Private Shared ReadOnly NAME_DISTURBANCE_MATRIX_ASSUMPTION As String = GetStringResource("NAME_DISTURBANCE_MATRIX_ASSUMPTION")
    Private Shared ReadOnly NAME_VOLUME_TO_BIOMASS_ASSUMPTION As String = GetStringResource("NAME_VOLUME_TO_BIOMASS_ASSUMPTION")
    Private Shared ReadOnly NAME_GROWTH_ASSUMPTION As String = GetStringResource("NAME_GROWTH_ASSUMPTION")
    Private Shared ReadOnly NAME_DISTURBANCE_AND_MANAGEMENT_ASSUMPTION As String = GetStringResource("NAME_DISTURBANCE_AND_MANAGEMENT_ASSUMPTION")
    Private Shared ReadOnly NAME_STAND_INITIALIZATION_ASSUMPTION As String = GetStringResource("NAME_STAND_INITIALIZATION_ASSUMPTION")
    Private Shared ReadOnly NAME_MODEL_RUN_ASSUMPTION As String = GetStringResource("NAME_MODEL_RUN_ASSUMPTION")
    Private Shared ReadOnly NAME_SIMULATION_ASSUMPTION As String = GetStringResource("NAME_SIMULATION_ASSUMPTION")
    Private Shared ReadOnly NAME_AFFORESTATION_DISTURBANCE_TYPE As String = GetStringResource("NAME_AFFORESTATION_DISTURBANCE_TYPE")
    Private Shared ReadOnly NAME_RUN_ASSUMPTION As String = GetStringResource("NAME_RUN_ASSUMPTION")
    Private Shared ReadOnly NAME_GROWTH_MULTIPLIER_ASSUMPTION As String = GetStringResource("NAME_GROWTH_MULTIPLIER_ASSUMPTION")
    Private Shared ReadOnly NAME_DISTURBANCE_MULTIPLIER_ASSUMPTION As String = GetStringResource("NAME_DISTURBANCE_MULTIPLIER_ASSUMPTION")
    Private Shared ReadOnly NAME_NONFOREST_SOIL_POOL_ASSUMPION As String = GetStringResource("NAME_NONFOREST_SOIL_POOL_ASSUMPION")
    Private Shared ReadOnly NAME_HISTORIC_GC_ASSUMPION As String = GetStringResource("NAME_HISTORIC_GC_ASSUMPION")
    Private Shared ReadOnly NAME_HISTORIC_DIST_ASSUMPION As String = GetStringResource("NAME_HISTORIC_DIST_ASSUMPION")

    'new assumption types for SPUGroup tables
    Private Shared ReadOnly NAME_SPUGROUP_CLIMATE_ASSUMPTION As String = GetStringResource("NAME_SPUGROUP_CLIMATE_ASSUMPTION")
    Private Shared ReadOnly NAME_SPUGROUP_DM_ASSUMPTION As String = GetStringResource("NAME_SPUGROUP_DM_ASSUMPTION")
    Private Shared ReadOnly NAME_SPUGROUP_GROWTH_ASSUMPTION As String = GetStringResource("NAME_SPUGROUP_GROWTH_ASSUMPTION")
    Private Shared ReadOnly NAME_SPUGROUP_TR_ASSUMPTION As String = GetStringResource("NAME_SPUGROUP_TR_ASSUMPTION")

    Private Shared ReadOnly DESC_SPUGROUP_CLIMATE_ASSUMPTION As String = GetStringResource("DESC_SPUGROUP_CLIMATE_ASSUMPTION")
    Private Shared ReadOnly DESC_SPUGROUP_DM_ASSUMPTION As String = GetStringResource("DESC_SPUGROUP_DM_ASSUMPTION")
    Private Shared ReadOnly DESC_SPUGROUP_GROWTH_ASSUMPTION As String = GetStringResource("DESC_SPUGROUP_GROWTH_ASSUMPTION")
    Private Shared ReadOnly DESC_SPUGROUP_TR_ASSUMPTION As String = GetStringResource("DESC_SPUGROUP_TR_ASSUMPTION")

    Private Shared ReadOnly DESC_CLIMATE_ASSUMPTION As String = GetStringResource("DESC_CLIMATE_ASSUMPTION")
    Private Shared ReadOnly DESC_BIOMASS_CONVERSION_ASSUMPTION As String = GetStringResource("DESC_BIOMASS_CONVERSION_ASSUMPTION")
    Private Shared ReadOnly DESC_BIOMASS_TURNOVER_ASSUMPTION As String = GetStringResource("DESC_BIOMASS_TURNOVER_ASSUMPTION")
    Private Shared ReadOnly DESC_DOM_TURNOVER_ASSUMPTION As String = GetStringResource("DESC_DOM_TURNOVER_ASSUMPTION")
    Private Shared ReadOnly DESC_DISTURBANCE_GROUP_ASSUMPTION As String = GetStringResource("DESC_DISTURBANCE_GROUP_ASSUMPTION")
    Private Shared ReadOnly DESC_DISTURBANCE_MATRIX_ASSUMPTION As String = GetStringResource("DESC_DISTURBANCE_MATRIX_ASSUMPTION")
    Private Shared ReadOnly DESC_VOLUME_TO_BIOMASS_ASSUMPTION As String = GetStringResource("DESC_VOLUME_TO_BIOMASS_ASSUMPTION")
    Private Shared ReadOnly DESC_GROWTH_ASSUMPTION As String = GetStringResource("DESC_GROWTH_ASSUMPTION")
    Private Shared ReadOnly DESC_DISTURBANCE_AND_MANAGEMENT_ASSUMPTION As String = GetStringResource("DESC_DISTURBANCE_AND_MANAGEMENT_ASSUMPTION")
    Private Shared ReadOnly DESC_STAND_INITIALIZATION_ASSUMPTION As String = GetStringResource("DESC_STAND_INITIALIZATION_ASSUMPTION")
    Private Shared ReadOnly DESC_MODEL_RUN_ASSUMPTION As String = GetStringResource("DESC_MODEL_RUN_ASSUMPTION")
    Private Shared ReadOnly DESC_SIMULATION_ASSUMPTION As String = GetStringResource("DESC_SIMULATION_ASSUMPTION")
    Private Shared ReadOnly DESC_AFFORESTATION_DISTURBANCE_TYPE As String = GetStringResource("DESC_AFFORESTATION_DISTURBANCE_TYPE")
    Private Shared ReadOnly DESC_RUN_ASSUMPTION As String = GetStringResource("DESC_RUN_ASSUMPTION")

    Private Shared ReadOnly DEFAULT_MULTIPLIER_GROWTH As Integer = 1
    Private Shared ReadOnly DEFAULT_MULTIPLIER_DISTURBANCE As Integer = 1
    Private Shared ReadOnly DEFAULT_MAX_PASSES_STABILIZE As Integer = 30
    Private Shared ReadOnly DEFAULT_MULTIPLIER_BIOMAX As Integer = 1
    Private Shared ReadOnly DEFAULT_TIME_STEP_SIZE As Integer = 1
    Private Shared ReadOnly DEFAULT_CLIENT_ID As Integer = 0
    Private Shared ReadOnly DEFAULT_YEAR_NUMBER As Integer = 1
    Private Shared ReadOnly DEFAULT_CRITEIA_ID As Integer = 1
    Private Shared ReadOnly Other_softwoods As Byte = 59
    Private Shared ReadOnly Other_hardwoods As Byte = 93
    ''' <summary>
    ''' Number of stand classifier sets AddDefaultStandClassifierset creates, one for each stand
    ''' number from 1 up to this value.
    ''' </summary>
    Public Shared standNumbers As Short = 10

    'Used in stage 3 to set the maximum age of the stands
    Public Shared maxAge As Short = 200
    ''' <summary>
    ''' Spacing of the default yield ages that AddNewForestTypeNameRelated passes to YieldLookupForm
    ''' for each new growth curve.
    ''' </summary>
    Public Shared yieldAgeInterval As Short = 10


    ''' <summary>
    ''' Seeds a new project in a fixed order: wildcard species names first, then the empty growth
    ''' curve and wildcard classifier set, then the mandatory classifiers before their values, and
    ''' AddDefaultAssumptionRecords last; any exception that method throws escapes the constructor.
    ''' </summary>
    Public Sub New(ByVal ProjectName As String)
        Dim speciesTypeID As Integer
        Dim forestTypeID As Short
        Dim canFICode As Short
        Dim canFIParentID As Short
        Dim genusID As Short
        Dim tmpdr As DataRow

        GeneratedDataset.SpeciesTypeForm.DisposeFrm()
        ' Only species types 1 and 2 are renamed, to the softwood and hardwood wildcard names;
        ' their other columns are read and written back unchanged so that UpdateRow keeps them.
        Dim drows() As DataRow = GeneratedDataset.SpeciesTypeForm.Table.Select("SpeciesTypeID in (1,2)")
        For Each tmpdr In drows
            speciesTypeID = Convert.ToInt32(tmpdr.Item("SpeciesTypeID"))
            forestTypeID = Convert.ToInt16(tmpdr.Item("ForestTypeID"))
            canFICode = Convert.ToInt16(tmpdr.Item("CanFI_Code"))
            canFIParentID = Convert.ToInt16(tmpdr.Item("DefaultSpeciesTypeID"))
            genusID = Convert.ToInt16(tmpdr.Item("GenusID"))
            Dim str As String = ""
            If speciesTypeID = 1 Then
                str = GetStringResource("QCValueSoftwood") '"Softwood Wildcard"
            ElseIf speciesTypeID = 2 Then
                str = GetStringResource("QCValueHardwood") '"Hardwood Wildcard"
            End If
            GeneratedDataset.SpeciesTypeForm.UpdateRow(CShort(speciesTypeID), str, _
                forestTypeID, canFICode, canFIParentID, genusID)
        Next
        ' Saves the two renamed species rows before any other record is added.
        GeneratedDataset.SpeciesTypeForm.GetInstance.UpdateDataSet()

        'set the default empty growth curve
        GeneratedDataset.GCForm.UpdateRow(-1, GetStringResource("tblGCEmptyGrowthCurve"), -1, 1, False, 0) 'GC record

        'set the default empty classifier set
        GeneratedDataset.ClassifierSetsForm.UpdateRow(-1, True, GetStringResource("tblClassifierSetsWildCard"))

        'All the classifier names
        ClassifierNames = New ArrayList
        ' Both lists start empty for each new project; GetAllDefinedClassifiers and DeleteForStep3
        ' depend on them being allocated here.
        AryLstForesTypeIDsAddedInStep3 = New ArrayList
        'Add the mandadory classifier and its values (for stand, leading species and landcover (optional until stage 3, but will persist))
        AddMandatoryClassifierAndValues()
        ' The project name is passed on so the run, simulation and stand initialization rows can
        ' carry it in their names.
        AddDefaultAssumptionRecords(ProjectName)
    End Sub

    ''' <summary>
    ''' Drops only the shared instance reference; the shared id fields, lists and settings keep
    ''' their values.
    ''' </summary>
    Public Shared Sub ResetDatabase()
        databaseRecordsInst = Nothing
    End Sub

    Public Shared Sub AddMandatoryClassifierAndValues()
        '1. Add mandatory classifier "Stand" which is hidden to project designers and loaded with a single stand value
        '2. Add mandatory classifier "LeadingSpecies" which is loaded with "softwood" and "hardwood" values initially
        '3. Add mandatory classifier "Landcover" which is loaded with "forest" and "non-forest" values initially

        Dim classifyID As Short = GeneratedDataset.Utilities.GetNextIndex(GeneratedDataset.ClassifiersForm.Table)
        Dim AddOK As Boolean
        ' Each classifier takes the next free index from the table and uses it for all three id
        ' arguments; the Boolean results land in AddOK and are not checked, so a failed insert
        ' does not stop the method.
        AddOK = GeneratedDataSetWrapper.ClassifiersForm.AddRow(DEFAULT_RECORD_KEY, GetStringResource("SLPCStandClassifierName"), classifyID, classifyID, classifyID)

        classifyID = GeneratedDataset.Utilities.GetNextIndex(GeneratedDataset.ClassifiersForm.Table)
        AddOK = GeneratedDataSetWrapper.ClassifiersForm.AddRow(DEFAULT_RECORD_KEY, GetStringResource("SLPCLeadingSpeciesClassifierName"), classifyID, classifyID, classifyID)

        classifyID = GeneratedDataset.Utilities.GetNextIndex(GeneratedDataset.ClassifiersForm.Table)
        AddOK = GeneratedDataSetWrapper.ClassifiersForm.AddRow(DEFAULT_RECORD_KEY, GetStringResource("SLPCLandCoverClassifierName"), classifyID, classifyID, classifyID)

        ' The value rows address the classifiers by fixed ids, CLASSIFIER_ID_OFFSET plus 1, 2 and
        ' 3, not by classifyID, so these must be the ids the three inserts above received; going
        ' by the descriptions, +1 gets the stand wildcard, +2 the species wildcard and +3 the
        ' land-cover wildcard, each as value 1 with code ?.
        AddOK = GeneratedDataSetWrapper.ClassifierValuesForm.AddRow(Util.CLASSIFIER_ID_OFFSET + 3, 1, "?", GetStringResource("SLPCLandCoverWildcardClassifierDescription"))

        AddOK = GeneratedDataSetWrapper.ClassifierValuesForm.AddRow(Util.CLASSIFIER_ID_OFFSET + 2, 1, "?", GetStringResource("SLPCSpeciesWildcardClassifierDescription"))

        AddOK = GeneratedDataSetWrapper.ClassifierValuesForm.AddRow(Util.CLASSIFIER_ID_OFFSET + 1, 1, "?", GetStringResource("SLPCStandWildcardClassifierDescription"))

        ' The second argument is a fixed value number: FOREST_ONLY becomes value 4 of classifier
        ' offset + 3, and NON_FOREST below becomes value 6 of classifier offset + 2.
        AddOK = GeneratedDataSetWrapper.ClassifierValuesForm.AddRow(Util.CLASSIFIER_ID_OFFSET + 3, 4, Util.FOREST_ONLY, Util.FOREST_ONLY)

        'The non-forested classifier value is considered mandatory, so NonForest will be added immediately, just like Stand*, landcover* types and their wild card values.

        AddOK = GeneratedDataSetWrapper.ClassifierValuesForm.AddRow(Util.CLASSIFIER_ID_OFFSET + 2, 6, Util.NON_FOREST, Util.NON_FOREST)

    End Sub

    'Initialization of all assumption tables
    Private Shared Sub AddDefaultAssumptionRecords(ByVal ProjectName As String)
        ' Each scenario table gets one row keyed DEFAULT_RECORD_KEY; these first results are not
        ' collected into CopyOK, so only the stand initialization, run, simulation and
        ' biomass-to-carbon steps can make the method throw.
        Dim CopyOK As Boolean = True
        GeneratedDataSetWrapper.RunGrowthScenarioForm.AddRow(DEFAULT_RECORD_KEY, NAME_GROWTH_ASSUMPTION, _
                                                             DESC_GROWTH_ASSUMPTION)
        GeneratedDataSetWrapper.RunClimateScenarioForm.AddRow(DEFAULT_RECORD_KEY, NAME_CLIMATE_ASSUMPTION, _
                                                             DESC_CLIMATE_ASSUMPTION)
        GeneratedDataSetWrapper.RunDOMTurnoverScenarioForm.AddRow(DEFAULT_RECORD_KEY, NAME_DOM_TURNOVER_ASSUMPTION, _
                                                             DESC_DOM_TURNOVER_ASSUMPTION)
        GeneratedDataSetWrapper.RunBiomassConversionScenarioForm.AddRow(DEFAULT_RECORD_KEY, NAME_BIOMASS_CONVERSION_ASSUMPTION, _
                                                             DESC_BIOMASS_CONVERSION_ASSUMPTION)
        GeneratedDataSetWrapper.RunBiomassTurnoverScenarioForm.AddRow(DEFAULT_RECORD_KEY, NAME_BIOMASS_TURNOVER_ASSUMPTION, _
                                                             DESC_BIOMASS_TURNOVER_ASSUMPTION)
        GeneratedDataSetWrapper.RunDMScenarioForm.AddRow(DEFAULT_RECORD_KEY, NAME_DISTURBANCE_MATRIX_ASSUMPTION, _
                                                             DESC_DISTURBANCE_MATRIX_ASSUMPTION, True, True)
        GeneratedDataSetWrapper.RunDisturbanceScenarioForm.AddRow(DEFAULT_RECORD_KEY, NAME_DISTURBANCE_AND_MANAGEMENT_ASSUMPTION, _
                                                             DESC_DISTURBANCE_AND_MANAGEMENT_ASSUMPTION, True, True)
        ' The growth and disturbance multiplier rows, and the three stand initialization scenario
        ' rows below, use their name string as the description as well.
        GeneratedDataSetWrapper.RunGrowthMultScenarioForm.AddRow(DEFAULT_RECORD_KEY, NAME_GROWTH_MULTIPLIER_ASSUMPTION, _
                                                        NAME_GROWTH_MULTIPLIER_ASSUMPTION, True, True)
        GeneratedDataSetWrapper.RunDistMultScenarioForm.AddRow(DEFAULT_RECORD_KEY, NAME_DISTURBANCE_MULTIPLIER_ASSUMPTION, _
                                                        NAME_DISTURBANCE_MULTIPLIER_ASSUMPTION, True, True)

        'initialize these 3 assumptions.
        GeneratedDataSetWrapper.StandInitNonForestScenarioForm.AddRow(DEFAULT_RECORD_KEY, NAME_NONFOREST_SOIL_POOL_ASSUMPION, _
                                                             NAME_NONFOREST_SOIL_POOL_ASSUMPION, True, True)
        GeneratedDataSetWrapper.StandInitHistoricGCScenarioForm.AddRow(DEFAULT_RECORD_KEY, NAME_HISTORIC_GC_ASSUMPION, _
                                                             NAME_HISTORIC_GC_ASSUMPION, True, True)
        GeneratedDataSetWrapper.StandInitDistScenarioForm.AddRow(DEFAULT_RECORD_KEY, NAME_HISTORIC_DIST_ASSUMPION, _
                                                             NAME_HISTORIC_DIST_ASSUMPION, True, True)

        ' Every foreign key of the stand initialization row is DEFAULT_RECORD_KEY, pointing it at
        ' the single default row just added to each scenario table; its name is the resource
        ' pattern filled with ProjectName.
        CopyOK = GeneratedDataSetWrapper.StandInitializationForm.AddRow(DEFAULT_RECORD_KEY, _
            String.Format(NAME_STAND_INITIALIZATION_ASSUMPTION, ProjectName), _
            DESC_STAND_INITIALIZATION_ASSUMPTION, _
            DEFAULT_RECORD_KEY, _
            DEFAULT_RECORD_KEY, _
            DEFAULT_RECORD_KEY, _
            DEFAULT_RECORD_KEY, _
            DEFAULT_RECORD_KEY, _
            DEFAULT_RECORD_KEY, _
            DEFAULT_RECORD_KEY, _
            DEFAULT_RECORD_KEY, _
            DEFAULT_RECORD_KEY, _
            DEFAULT_RECORD_KEY, _
            DEFAULT_RECORD_KEY, _
              True, True)

        ' The run row links to the default scenarios through Util.DEFAULT_KEY; because And does
        ' not short-circuit, this AddRow still runs after an earlier failure, so every row is
        ' attempted before the check below.
        CopyOK = CopyOK And GeneratedDataSetWrapper.RunTableForm.AddRow(DEFAULT_RECORD_KEY, 100, String.Format(NAME_RUN_ASSUMPTION, ProjectName), DESC_RUN_ASSUMPTION, _
                                                           Util.DEFAULT_KEY, Util.DEFAULT_KEY, _
                                                           Util.DEFAULT_KEY, Util.DEFAULT_KEY, Util.DEFAULT_KEY, _
                                                           Util.DEFAULT_KEY, Util.DEFAULT_KEY, Util.DEFAULT_KEY, Util.DEFAULT_KEY, _
                                                           DEFAULT_CLIENT_ID, False, True, True)

        CopyOK = CopyOK And GeneratedDataSetWrapper.SimulationAssumptionForm.AddRow(DEFAULT_RECORD_KEY, _
            String.Format(NAME_SIMULATION_ASSUMPTION, ProjectName), _
            DESC_SIMULATION_ASSUMPTION, Util.DEFAULT_KEY, Util.DEFAULT_KEY, _
            " ", " ", _
            Util.RULERS_VERSION_ID, Util.NUMBER_OF_YEARS_IN_TIMESTEP, True, True)

        ' Copying the library biomass-to-carbon factors is part of the same all-or-nothing check;
        ' CopyDefaultBiomassToCarbion also saves that table itself.
        CopyOK = CopyOK And CopyDefaultBiomassToCarbion()

        ' A plain exception with no message is raised when any collected step reported False; rows
        ' already added are not removed here.
        If Not CopyOK Then
            Throw New System.Exception
        End If

    End Sub

    Private Shared Function AddDMAndValueLookupByCopyDefault(ByVal dmDefaultAssociationRow() As DataRow, _
                                                      ByVal DistTypeID As Short) As Boolean
        Dim retVal As Boolean = False

        Dim dmDefaultRow As DataRow
        For Each dmDefaultRow In dmDefaultAssociationRow
        Next


        Return retVal
    End Function

    ''' <summary>
    ''' Copies each library matrix value row of defaultDmId into the generated DMValuesLookup table
    ''' under the shared newDMID, so the caller must set newDMID first, as
    ''' AddDisturbanceTypeRelatedRecords does just before calling.
    ''' </summary>
    Private Shared Function CopyDMValuesLookup(ByVal defaultDmId As Short) As Boolean

        Dim dvLookup As DataView

        dvLookup = ArchiveIndexDataset.DMValuesLookupForm.Table.DefaultView
        ' Setting RowFilter on the table's DefaultView narrows it to one DMID; for DMID 7 the
        ' filter text is [DMID] = 7.
        dvLookup.RowFilter = "[DMID] = " & CStr(defaultDmId)
        Dim rowslookup As DataRowView
        Dim toRow As Byte, fromRow As Byte, proportion As Single
        Dim retVal As Boolean = True

        For Each rowslookup In dvLookup
            ' DMRow and DMColumn go to AddRow as its to and from positions; the implicit
            ' conversions to Byte and Single rely on Option Strict being off, and a value above
            ' 255 throws OverflowException.
            toRow = rowslookup.Row("DMRow")
            fromRow = rowslookup.Row("DMColumn")
            proportion = rowslookup.Row("Proportion")

            retVal = GeneratedDataset.DMValuesLookupForm.AddRow(newDMID, toRow, fromRow, proportion, False, False)
        Next

        ' Holds the result of the last AddRow only, and stays True when the filter matches no
        ' rows.
        Return retVal
    End Function

    ''' <summary>
    ''' Adds two default lookups that differ only in their third argument, 1 and 2;
    ''' DeleteSpeciesAndRelatedRecords removes the run biomass turnover lookups (1, 1) and (1, 2)
    ''' when step 1 is undone.
    ''' </summary>
    Public Shared Function AddDefaultSoftHardWoodSpeciesData() As Boolean
        Dim retVal As Boolean
        retVal = True
        retVal = GeneratedDataSetWrapper.SpeciesTypeForm.AddBioTotalStemwoodAndRunBiomassTurnoverScenarioLookup(1, 1, 1, 1) And retVal
        retVal = GeneratedDataSetWrapper.SpeciesTypeForm.AddBioTotalStemwoodAndRunBiomassTurnoverScenarioLookup(1, 1, 2, 1) And retVal
        Return retVal
    End Function

    'The new assumptions for each spu group created are populated with only one default record per SPUGroup added.
    Public Shared Function AddDefaultSPUGroupAssumptionAndLookupRecords() As Boolean

        ' Adds one default climate and growth scenario row for the group with their run lookups,
        ' then copies the top and stump proportions of the library admin boundary reached from SPU
        ' 1.
        Dim lngDefAdmin As Integer
        Dim rowDefAdminBoundary As DataRow
        Dim lngDefCompilationScenarioID As Integer
        Dim rowDefCompilationScenarioLookup As DataRow
        Dim softTopProportion As Single
        Dim softStumpProportion As Single
        Dim hardTopProportion As Single
        Dim hardStumpProportion As Single
        Dim retVal As Boolean

        Dim RecordKey As Integer = 1
        Dim RecordKey16 As Short = 1

        ' Each assignment replaces retVal, so the function returns only the result of the final
        ' AddRow.
        retVal = GeneratedDataSetWrapper.SPUGroupClimateScenarioForm.AddRow(RecordKey, DESC_SPUGROUP_CLIMATE_ASSUMPTION, DESC_SPUGROUP_CLIMATE_ASSUMPTION, DEFAULT_RECORD_KEY)
        retVal = GeneratedDataSetWrapper.SPUGroupGrowthScenarioForm.AddRow(RecordKey16, NAME_SPUGROUP_GROWTH_ASSUMPTION, NAME_SPUGROUP_GROWTH_ASSUMPTION, DEFAULT_RECORD_KEY)
        retVal = GeneratedDataSetWrapper.RunClimateScenarioLookupForm.AddRow(DEFAULT_RECORD_KEY, DEFAULT_RECORD_KEY, DEFAULT_RECORD_KEY)
        retVal = GeneratedDataSetWrapper.RunGrowthScenarioLookupForm.AddRow(DEFAULT_RECORD_KEY, DEFAULT_RECORD_KEY, DEFAULT_RECORD_KEY)

        'set growthstump, top proportions
        lngDefCompilationScenarioID = (CType(ArchiveIndexDataset.SPUDefaultForm.Table.Select("SPUID = " & 1)(0), ArchiveIndexDataset.SPUDefaultData.tblSPUDefaultRow)).SPUDefaultID
        rowDefCompilationScenarioLookup = ArchiveIndexDataset.CompilationScenarioLookupDefaultForm.Table.Select("SPUDefaultID = " & CStr(lngDefCompilationScenarioID))(0)
        lngDefAdmin = rowDefCompilationScenarioLookup("AdminBoundaryid")
        rowDefAdminBoundary = ArchiveIndexDataset.AdminBoundaryDefaultForm.Table.Select("AdminBoundaryID = " & lngDefAdmin)(0)
        softTopProportion = rowDefAdminBoundary("SoftwoodTopProportion")
        softStumpProportion = rowDefAdminBoundary("SoftwoodStumpProportion")
        hardTopProportion = rowDefAdminBoundary("HardwoodTopProportion")
        hardStumpProportion = rowDefAdminBoundary("HardwoodStumpProportion")
        ' The three leading keys are fixed at 1, the same value as DEFAULT_RECORD_KEY used for the
        ' rows above.
        retVal = GeneratedDataSetWrapper.RunGrowthTopStumpProportionForm.AddRow(1, 1, 1, softTopProportion, softStumpProportion, hardTopProportion, hardStumpProportion, True, True)

        Return retVal

    End Function

    ''' <summary>
    ''' Creates the project's admin boundary, eco boundary, SPU, SPU group and group lookup under
    ''' the shared new* ids, named after the chosen library boundaries; the result is the last
    ''' AddRow's, returned as Object since no As clause is given.
    ''' </summary>
    Public Shared Function AddLocationRelatedRecords(ByVal defaultAdmId As Short, ByVal defaultEcoId As Short)
        Dim retVal As Boolean = True
        ' FindBy returns Nothing for an unknown id, and the property access then throws.
        Dim admBndName As String = ArchiveIndexDataset.AdminBoundaryDefaultForm.Table.FindByAdminBoundaryID(defaultAdmId).AdminBoundaryName
        Dim ecoBndName As String = ArchiveIndexDataset.EcoBoundaryDefaultForm.Table.FindByEcoBoundaryID(defaultEcoId).EcoBoundaryName
        Dim defaultSpuId As Integer = 1
        ' The library SPU matching both chosen boundaries replaces the initial 1; the new SPU row
        ' stores it as its DefaultSPUID, which later copies such as the undisturbed matrix lookup
        ' use to reach library data.
        defaultSpuId = ArchiveIndexDataset.SPUDefaultForm.GetSPUDefaultIDByDefalutAdminAndEco(CInt(defaultAdmId), CInt(defaultEcoId))

        retVal = GeneratedDataSetWrapper.AdminBoundaryForm.AddRow(newAdminBoundaryId, admBndName, CType(defaultAdmId, Integer))
        retVal = GeneratedDataSetWrapper.EcoBoundaryForm.AddRow(newEcoBoundaryId, ecoBndName, CType(defaultEcoId, Integer))
        retVal = GeneratedDataSetWrapper.SPUForm.AddRow(newSPUID, newAdminBoundaryId, defaultSpuId, newEcoBoundaryId, -1, True, True, False)
        ' The group name is a resource pattern filled with newSPUID; with newSPUID 5, a {0} in the
        ' pattern becomes 5.
        Dim spgroupName As String = String.Format(GetStringResource("SLPCSPUGroupForSPUID"), newSPUID)
        retVal = GeneratedDataSetWrapper.SPUGroupForm.AddRow(newSPUGroupID, spgroupName, True, False)
        retVal = GeneratedDataSetWrapper.SPUGroupLookupForm.AddRow(newSPUGroupID, newSPUID, True, True)
        Return retVal
    End Function

    ''' <summary>
    ''' Species names become values of classifier offset + 2 and afforestation pre-type names values
    ''' of offset + 3, the classifiers that got the species and land-cover wildcards; only the
    ''' second call's result is returned.
    ''' </summary>
    Public Shared Function AddClassifierValues(ByVal dvSelectedSpecies As DataView, ByVal dvSelectedAffPreType As DataView) As Boolean
        Dim retVal As Boolean
        retVal = GeneratedDataSetWrapper.ClassifierValuesForm.AddClassifierValues(Util.CLASSIFIER_ID_OFFSET + 2, "SpeciesTypeName", dvSelectedSpecies)
        retVal = GeneratedDataSetWrapper.ClassifierValuesForm.AddClassifierValues(Util.CLASSIFIER_ID_OFFSET + 3, "Name", dvSelectedAffPreType)
        Return retVal
    End Function

    ''' <summary>
    ''' Copies each selected library disturbance type not yet defined in the project, with its
    ''' transition, disturbance group and matrix records, then saves the touched tables and commits;
    ''' the return is whichever AddRow ran last.
    ''' </summary>
    Public Shared Function AddDisturbanceTypeRelatedRecords(ByRef dtSelectedDistType As DataTable)
        Dim retVal As Boolean = True
        Dim defaultDistTypeId As Short = 0
        Dim distTypeDesc As String
        Dim newDistTypeID As Short
        Dim distTypeName As String
        Dim defaultEcoId As Short
        Dim strFilterEntry As String
        Dim dmrows() As DataRow
        Dim isMultiYear As Boolean
        Dim isStandReplacing As Boolean
        Dim multiYearCount As Integer
        Dim isOnOffSwitch As Boolean
        Dim defaultDisturbanceGroupName As String
        Dim isDefaultDisturbanceGroup As Boolean
        Dim defaultSPUGroupTRScenarioName As String
        Dim defaultSPUGroupTRScenarioRecordKey As Short

        ' Spans every disturbance type in this call, so a DMID shared by two types is copied with
        ' its values only once and merely linked the second time.
        Dim HashtableOfDMIDsAddedAlready As New Hashtable()

        'utilize default soil and library tables to populate 
        'SPUGroupTRScenario, DisturbanceGroupScenario, DMScenarioLookup, DMValuesLookup, 
        'and DMAssociation records if any condition is fulfilled:

        'Condition #1: The disturbance type is defined by the user

        'Condition #2: The disturbance type is not one user-defined but it applies to the selected spu candidates at the
        'highest level of resolution (admin and eco).

        'Obtain each distTypeName contained in the SelectedDistTypeRows table

        For Each selectedDistTypeRow As DataRow In dtSelectedDistType.Rows
            distTypeName = CType(selectedDistTypeRow("DistTypeName"), String)

            'Check if DistTypeIsDefined in the user's intput GUI
            If GeneratedDataset.DisturbanceTypeForm.DistTypeNameDefined(distTypeName) Then

            Else
                ' FindByDistTypeID returns Nothing for an unknown id, and the property reads below
                ' then throw.
                defaultDistTypeId = CType(selectedDistTypeRow("DefaultDistTypeId"), Short)

                Dim tblDistTypeDefaultRow As ArchiveIndexDataset.DisturbanceTypeDefaultData.tblDisturbanceTypeDefaultRow

                tblDistTypeDefaultRow = ArchiveIndexDataset.DisturbanceTypeDefaultForm.Table.FindByDistTypeID(defaultDistTypeId)

                distTypeDesc = tblDistTypeDefaultRow.Description
                isMultiYear = tblDistTypeDefaultRow.IsMultiYear
                isStandReplacing = tblDistTypeDefaultRow.IsStandReplacing
                isOnOffSwitch = tblDistTypeDefaultRow.OnOffSwitch
                multiYearCount = tblDistTypeDefaultRow.MultiYearCount

                'when distTypeName defined by user, distTypeId is the unique distTypeId created by system,
                'default distTypeId is the distTypeId of the system-supplied disturbance type
                isDefaultDisturbanceGroup = False

                ' newDistTypeID is passed here and then used as the disturbance type key for every
                ' scenario, association and lookup row of this type below.
                retVal = GeneratedDataSetWrapper.DisturbanceTypeForm.AddRow(newDistTypeID, distTypeName, _
                                                                    isOnOffSwitch, distTypeDesc, defaultDistTypeId, _
                                                                    isStandReplacing, isMultiYear, multiYearCount, _
                                                                    isDefaultDisturbanceGroup, False, False)

                'assign the distTypeName to the name and description of the SPUGroupTRScenario created directly below this line of code.
                defaultSPUGroupTRScenarioName = String.Format(GetStringResource("SLPCSPUGroupTransitionFor"), distTypeName)
                ' The transition scenario is added with record key 0 and tied to newSPUGroupID;
                ' the disturbance group row below refers to it through the same variable.
                defaultSPUGroupTRScenarioRecordKey = 0
                retVal = GeneratedDataSetWrapper.SPUGroupTRScenarioForm.AddRow(defaultSPUGroupTRScenarioRecordKey, defaultSPUGroupTRScenarioName, _
                                                    defaultSPUGroupTRScenarioName, newDistTypeID, _
                                                    newSPUGroupID, False, False)

                'assign the distTypeName to the name of the DisturbanceGroupScenario created directly below this line of code.
                'Assign the SPUGroupTRScenarioID to the SPUGroupTRScenarioID column of the DisturbanceGroupScenario and set foreign keys to the default disturbance group scenario record, the default record in the active project's
                'SPUGroupGrowthScenarioID column.  This gives us default receiving growth and default mortality.
                defaultDisturbanceGroupName = String.Format(GetStringResource("SLPCDisturbanceGroupAssumptionFor"), distTypeName)
                ' The group row uses DEFAULT_RECORD_KEY for its own key and for the default growth
                ' scenario, ties to the transition scenario and disturbance type just added, and
                ' passes -1 for two later arguments.
                retVal = GeneratedDataSetWrapper.DisturbanceGroupScenarioForm.AddRow(DEFAULT_RECORD_KEY, defaultDisturbanceGroupName, _
                                                    defaultDisturbanceGroupName, _
                                                    DEFAULT_RECORD_KEY, newSPUGroupID, defaultSPUGroupTRScenarioRecordKey, newDistTypeID, CType(1, Short), 0, _
                                                    False, -1, -1, False, False)

                ' need to join DMAssociation with DMScenarioLookup and DMValuesLookup
                If defaultDistTypeId <> Util.UNDISTURBED_ID Then
                    ' The eco boundary row added by AddLocationRelatedRecords must already exist,
                    ' so that method has to run before this one.
                    defaultEcoId = GeneratedDataset.EcoBoundaryForm.Table.FindByEcoBoundaryID(newEcoBoundaryId).DefaultEcoBoundaryID

                    strFilterEntry = "[DefaultDisturbanceTypeID] = " & CType(defaultDistTypeId, String) & _
                                    " AND [DefaultEcoBoundaryID] = " & CType(defaultEcoId, String)
                    dmrows = ArchiveIndexDataset.DMAssociationDefaultForm.Table.Select(strFilterEntry)
                Else
                    Dim SpuDefId As Integer = _
                        CType(GeneratedDataset.SPUForm.Table.Select("SPUID = " & 1)(0),
                        GeneratedDataset.SPUData.tblSPURow).DefaultSPUID
                    dmrows = ArchiveIndexDataset.DMForm.GetDMAssociationSPUDefaultForSPUID(SpuDefId, defaultDistTypeId)
                End If

                Dim firstTimeThrough As Boolean = True

                ' Nothing more is added for this type when no association rows are found.
                If Not IsNothing(dmrows) And dmrows.Length > 0 Then
                    Dim tempDMID As Short

                    ' Starts at 0 and is passed as the scenario key to the type's DM scenario,
                    ' every association row and the run lookup, tying them together.
                    Dim highestSPUGroupDMAssumptionID As Short = 0
                    For Each tempdmrows As DataRow In dmrows
                        With tempdmrows
                            Dim DMIDAddedAlready As Boolean
                            DMIDAddedAlready = HashtableOfDMIDsAddedAlready.Contains(.Item("DMID"))
                            ' A DMID seen earlier in this call is only reused: newDMID is set so
                            ' the association below links to it, and no second copy is made.
                            If DMIDAddedAlready Then
                                newDMID = CType(.Item("DMID"), Short)
                            Else
                                ' The hashtable value is never read; only the set of keys matters.
                                HashtableOfDMIDsAddedAlready.Add(.Item("DMID"), 1)  'second data item not used in conjunction with first item
                                tempDMID = CType(.Item("DMID"), Short)

                                Dim AdditionalNeededColumnData As ArchiveIndexDataset.DMData.tblDMRow
                                AdditionalNeededColumnData = ArchiveIndexDataset.DMForm.Table.FindByDMID(tempDMID)
                                ' newDMID has to be assigned before CopyDMValuesLookup, because
                                ' that method writes its rows under newDMID; the copied DM keeps
                                ' its library DMID.
                                newDMID = AdditionalNeededColumnData.DMID
                                retVal = GeneratedDataSetWrapper.DMForm.AddRowWithExistingDMID(AdditionalNeededColumnData.DMID, _
                                                            AdditionalNeededColumnData.Name, _
                                                            AdditionalNeededColumnData.Description, _
                                                            AdditionalNeededColumnData.DMStructureID, True, True)

                                retVal = CopyDMValuesLookup(AdditionalNeededColumnData.DMID)

                            End If
                            ' Only the first association row of a type also creates the DM
                            ' scenario and the run lookup, so a type with three library
                            ' associations gets one scenario, one lookup and three association
                            ' rows.
                            If firstTimeThrough Then
                                'Make sure that no matter how big, the Default TR and DG Default Names and Descriptions fit the available space
                                'in our new tables such as SPUGroupDMScenario,
                                If distTypeName.Length > 150 Then
                                    distTypeName = distTypeName.Substring(0, 150)
                                End If

                                If distTypeDesc.Length > 255 Then
                                    distTypeDesc = distTypeDesc.Substring(0, 255)
                                End If

                                'one disturbance type may have multiple dm, 
                                'and one dm may be related to multiple spus, therefore a lookup table
                                'DMScenarioLookup with DMScenarioID, spuId, distTypeID as fields is created

                                retVal = GeneratedDataSetWrapper.SPUGroupDMScenarioForm.AddRow(highestSPUGroupDMAssumptionID, _
                                                    distTypeName, _
                                                    distTypeDesc, _
                                                    newDistTypeID, _
                                                    newSPUGroupID, _
                                                    False, False)


                            End If

                            ' Every association row, whether its DMID is new or reused, carries
                            ' the library AnnualOrder, Name and Description.
                            retVal = GeneratedDataSetWrapper.DMAssociationForm.AddRow(newDMID, _
                                                        newDistTypeID, _
                                                        highestSPUGroupDMAssumptionID, _
                                                        CType(.Item("AnnualOrder"), Short), _
                                                        CType(.Item("Name"), String), _
                                                        CType(.Item("Description"), String), False, False)

                            If firstTimeThrough Then
                                retVal = GeneratedDataSetWrapper.RunDMScenarioLookupForm.AddRow(DEFAULT_RECORD_KEY, highestSPUGroupDMAssumptionID, newSPUID, newDistTypeID, False, False)
                            End If
                            firstTimeThrough = False

                        End With
                    Next
                End If
            End If
        Next

        ' Saving happens table by table only after every selected type has been processed, and the
        ' commit comes last.
        GeneratedDataset.DisturbanceTypeForm.GetInstance.UpdateDataSet()
        GeneratedDataset.SPUGroupTRScenarioForm.GetInstance.UpdateDataSet()
        GeneratedDataset.DisturbanceGroupScenarioForm.GetInstance.UpdateDataSet()
        GeneratedDataset.DMForm.GetInstance.UpdateDataSet()
        GeneratedDataset.SPUGroupDMScenarioForm.GetInstance.UpdateDataSet()
        GeneratedDataset.DMValuesLookupForm.GetInstance.UpdateDataSet()
        GeneratedDataset.DMAssociationForm.GetInstance.UpdateDataSet()
        GeneratedDataset.RunDMScenarioLookupForm.GetInstance.UpdateDataSet()

        GeneratedDataset.Utilities.CommitTransaction()

        Return retVal

    End Function

    ''' <summary>
    ''' Copies the selected library species types for newSPUID, which therefore must already be set,
    ''' using DEFAULT_RECORD_KEY for the two default keys.
    ''' </summary>
    Public Shared Function AddNewSpeciesAndRelatedRecords(ByRef SelectedSpeciesTypes As ArrayList) As Boolean
        Dim bRetVal As Boolean = False

        bRetVal = GeneratedDataSetWrapper.SpeciesTypeForm.AddSpeciesTypeByCopyingDefault(newSPUID, SelectedSpeciesTypes, DEFAULT_RECORD_KEY, DEFAULT_RECORD_KEY, False)

        Return bRetVal
    End Function

    ''' <summary>
    ''' Creates the classifier set for a forest type name and, unless it is non-forest, a growth
    ''' curve with its group, species and default yield ages; ClassifierSetID is set by reference
    ''' even when the method then returns False for a duplicate.
    ''' </summary>
    Public Shared Function AddNewForestTypeNameRelated(ByVal forestTypeName As String, ByRef ClassifierSetID As Short) As Boolean
        Dim result As Boolean = False
        Dim Duplicate As Boolean = False
        If Util.IsForestTypeValid(forestTypeName) Then
            ' Any name containing NON_FOREST takes this branch: one classifier set and an
            ' association to growth curve key -1, the empty curve the constructor adds, with no
            ' curve of its own.
            If forestTypeName.IndexOf(Util.NON_FOREST) <> -1 Then
                ' add only one classifier set for non-forest
                ClassifierSetID = GeneratedDataSetWrapper.ClassifierSetsForm.AddClassifierSetWithCheckDupicalte(forestTypeName, False, Duplicate)

                result = GeneratedDataSetWrapper.GCAssociationForm.AddRow(ClassifierSetID, -1, Util.DEFAULT_KEY)
                Return result
            End If

            ' wildcard check
            If forestTypeName.IndexOf(Util.WILDCARD) <> -1 Then
                Dim st As String() = forestTypeName.Split(",".ToCharArray)
                For i As Integer = 0 To st.Length - 1
                    Dim s As String = st(i)
                    If s.IndexOf(Util.WILDCARD) <> -1 Then
                    End If
                Next
                ' Wildcard and plain names are both stored with the True flag, while the
                ' non-forest set above uses False.
                ClassifierSetID = GeneratedDataSetWrapper.ClassifierSetsForm.AddClassifierSetWithCheckDupicalte(forestTypeName, True, Duplicate)
            Else ' non-wildcard case
                ClassifierSetID = GeneratedDataSetWrapper.ClassifierSetsForm.AddClassifierSetWithCheckDupicalte(forestTypeName, True, Duplicate)
            End If

        Else
            Return False
        End If

        ' A duplicate set stops here before any growth curve is added, so a repeated forest type
        ' name gives False and no new curve.
        If Duplicate Then Return False

        ' The growth curve, group, group lookup and species rows all use GCReccordKey, which
        ' starts at 0, and toAge takes maxAge at call time.
        Dim GCReccordKey As Integer = 0
        Dim toAge As Integer = maxAge
        Const minMaxDefault As Integer = 0

        Dim tmpSpeciesTypeID As Short
        Dim spuGrpID As Short
        Dim yearInterval As Integer
        Dim newGCSpeciesKey As Integer = 0
        spuGrpID = newSPUGroupID
        ' The curve is tied to the current newSPUGroupID and runs to toAge.
        result = GeneratedDataSetWrapper.GCForm.AddRow(GCReccordKey, forestTypeName, ClassifierSetID, spuGrpID, True, toAge)

        ' The group name fills a resource pattern with the name of the classifier set just
        ' created.
        result = GeneratedDataSetWrapper.GCGroupForm.AddRow(GCReccordKey, String.Format(GetStringResource("SLPCGrowthCurveName"), GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(ClassifierSetID).Name))
        result = GeneratedDataSetWrapper.GCGroupLookupForm.AddRow(CShort(GCReccordKey), GCReccordKey)

        'Compare toAge value with 0
        If toAge > minMaxDefault Then
            'newGCSpeciesKey set to 0, first species starts at 0
            tmpSpeciesTypeID = CType(Util.FindLeadingSpeciesIDByForestTypeName(forestTypeName), Short)
            ' The curve's single species row uses the leading species found from the forest type
            ' name.
            result = GeneratedDataSetWrapper.GCSpeciesForm.AddRow(newGCSpeciesKey, GCReccordKey, tmpSpeciesTypeID, 1, -9, -1.0)

            ' With maxAge 200 and yieldAgeInterval 10, AddDefaultAgeVolume receives toAge 200 and
            ' interval 10; when maxAge is 0 or less, no species or yield rows are added.
            yearInterval = yieldAgeInterval
            'set default ages for growth value of zero
            result = GeneratedDataSetWrapper.YieldLookupForm.AddDefaultAgeVolume(newGCSpeciesKey, toAge, yearInterval)

        End If

        ' The closing association links the classifier set to the new curve; its result is the one
        ' returned.
        result = GeneratedDataSetWrapper.GCAssociationForm.AddRow(ClassifierSetID, GCReccordKey, Util.DEFAULT_KEY)

        Return result

    End Function

    ''' <summary>
    ''' Builds one classifier set string per stand and returns True only if every set was added; the
    ''' result is returned as Object because no As clause is given.
    ''' </summary>
    Public Shared Function AddDefaultStandClassifierset()

        Dim allStandsAdded As Boolean = True

        Dim numCols As Integer = GeneratedDataset.ClassifiersForm.Table.Rows.Count
        Dim tmpdr As GeneratedDataset.ClassifiersData.tblClassifiersRow
        Dim quoted(numCols - 1) As String
        Dim classifierSetString As String
        Dim i As Integer
        Dim standColumnNumber As Integer

        ' Finds the stand classifier's position in table order; if no name matches,
        ' standColumnNumber stays 0.
        For i = 0 To (GeneratedDataset.ClassifiersForm.Table.Rows.Count - 1)
            tmpdr = GeneratedDataset.ClassifiersForm.Table.Rows(i)
            If tmpdr.Name = GetStringResource("SLPCStandClassifierName") Then
                standColumnNumber = i
                Exit For
            End If
        Next i
        ' With classifiers Stand, LeadingSpecies and LandCover in that order and standNumbers 10,
        ' the first string is the stand value text, a space and 1, followed by ,?,? and the tenth
        ' ends in 10,?,?.
        For standNumber As Integer = 1 To CType(ProjectRecords.standNumbers, Integer)
            System.Array.Clear(quoted, 0, quoted.Length)
            For i = 0 To quoted.GetUpperBound(0)
                If i = standColumnNumber Then
                    quoted(i) = GetStringResource("SLPCStandClassifierValue") & " " & CType(standNumber, String)
                Else
                    quoted(i) = "?"
                End If
            Next i
            classifierSetString = String.Join(",", quoted)
            ' And keeps AddClassifierSet running for each remaining stand even after a failure.
            allStandsAdded = (GeneratedDataSetWrapper.ClassifierSetsForm.AddClassifierSet(classifierSetString, False) And allStandsAdded)

        Next standNumber
        Return allStandsAdded
    End Function

    ''' <summary>
    ''' Copies library climate for the project's SPU into climate record 1 as year numbers 0 and 1,
    ''' then the first library climate effects row; the result reflects only the climate effects
    ''' AddRow.
    ''' </summary>
    Public Shared Function CopyDefaultClimateInfo()
        Dim defaultSpuId As Short
        Dim rowDefClimate As ArchiveIndexDataset.ClimateDefaultData.tblClimateDefaultRow
        Dim rowDefClimateEffectsParam As ArchiveIndexDataset.ClimateEffectsDefaultData.tblClimateEffectsDefaultRow
        Dim copy As Boolean = False

        ' The project SPU row is looked up with newSPUGroupID as its SPUID, and its DefaultSPUID
        ' selects the library climate rows; a missing row makes this line throw.
        defaultSpuId = CType(GeneratedDataset.SPUForm.Table.FindBySPUID(newSPUGroupID).DefaultSPUID, Short)

        'Copy the Mean Annual Temperature and Mean Annual Precipitation
        rowDefClimate = Nothing
        ' If the library has no row for either fixed year, that climate row is simply skipped.
        rowDefClimate = ArchiveIndexDataset.ClimateDefaultForm.Table.FindByDefaultSPUIDYear(defaultSpuId, 1980)

        If Not IsNothing(rowDefClimate) Then
            'ClimateRecordKey for default is always 1.
            copy = GeneratedDataSetWrapper.ClimateForm.AddRow(1, 0, rowDefClimate.MeanAnnualPrecip, rowDefClimate.MeanAnnualTemp)
        End If

        rowDefClimate = ArchiveIndexDataset.ClimateDefaultForm.Table.FindByDefaultSPUIDYear(defaultSpuId, 1981)

        If Not IsNothing(rowDefClimate) Then
            'ClimateRecordKey for default is always 1.
            copy = GeneratedDataSetWrapper.ClimateForm.AddRow(1, _
                                                                1, _
                                                                rowDefClimate.MeanAnnualPrecip, _
                                                                rowDefClimate.MeanAnnualTemp)
        End If

        ' Rows(0) throws IndexOutOfRangeException when the library climate effects table is empty.
        rowDefClimateEffectsParam = CType(ArchiveIndexDataset.ClimateEffectsDefaultForm.Table.Rows(0), ArchiveIndexDataset.ClimateEffectsDefaultData.tblClimateEffectsDefaultRow)

        copy = GeneratedDataSetWrapper.ClimateEffectsForm.AddRow(1, _
                                            rowDefClimateEffectsParam.GrowthIntercept, _
                                            rowDefClimateEffectsParam.GrowthSlope, _
                                           rowDefClimateEffectsParam.PrecipOnFireIntercept, _
                                           rowDefClimateEffectsParam.PrecipOnFireSlope, _
                                           rowDefClimateEffectsParam.PrecipOnInsectsIntercept, _
                                           rowDefClimateEffectsParam.PrecipOnInsectsSlope, _
                                           rowDefClimateEffectsParam.TempOnFireIntercept, _
                                           rowDefClimateEffectsParam.TempOnFireSlope, _
                                           rowDefClimateEffectsParam.TempOnInsectsIntercept, _
                                           rowDefClimateEffectsParam.TempOnInsectsSlope)

        Return copy
    End Function

    ''' <summary>
    ''' Copies each library biomass-to-carbon row under key 1, ANDing the results so one failure
    ''' makes the whole copy report False, then saves the table; an empty library table gives True.
    ''' </summary>
    Public Shared Function CopyDefaultBiomassToCarbion()
        Dim ret As Boolean = True

        For Each rowBioToCarbon As ArchiveIndexDataset.BiomassToCarbonDefaultData.tblBiomassToCarbonDefaultRow In ArchiveIndexDataset.BiomassToCarbonDefaultForm.Table.Rows
            ret = ret And GeneratedDataSetWrapper.BiomassToCarbonForm.AddRow(rowBioToCarbon.BiomassID, rowBioToCarbon.Multiplier, _
                                                                         1, rowBioToCarbon.Softwood, False)
        Next
        GeneratedDataset.BiomassToCarbonForm.GetInstance.UpdateDataSet()
        Return ret
    End Function

    ''' <summary>
    ''' Rebuilds ClassifierNames in table order; the list must already have been created by the
    ''' constructor.
    ''' </summary>
    Public Shared Sub GetAllDefinedClassifiers()
        ClassifierNames.Clear()

        For Each rowClassifier As DataRow In GeneratedDataset.ClassifiersForm.Table.Rows
            ClassifierNames.Add(CType(rowClassifier("Name"), String))
        Next

    End Sub

    ''' <summary>
    ''' Undoes step 1 by removing location, species, afforestation pre-type and classifier records,
    ''' then refreshes the datasets built on them and forces a garbage collection.
    ''' </summary>
    Public Shared Sub DeleteForStep1()
        DeleteLocationRelatedRecords()
        DeleteSpeciesAndRelatedRecords()
        DeleteAfforestationPreTypes()
        DeleteClassifiers()

        GeneratedDataset.RefreshAll.RefreshBiomassTurnoverDs()
        GeneratedDataset.RefreshAll.RefreshBiomassConversionDs()
        GeneratedDataset.RefreshAll.RefreshGrowthYieldDs()
        GeneratedDataset.RefreshAll.RefreshInventoryDs()
        GeneratedDataset.RefreshAll.RefreshClimateDs()
        GC.Collect()
    End Sub

    Public Shared Sub DeleteLocationRelatedRecords()
        ' Only one record will be deleted for each table, but the first record will be always new record; record no. is 1.
        GeneratedDataset.AdminBoundaryForm.DeleteRow(1)
        GeneratedDataset.EcoBoundaryForm.DeleteRow(1)
        GeneratedDataset.SPUGroupForm.DeleteRow(1, True, True)
        Dim empty As New DataTable()
    End Sub

    Public Shared Sub DeleteSpeciesAndRelatedRecords()
        'delete the row by the SpeciesTypeID alone.
        For Each rowSpeciesType As DataRow In GeneratedDataset.SpeciesTypeForm.Table.Rows
            ' Species types 1 and 2, the wildcards renamed by the constructor, are kept; every
            ' other species type is deleted.
            If (CType(rowSpeciesType("SpeciesTypeID"), Short) > 2) Then
                rowSpeciesType.Delete()
            End If
        Next
        GeneratedDataset.SpeciesTypeForm.GetInstance.UpdateDataSet()

        'explicitly delete the two default biomass turnover records.
        GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.DeleteRow(1, 1)
        GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.DeleteRow(1, 2)

    End Sub

    Public Shared Sub DeleteAfforestationPreTypes()

        ' Removes every afforestation pre-type row, then saves the table once.
        For Each rowAffPreType As DataRow In GeneratedDataset.AfforestationPreTypeForm.Table.Rows
            rowAffPreType.Delete()
        Next
        GeneratedDataset.AfforestationPreTypeForm.GetInstance.UpdateDataSet()

    End Sub

    Public Shared Sub DeleteClimate()
        ' Removes every climate row, including both year rows added by CopyDefaultClimateInfo.
        For Each rowClimate As DataRow In GeneratedDataset.ClimateForm.Table.Rows
            rowClimate.Delete()
        Next
        GeneratedDataset.ClimateForm.GetInstance.UpdateDataSet()

    End Sub

    Public Shared Sub DeleteAdditionalClassifiers()
        For Each rowClassifier As DataRow In GeneratedDataset.ClassifiersForm.Table.Rows
            ' Classifiers with ID 3 or lower are kept and any beyond them deleted; the classifier
            ' values form is then disposed.
            If CInt(rowClassifier("ClassifierID")) > 3 Then
                rowClassifier.Delete()
            End If
        Next


        GeneratedDataset.ClassifiersForm.GetInstance.UpdateDataSet()
        GeneratedDataset.ClassifierValuesForm.DisposeFrm()

    End Sub

    Private Shared Sub DeleteSPUGrpClimateAssumptions()
        ' Removes the group climate scenario row that AddDefaultSPUGroupAssumptionAndLookupRecords
        ' adds under record key 1.
        GeneratedDataset.SPUGroupClimateScenarioForm.DeleteRow(1)

    End Sub

    Private Shared Sub DeleteClassifiers()

        ' Deletes every classifier, the mandatory ones included, so they stay absent until
        ' AddMandatoryClassifierAndValues runs again.
        For Each rowClassifier As DataRow In GeneratedDataset.ClassifiersForm.Table.Rows
            rowClassifier.Delete()
        Next
        GeneratedDataset.ClassifiersForm.GetInstance.UpdateDataSet()

    End Sub

    Public Shared Sub DeleteForStep2()
        ' Extra classifiers are dropped only when both step 2 and step 4 were stepped back from
        ' and the optional classifiers were not updated; DeleteForStep4 clears that updated flag.
        If frmStep2.stepInBackStatus And frmStep4.stepInBackStatus Then
            'when both Step 2 and Step 4 were back
            If Not frmOptionalClassifiers.UpdatedClassifiers Then
                DeleteAdditionalClassifiers()
                GeneratedDataset.ClassifierValuesForm.DisposeFrm()
            End If
        End If

        ' Classifier sets other than the -1 wildcard and all age classes are removed on every
        ' call, then the datasets are refreshed and the transaction committed.
        DeleteClassifierSet()
        DeleteAgeClass()
        GeneratedDataset.RefreshAll.RefreshGrowthYieldDs()
        GeneratedDataset.RefreshAll.RefreshInventoryDs()
        GeneratedDataset.Utilities.CommitTransaction()
        GC.Collect()
    End Sub

    Public Shared Sub UpdateStandNumberSpecial( _
            ByVal currentStandNumbers As Integer, ByVal lastStandNumbers As Integer)
        ' Shrinking the count deletes value ids 100 + currentStandNumbers + i of classifier 1;
        ' going from 10 stands to 7 deletes 108, 109 and 110, while an equal or larger count
        ' deletes nothing but still saves the table.
        If (currentStandNumbers < lastStandNumbers) Then
            Dim count As Integer = lastStandNumbers - currentStandNumbers
            For i As Integer = 1 To count
                GeneratedDataSetWrapper.ClassifierValuesForm.DeleteRow(1, 100 + currentStandNumbers + i)
            Next
        End If
        GeneratedDataset.ClassifierValuesForm.GetInstance.UpdateDataSet()
    End Sub

    Private Shared Sub DeleteAgeClass()

        ' Removes every age class row, then saves the table once.
        For Each rowAgeClass As DataRow In GeneratedDataset.AgeClassForm.Table.Rows
            rowAgeClass.Delete()
        Next
        GeneratedDataset.AgeClassForm.GetInstance.UpdateDataSet()

    End Sub

    Private Shared Sub DeleteClassifierSet()
        For Each rowClassifierSet As DataRow In GeneratedDataset.ClassifierSetsForm.Table.Rows
            ' The -1 wildcard set added by the constructor is kept.
            If rowClassifierSet("ClassifierSetID") <> -1 Then
                rowClassifierSet.Delete()
            End If
        Next

        GeneratedDataset.ClassifierSetsForm.GetInstance.UpdateDataSet()

    End Sub

    Public Shared Sub DeleteForStep3()
        ' When user patch from 4 to 3, delete unused pop up forestTypes
        DeleteForestTypesCreated(ProjectRecords.AryLstForesTypeIDsAddedInStep3)

        GeneratedDataset.RefreshAll.RefreshGrowthYieldDs()
        GC.Collect()

    End Sub

    Private Shared Sub DeleteForestTypesCreated(ByVal lstOfClassifierSetIDs As ArrayList)
        Dim classifierSetID As Integer
        ' Deletes each classifier set id in the list and saves once at the end; the list itself is
        ' not cleared here.
        For Each classifierSetID In lstOfClassifierSetIDs
            GeneratedDataset.ClassifierSetsForm.DeleteRow(classifierSetID)
        Next
        GeneratedDataset.ClassifierSetsForm.GetInstance.UpdateDataSet()
    End Sub

    Public Shared Sub DeleteForStep4()
        ' After removing deselected disturbance types, this refreshes the disturbance, matrix and
        ' simulation datasets and views and clears frmOptionalClassifiers.UpdatedClassifiers,
        ' which DeleteForStep2 reads.
        DeleteRemovedDisturbances()

        GeneratedDataset.RefreshAll.RefreshDisturbanceAndTransitionDs()
        GeneratedDataset.RefreshAll.RefreshDisturbanceMatrixDs()
        GeneratedDataset.RefreshAll.RefreshSimulationDs()
        GeneratedDataset.RefreshAll.RefreshViews()
        frmOptionalClassifiers.UpdatedClassifiers = False

        GC.Collect()
    End Sub

    'Revised to correct a bug that assumed the user would always select disturbance types in the same order they were presented on the
    'screen.
    Private Shared Sub DeleteRemovedDisturbances()
        ' When step 4 asks for a full rebuild, every disturbance type is deleted and the request
        ' flag is reset so it applies only once.
        If frmStep4.DisposeAllOldToCreateNew Then
            For Each rowDistType As DataRow In GeneratedDataset.DisturbanceTypeForm.Table.Rows
                rowDistType.Delete()
            Next
            frmStep4.DisposeAllOldToCreateNew = False
        Else
            ' Otherwise each row is matched by DistTypeName against the user's selection; a type
            ' named in the list is kept, and any other is deleted by its DistTypeID.
            Dim AryLstOfUserSelectedTypeNames As ArrayList = frmStep4.aryLstSelectedDefaultDistTypes
            Dim rowUserSelectedDistType As DataRow = Nothing
            Dim int16DistTypeID As Int16
            Dim rwIdx As Integer
            For rwIdx = 0 To GeneratedDataset.DisturbanceTypeForm.Table.Rows.Count - 1
                rowUserSelectedDistType = GeneratedDataset.DisturbanceTypeForm.Table.Rows(rwIdx)
                If AryLstOfUserSelectedTypeNames.Contains(rowUserSelectedDistType.Item("DistTypeName")) Then
                Else
                    int16DistTypeID = CType(rowUserSelectedDistType.Item("DistTypeID"), Short)
                    GeneratedDataset.DisturbanceTypeForm.DeleteRow(int16DistTypeID, False, False)
                End If
            Next
        End If
        ' The deletions from either branch are saved and then committed together.
        GeneratedDataset.DisturbanceTypeForm.GetInstance.UpdateDataSet()
        GeneratedDataset.Utilities.CommitTransaction()
    End Sub

End Class
