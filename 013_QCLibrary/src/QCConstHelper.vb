' Gathers the shared constants that quality checks run against an Access database over OLE DB: two
' numbered enumerations, severity labels, connection-string pieces, SQL text, and numeric error
' and warning bounds. Many queries are split into numbered fragments. They only become valid SQL
' when joined in order with an ID or count placed between them, as in part 1 & 5 & part 2. The
' check queries return only offending rows, such as duplicates, negatives or missing links, so an
' empty result means nothing was found. The sqlGet count queries return a single row. The numbered
' comments beside the criteria bounds match DistEventCriteriaType values.
Imports System.Data.OleDb

''' <summary>
''' Holds only constants and nested enumerations and keeps no state, so members are read through the
''' class name without creating an instance.
''' </summary>
Public Class QCConstHelper

    ''' <summary>
    ''' Values start at 1 because of the explicit first member, and each later member adds one, so
    ''' VOLUMETOBIOMASSCOMPOSER is 25. No member is 0, which is the value an unassigned variable of
    ''' this type holds. Inserting or reordering members renumbers every later one, which shifts any
    ''' stored or compared number.
    ''' </summary>
    Public Enum CBMTools
        AGECLASSES = 1
        CLASSIFIERS
        FORESTTYPES
        ADMINBOUNDARY
        ECOBOUNDARY
        SPUS
        SPUGROUPS
        DISTURBANCETYPES
        SPECIESTYPES
        INVENTORYEDITOR
        CLIMATEEDITOR
        GROWTHCURVEEDITOR
        TRANSITIONRULESEDITOR
        DISTURBANCEEVENTSEDITOR
        DISTURBANCEMATRIXEDITOR
        SIMULATIONCOMPOSER
        STANDINITCOMPOSER
        RUNCOMPOSER
        BIOMASSTURNOVERCOMPOSER
        CLIMATECOMPOSER
        DOMTURNOVERCOMPOSER
        DISTURBANCEMATRIXCOMPOSER
        DISTURBANCECOMPOSER
        GROWTHCOMPOSER
        VOLUMETOBIOMASSCOMPOSER
    End Enum


    ''' <summary>
    ''' Numbered from 1, with MINIMUM and MAXIMUM members alternating. Each MINIMUM is therefore odd
    ''' and its MAXIMUM is the next even value: MINIMUM_SOFTWOODAGE is 17 and MAXIMUM_HARDWOODAGE is
    ''' 30. The order is not grouped by subject, so adding members anywhere but the end would change
    ''' the numbers the criteria-bound comments refer to.
    ''' </summary>
    Public Enum DistEventCriteriaType
        MINIMUM_TOTALBIOMASSCARBON = 1
        MAXIMUM_TOTALBIOMASSCARBON
        MINIMUM_MERCHANTABLESOFTWOODCARBON
        MAXIMUM_MERCHANTABLESOFTWOODCARBON
        MINIMUM_MERCHANTABLEHARDWOODCARBON
        MAXIMUM_MERCHANTABLEHARDWOODCARBON
        MINIMUM_SOFTWOODMATURITY
        MAXIMUM_SOFTWOODMATURITY
        MINIMUM_HARDWOODMATURITY
        MAXIMUM_HARDWOODMATURITY
        MINIMUM_SOFTWOODMANAGEMENTTYPE
        MAXIMUM_SOFTWOODMANAGEMENTTYPE
        MINIMUM_SOFTWOODGROWTHCURVE
        MAXIMUM_SOFTWOODGROWTHCURVE
        MINIMUM_HARDWOODGROWTHCURVE
        MAXIMUM_HARDWOODGROWTHCURVE
        MINIMUM_SOFTWOODAGE
        MAXIMUM_SOFTWOODAGE
        MINIMUM_MERCHANTABILITYCLASS
        MAXIMUM_MERCHANTABILITYCLASS
        MINIMUM_MERCHANTABLEBIOMASSCARBON
        MAXIMUM_MERCHANTABLEBIOMASSCARBON
        MINIMUM_HARDWOODMANAGEMENTTYPE
        MAXIMUM_HARDWOODMANAGEMENTTYPE
        MINIMUM_LASTDISTURBANCETYPE
        MAXIMUM_LASTDISTURBANCETYPE
        MINIMUM_TIMESINCELASTDISTURBANCE
        MAXIMUM_TIMESINCELASTDISTURBANCE
        MINIMUM_HARDWOODAGE
        MAXIMUM_HARDWOODAGE
    End Enum

    ''' <summary>
    ''' Severity labels. QCERROR and QCWARNING match by name the _ERROR_ and _WARNING_ bounds at the
    ''' end of the class, and QCTODO is a third label kept beside them.
    ''' </summary>
    Public Const QCTODO As String = "TODO"
    Public Const QCERROR As String = "ERROR"
    Public Const QCWARNING As String = "WARNING"


    ''' <summary>
    ''' The connection string is built as PART_1 &amp; databasePath &amp;
    ''' CONNECTION_STRING_ACCESS_MDB_PART_2, giving "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="
    ''' followed by the path and ";". The path goes in as-is, so a semicolon inside it would end the
    ''' Data Source entry early. The Jet 4.0 provider is available only to 32-bit processes.
    ''' </summary>
    Public Const CONNECTION_STRING_PART_1 As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="
    Public Const CONNECTION_STRING_ACCESS_MDB_PART_2 As String = ";"


    ''' <summary>
    ''' Whole-row reads: the column order of each result follows the table definition, so code that
    ''' reads fields by position depends on the current schema.
    ''' </summary>
    Public Const SELECT_ALL_TBL_SIMULATION As String = "SELECT * FROM tblSimulation"
    Public Const SELECT_ALL_TBL_STANDINITIALIZATION As String = "SELECT * FROM tblStandInitialization"
    Public Const SELECT_ALL_TBL_RUNTABLE As String = "SELECT * FROM tblRunTable"

    '***** VARIABLES TO BE USED IN SHARED SUB *****'


    Public Const strNegativeInventoryArea As String = "SELECT tblAdminBoundary.AdminBoundaryName, tblEcoBoundary.EcoBoundaryName, tblClassifierSets.Name, tblInventory.Age, tblInventory.Area " & _
                                                    "FROM (tblEcoBoundary INNER JOIN (tblAdminBoundary INNER JOIN tblSPU ON tblAdminBoundary.AdminBoundaryID = tblSPU.AdminBoundaryID) ON tblEcoBoundary.EcoBoundaryID = tblSPU.EcoBoundaryID) INNER JOIN (tblClassifierSets INNER JOIN tblInventory ON tblClassifierSets.ClassifierSetID = tblInventory.ClassifierSetID) ON tblSPU.SPUID = tblInventory.SPUID " & _
                                                    "WHERE (((tblInventory.Area)<0))"

    ''' <summary>
    ''' Lists each SPUID in tblSPU once, in ascending order, because GROUP BY on a single column
    ''' acts as DISTINCT. strInventorySPUs returns the same shape from tblInventory, so the two
    ''' sorted lists can be walked side by side to find inventory SPUIDs that have no tblSPU row.
    ''' </summary>
    Public Const strSPUs As String = "SELECT tblSPU.SPUID FROM tblSPU GROUP BY tblSPU.SPUID ORDER BY tblSPU.SPUID"

    Public Const strInventorySPUs As String = "SELECT tblInventory.SPUID FROM tblInventory GROUP BY tblInventory.SPUID ORDER BY tblInventory.SPUID"

    ''' <summary>
    ''' Part 1 ends inside the HAVING clause at "RunGrowthScenarioID)=". The caller appends a run
    ''' growth scenario ID and then strInventoryWithEmptyGC2, so ID 3 gives
    ''' "...RunGrowthScenarioID)=3))". The joins tie each inventory record to the growth scenarios
    ''' of that run through its classifier set and tblGCAssociation, and keep only associations
    ''' whose GCID is -1. Grouping on name, age, area and scenario merges inventory rows that share
    ''' all four values into one result row.
    ''' </summary>
    Public Const strInventoryWithEmptyGC1 As String = "SELECT tblClassifierSets.Name, tblInventory.Age, tblInventory.Area, tblRunGrowthScenarioLookup.RunGrowthScenarioID " & _
                                                        "FROM (tblSPUGroupGrowthScenario INNER JOIN ((tblClassifierSets INNER JOIN tblInventory ON tblClassifierSets.ClassifierSetID = tblInventory.ClassifierSetID) INNER JOIN tblGCAssociation ON tblClassifierSets.ClassifierSetID = tblGCAssociation.ClassifierSetID) ON tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID = tblGCAssociation.SPUGroupGrowthScenarioID) INNER JOIN tblRunGrowthScenarioLookup ON tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID = tblRunGrowthScenarioLookup.SPUGroupGrowthScenarioID " & _
                                                        "WHERE (((tblGCAssociation.GCID)=-1)) " & _
                                                        "GROUP BY tblClassifierSets.Name, tblInventory.Age, tblInventory.Area, tblRunGrowthScenarioLookup.RunGrowthScenarioID " & _
                                                        "HAVING (((tblRunGrowthScenarioLookup.RunGrowthScenarioID)="
    ''' <summary>
    ''' Closes the two parentheses still open after the inserted ID; without it the HAVING clause is
    ''' unbalanced.
    ''' </summary>
    Public Const strInventoryWithEmptyGC2 As String = "))"

    '.....CBMTools Launch-Pad Form Load()
    Public Const strCountofForestedInventory As String = "SELECT Count(tblInventory.InventoryID) AS CountOfInventoryID " & _
                                                        "FROM tblInventory " & _
                                                        "WHERE (((tblInventory.IsNonForest)=False))"

    ''' <summary>
    ''' Counts inventory where IsNonForest is True; the forested counterpart above tests False. Both
    ''' are aggregates without GROUP BY, so each returns a single row, with 0 when nothing matches.
    ''' </summary>
    Public Const strCountofNonForestedInventory As String = "SELECT Count(tblInventory.InventoryID) AS CountOfInventoryID " & _
                                                        "FROM tblInventory " & _
                                                        "WHERE (((tblInventory.IsNonForest)=TRUE))"

    Public Const strCountOfInventoryAssociatedWithStandInit As String = "SELECT Count(tblStandInitDisturbanceLookup.InventoryID) AS CountOfInventoryID1 " & _
                                                            "FROM tblStandInitDisturbanceLookup " & _
                                                            "WHERE tblStandInitDisturbanceLookup.StandInitID ="
    ''' <summary>
    ''' Same pattern for tblStandInitNonForest, aliased CountOfInventoryID; the ID goes directly
    ''' after "StandInitID=".
    ''' </summary>
    Public Const strCountOfNonForestInventoryAssociatedWithStandInit As String = "SELECT Count(tblStandInitNonForest.InventoryID) AS CountOfInventoryID " & _
                                                            "FROM tblStandInitNonForest " & _
                                                            "WHERE tblStandInitNonForest.StandInitID="

    ''' <summary>
    ''' Returns each admin boundary name that does not occur exactly once, so a name used three
    ''' times comes back as one row with 3. Count(name) skips Nulls, so rows with a Null name form a
    ''' group whose count is 0. That group also passes &lt;&gt;1 and appears as a Null name with
    ''' count 0. The age-class duplicate check further down uses &gt;1 and does not report such a
    ''' group.
    ''' </summary>
    Public Const strDuplicateAdminBoundaryNames As String = "SELECT tblAdminBoundary.AdminBoundaryName, Count(tblAdminBoundary.AdminBoundaryName) AS CountOfAdminBoundaryName " & _
                                                     "FROM tblAdminBoundary " & _
                                                     "GROUP BY tblAdminBoundary.AdminBoundaryName " & _
                                                     "HAVING (((Count(tblAdminBoundary.AdminBoundaryName))<>1));"

    ''' <summary>
    ''' Same duplicate test for eco boundary names; the bracketed and unbracketed references name
    ''' the same column.
    ''' </summary>
    Public Const STR_DUPLICATE_ECO_BOUNDARY_NAMES As String = "SELECT [tblEcoBoundary].[EcoBoundaryName], Count([tblEcoBoundary].[EcoBoundaryName]) AS CountOfEcoBoundaryName " & _
                                                     "FROM tblEcoBoundary " & _
                                                     "GROUP BY [tblEcoBoundary].[EcoBoundaryName] " & _
                                                     "HAVING ((( Count(tblEcoBoundary.EcoBoundaryName))<>1));"

    ''' <summary>
    ''' The duplicate checks that follow repeat the &lt;&gt;1 test on one column each, so each also
    ''' reports a Null group with count 0. Only the table, column and count alias change, and
    ''' readers of the count must use that alias.
    ''' </summary>
    Public Const STR_DUPLICATE_DISTURBANCE_TYPE_NAMES As String = "SELECT tblDisturbanceType.DistTypeName, Count(tblDisturbanceType.DistTypeName) AS CountOfDistTypeNames " & _
                                                                  "FROM tblDisturbanceType " & _
                                                                  "GROUP BY tblDisturbanceType.DistTypeName " & _
                                                                  "HAVING ((( Count(tblDisturbanceType.DistTypeName)) <> 1));"

    Public Const STR_DUPLICATE_DISTURBANCE_AGGREGATE_NAMES As String = "SELECT tblDisturbanceTypeAggregate.Name, Count(tblDisturbanceTypeAggregate.Name) AS CountOfDistTypeAggregateNames " & _
                                                                "FROM tblDisturbanceTypeAggregate " & _
                                                                "GROUP BY tblDisturbanceTypeAggregate.Name " & _
                                                                "HAVING ((( Count(tblDisturbanceTypeAggregate.Name)) <> 1));"

    ''' <summary>
    ''' Keys on Description rather than a name column. The count alias is spelled CountOfSPUGroiup,
    ''' and any field lookup must match that spelling exactly.
    ''' </summary>
    Public Const STR_DUPLICATE_SPU_GROUP_DETAILS As String = "SELECT tblSPUGroup.Description, Count(tblSPUGroup.Description) as CountOfSPUGroiup " & _
                                                              "FROM tblSPUGroup " & _
                                                              "GROUP BY tblSPUGroup.Description " & _
                                                              "HAVING (((Count(tblSPUGroup.Description))<>1));"

    Public Const STR_DUPLICATE_RUN_TABLE_NAMES As String = "SELECT tblRunTable.Name, Count(tblRunTable.Name) AS CountOfRunTableName " & _
                                                                  "FROM tblRunTable " & _
                                                                  "GROUP BY tblRunTable.Name " & _
                                                                  "HAVING (((Count(tblRunTable.Name))<>1));"

    Public Const STR_DUPLICATE_SIM_ASSUMPTION_NAMES As String = "SELECT tblSimulation.Name, Count(tblSimulation.Name) AS CountOfSimulationAssumptionName " & _
                                                                  "FROM tblSimulation " & _
                                                                  "GROUP BY tblSimulation.Name " & _
                                                                  "HAVING (((Count(tblSimulation.Name))<>1));"

    Public Const STR_DUPLICATE_STAND_INT_ASSUMPTION_NAMES As String = "SELECT tblStandInitialization.Name, Count(tblStandInitialization.Name) AS CountOfStandInitializationName " & _
                                                                  "FROM tblStandInitialization " & _
                                                                  "GROUP BY tblStandInitialization.Name " & _
                                                                  "HAVING (((Count(tblStandInitialization.Name))<>1 ));"

    Public Const STR_DUPLICATE_SPECIES_TYPES_NAMES As String = "SELECT tblSpeciesType.SpeciesTypeName, Count(tblSpeciesType.SpeciesTypeName) AS CountOfSpeciesTypeNames " & _
                                                                  "FROM tblSpeciesType " & _
                                                                  "GROUP BY tblSpeciesType.SpeciesTypeName " & _
                                                                  "HAVING (((Count(tblSpeciesType.SpeciesTypeName))<>1 ));"

    ''' <summary>
    ''' Each admin boundary ID with its name, once per pair and in ascending ID order.
    ''' strSPUAdminBoundaries returns the boundary IDs that SPUs use in the same order, so the two
    ''' lists line up for comparison.
    ''' </summary>
    Public Const strAdminBoundaries As String = "SELECT tblAdminBoundary.AdminBoundaryID, tblAdminBoundary.AdminBoundaryName " & _
                                            "FROM tblAdminBoundary " & _
                                            "GROUP BY tblAdminBoundary.AdminBoundaryID, tblAdminBoundary.AdminBoundaryName " & _
                                            "ORDER BY tblAdminBoundary.AdminBoundaryID"

    ''' <summary>
    ''' Eco boundary counterpart, which lines up in the same way with STR_SPU_ECO_BOUNDARIES.
    ''' </summary>
    Public Const STR_ECO_BOUNDARIES As String = "SELECT [tblEcoBoundary].[EcoBoundaryID], [tblEcoBoundary].[EcoBoundaryName] " & _
                                                "FROM tblEcoBoundary " & _
                                                "GROUP BY [tblEcoBoundary].[EcoBoundaryID], [tblEcoBoundary].[EcoBoundaryName] " & _
                                                "ORDER BY [tblEcoBoundary].[EcoBoundaryID];"

    Public Const strSPUAdminBoundaries As String = "SELECT tblSPU.AdminBoundaryID " & _
                                                    "FROM tblSPU " & _
                                                    "GROUP BY tblSPU.AdminBoundaryID " & _
                                                    "ORDER BY tblSPU.AdminBoundaryID"

    Public Const STR_SPU_ECO_BOUNDARIES As String = "SELECT tblSPU.EcoBoundaryID " & _
                                                    "FROM tblSPU " & _
                                                    "GROUP BY tblSPU.EcoBoundaryID " & _
                                                    "ORDER BY tblSPU.EcoBoundaryID;"

    ''' <summary>
    ''' Groups simulations by their StandInitID and RunID pair. Inside a group both counts equal the
    ''' row count when neither column is Null. A pair shared by three simulations therefore returns
    ''' one row with both counts at 3, and a pair used once is dropped. A Null RunID makes its count
    ''' 0, which passes its half of the test, but the row is still dropped if the StandInitID count
    ''' is 1, because both halves must hold.
    ''' </summary>
    Public Const STR_DUPLICATE_SIMULATIONS As String = "SELECT [tblSimulation].[StandInitID], Count([tblSimulation].[StandInitID]) AS CountOfStandInit, [tblSimulation].[RunID], Count([tblSimulation].[RunID]) AS CountOfRunInit " & _
                                                                  "FROM tblSimulation " & _
                                                                  "GROUP BY [tblSimulation].[StandInitID], [tblSimulation].[RunID] " & _
                                                                  "HAVING (((Count(tblSimulation.StandInitID))<>1 AND Count(tblSimulation.RunID)<>1 ));"

    ''' <summary>
    ''' Three fragments: _1 &amp; standInitID &amp; _2 &amp; runID &amp; _3. IDs 4 and 7 give
    ''' "...WHERE tblSimulation.StandInitID =4 AND tblSimulation.RunID=7;". Each ID is inserted as
    ''' bare text, so both must be numeric for the SQL to parse as intended.
    ''' </summary>
    Public Const STR_SIMULATION_FOR_GIVEN_STANDINIT_AND_RUNINIT_1 As String = "SELECT tblSimulation.Name " & _
                                                                        "FROM tblSimulation " & _
                                                                        "WHERE tblSimulation.StandInitID ="
    Public Const STR_SIMULATION_FOR_GIVEN_STANDINIT_AND_RUNINIT_2 As String = " AND tblSimulation.RunID="
    Public Const STR_SIMULATION_FOR_GIVEN_STANDINIT_AND_RUNINIT_3 As String = ";"


    '***** VARIABLES TO BE USED IN SHARED SUB - HOME SITE CHECK *****'

    Public Const strNegativeNonForestBiomassPoolValues1 As String = "SELECT tblInventoryNonForest.NonForestInventoryID, tblClassifierSets.Name, tblInventoryNonForest.Area, tblStandInitNonForest.FoliageBiomassCarbon, tblStandInitNonForest.MerchantableBiomassCarbon, " & _
                                                                        "tblStandInitNonForest.SubMerchantableBiomassCarbon, tblStandInitNonForest.OtherBiomassCarbon, tblStandInitNonForest.CoarseRootBiomassCarbon, tblStandInitNonForest.FineRootBiomassCarbon " & _
                                                                        "FROM tblClassifierSets INNER JOIN (tblInventoryNonForest INNER JOIN tblStandInitNonForest ON tblInventoryNonForest.NonForestInventoryID = tblStandInitNonForest.NonForestInventoryID) ON tblClassifierSets.ClassifierSetID = tblInventoryNonForest.NonForestClassifierSetID " & _
                                                                        "WHERE (((tblStandInitNonForest.StandInitID)="

    ''' <summary>
    ''' Closes the StandInitID test opened in part 1 and adds an OR over six biomass pools. The full
    ''' text is part 1 &amp; standInitID &amp; part 2, and it returns a non-forest record when any
    ''' one of those pools is below zero. A Null pool gives an unknown comparison rather than true,
    ''' so Nulls alone never select a row. The six pools tested are the six selected, so the caller
    ''' can see which one is negative.
    ''' </summary>
    Public Const strNegativeNonForestBiomassPoolValues2 As String = ")) AND ((((tblStandInitNonForest.MerchantableBiomassCarbon)<0)) OR (((tblStandInitNonForest.SubMerchantableBiomassCarbon)<0)) OR (((tblStandInitNonForest.OtherBiomassCarbon)<0)) OR (((tblStandInitNonForest.CoarseRootBiomassCarbon)<0)) OR " & _
                                                                        "(((tblStandInitNonForest.FineRootBiomassCarbon)<0)) OR (((tblStandInitNonForest.FoliageBiomassCarbon)<0)))"

    ''' <summary>
    ''' Same part 1, ID, part 2 shape, selecting seven soil pool columns; the following part 2 tests
    ''' those same seven for values below zero.
    ''' </summary>
    Public Const strNegativeNonForestDOMPoolValues1 As String = "SELECT tblInventoryNonForest.NonForestInventoryID, tblClassifierSets.Name, tblInventoryNonForest.Area, tblStandInitNonForest.VFSoilPoolC_AG, tblStandInitNonForest.VFSoilPoolC_BG, " & _
                                                                    "tblStandInitNonForest.FSoilPoolC_AG, tblStandInitNonForest.FSoilPoolC_BG, tblStandInitNonForest.MSoilPoolC, tblStandInitNonForest.SSoilPoolC_AG, tblStandInitNonForest.SSoilPoolC_BG " & _
                                                                    "FROM tblClassifierSets INNER JOIN (tblInventoryNonForest INNER JOIN tblStandInitNonForest ON tblInventoryNonForest.NonForestInventoryID = tblStandInitNonForest.NonForestInventoryID) ON tblClassifierSets.ClassifierSetID = tblInventoryNonForest.NonForestClassifierSetID " & _
                                                                    "WHERE (((tblStandInitNonForest.StandInitID)="

    Public Const strNegativeNonForestDOMPoolValues2 As String = ")) AND ((((tblStandInitNonForest.VFSoilPoolC_AG)<0)) OR (((tblStandInitNonForest.VFSoilPoolC_BG)<0)) OR (((tblStandInitNonForest.FSoilPoolC_AG)<0)) OR (((tblStandInitNonForest.FSoilPoolC_BG)<0)) OR " & _
                                                                    "(((tblStandInitNonForest.MSoilPoolC)<0)) OR (((tblStandInitNonForest.SSoilPoolC_AG)<0)) OR (((tblStandInitNonForest.SSoilPoolC_BG)<0)))"

    ''' <summary>
    ''' Tests four snag pools together with BlackCPool and PSoilPoolC, six columns in all. The
    ''' columns tested by the biomass, DOM and snag queries do not overlap, so each selected
    ''' non-forest pool is checked by exactly one of the three.
    ''' </summary>
    Public Const strNegativeNonForestSnagPoolValues1 As String = "SELECT tblInventoryNonForest.NonForestInventoryID, tblClassifierSets.Name, tblInventoryNonForest.Area, tblStandInitNonForest.StemSnagPoolC_SW, tblStandInitNonForest.BranchSnagPoolC_SW, " & _
                                                                    "tblStandInitNonForest.StemSnagPoolC_HW, tblStandInitNonForest.BranchSnagPoolC_HW, tblStandInitNonForest.BlackCPool, tblStandInitNonForest.PSoilPoolC " & _
                                                                    "FROM tblClassifierSets INNER JOIN (tblInventoryNonForest INNER JOIN tblStandInitNonForest ON tblInventoryNonForest.NonForestInventoryID = tblStandInitNonForest.NonForestInventoryID) ON tblClassifierSets.ClassifierSetID = tblInventoryNonForest.NonForestClassifierSetID " & _
                                                                    "WHERE (((tblStandInitNonForest.StandInitID)="

    Public Const strNegativeNonForestSnagPoolValues2 As String = ")) AND ((((tblStandInitNonForest.StemSnagPoolC_SW)<0)) OR (((tblStandInitNonForest.BranchSnagPoolC_SW)<0)) OR (((tblStandInitNonForest.StemSnagPoolC_HW)<0)) OR (((tblStandInitNonForest.BranchSnagPoolC_HW)<0)) OR " & _
                                                                    "(((tblStandInitNonForest.BlackCPool)<0)) OR (((tblStandInitNonForest.PSoilPoolC)<0)))"


    '***** VARIABLES TO BE USED IN SHARED FUNCTIONS *****'
    Public Const strDuplicateAgeClassNames As String = "SELECT tblAgeClass.Description, Count(tblAgeClass.Description) AS CountOfDescription " & _
                                                       "FROM tblAgeClass " & _
                                                       "GROUP BY tblAgeClass.Description " & _
                                                       "HAVING (((Count(tblAgeClass.Description))>1))"

    ''' <summary>
    ''' Lists each age that appears in more than one tblAgeClassLookup row, in ascending order. If
    ''' age 20 belongs to two classes, the result holds 20 with a count of 2, and an empty result
    ''' means no age is mapped twice.
    ''' </summary>
    Public Const strOverlappingAgeClasses As String = "SELECT tblAgeClassLookup.Age, Count(tblAgeClassLookup.Age) AS CountOfAge " & _
                                                      "FROM tblAgeClassLookup " & _
                                                      "GROUP BY tblAgeClassLookup.Age " & _
                                                      "HAVING (((Count(tblAgeClassLookup.Age))>1)) " & _
                                                      "ORDER BY tblAgeClassLookup.Age"

    ''' <summary>
    ''' Returns each biomass component whose carbon multiplier is below 0, split by the Softwood
    ''' flag. Grouping on all three selected columns merges identical rows, so the result shows
    ''' distinct offending values rather than every row. The zero floor matches
    ''' BIOTOCARBONMULT_ERROR_MIN.
    ''' </summary>
    Public Const strNegativeBioToCarbonValues As String = "SELECT tblBiomassComponent.BiomassComponentName, tblBiomassToCarbon.Softwood, tblBiomassToCarbon.Multiplier " & _
                                                          "FROM tblBiomassComponent INNER JOIN tblBiomassToCarbon ON tblBiomassComponent.BiomassID = tblBiomassToCarbon.BiomassID " & _
                                                          "GROUP BY tblBiomassComponent.BiomassComponentName, tblBiomassToCarbon.Softwood, tblBiomassToCarbon.Multiplier " & _
                                                          "HAVING (((tblBiomassToCarbon.Multiplier)<0))"

    ''' <summary>
    ''' Part 1 ends at "&lt;" inside a subquery's HAVING clause. The caller inserts a count, and
    ''' strUnknownClassifierValues2 closes the subquery, names it temp and joins it to
    ''' tblClassifierSets. The subquery counts, per set, the set values that point to a value of the
    ''' same classifier. Unmatched RIGHT JOIN rows carry a Null ClassifierID and fail the WHERE
    ''' equality, so only consistent pairs are counted. With 3 inserted, a set with two consistent
    ''' values is returned, while a set with none produces no subquery row and is not returned.
    ''' </summary>
    Public Const strUnknownClassifierValues1 As String = "SELECT tblClassifierSets.ClassifierSetID, tblClassifierSets.Name " & _
                                                         "FROM tblClassifierSets " & _
                                                         "INNER JOIN (SELECT tblClassifierSetValues.ClassifierSetID, Count(tblClassifierSetValues.ClassifierID) AS validClassiferValues " & _
                                                         "FROM tblClassifierSetValues RIGHT JOIN tblClassifierValues ON tblClassifierSetValues.ClassifierValueID = tblClassifierValues.ClassifierValueID " & _
                                                         "WHERE (((tblClassifierSetValues.ClassifierID)=[tblClassifierValues].[ClassifierID])) " & _
                                                         "GROUP BY tblClassifierSetValues.ClassifierSetID " & _
                                                         "HAVING (((Count(tblClassifierSetValues.ClassifierID))<"
    ''' <summary>
    ''' Supplies the three closing parentheses and the join back to tblClassifierSets, so each
    ''' returned row carries the set's ID and name.
    ''' </summary>
    Public Const strUnknownClassifierValues2 As String = "))) as temp ON tblClassifierSets.ClassifierSetID = temp.ClassifierSetID"

    ''' <summary>
    ''' Lists the growth curves associated with one SPU group growth scenario that have no
    ''' tblGCSpecies row, because the LEFT JOIN leaves GCSpeciesID Null for them. The scenario ID
    ''' goes between this part and STR_GC_MISSING_GCSPECIES_2, which closes the WHERE and groups
    ''' repeated associations of the same curve into one row.
    ''' </summary>
    Public Const STR_GC_MISSING_GCSPECIES_1 As String = "SELECT tblSPUGroupGrowthScenario.Name, tblGC.GCID, tblGC.Name " & _
                                                        "FROM tblSPUGroupGrowthScenario INNER JOIN ((tblGC INNER JOIN tblGCAssociation ON tblGC.GCID = tblGCAssociation.GCID) LEFT JOIN tblGCSpecies ON tblGC.GCID = tblGCSpecies.GCID) ON tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID = tblGCAssociation.SPUGroupGrowthScenarioID " & _
                                                        "WHERE (((tblGCSpecies.GCSpeciesID) Is Null) AND ((tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID)="
    Public Const STR_GC_MISSING_GCSPECIES_2 As String = ")) GROUP BY tblSPUGroupGrowthScenario.Name, tblGC.GCID, tblGC.Name"

    ''' <summary>
    ''' Gives the same sorted, distinct SPUID list as strSPUs, but uses DISTINCT and the alias
    ''' DistinctSPUID, so the field name read back differs.
    ''' </summary>
    Public Const STR_DISTINCT_SPU_IDS As String = "SELECT DISTINCT ([SPUID]) AS DistinctSPUID FROM tblSPU ORDER BY [tblSPU].[SPUID];"

    Public Const STR_DISTINCT_RUN_BIO_CONVERSION_IDS As String = "SELECT DISTINCT ([RunBiomassConversionScenarioID]) AS DistinctRunBioScenarioID " & _
                                                                 "FROM tblRunBiomassConversionScenario " & _
                                                                 "ORDER BY [tblRunBiomassConversionScenario].[RunBiomassConversionScenarioID];"

    ''' <summary>
    ''' Returns the distinct conversion scenario IDs that have tblBioTotalStemwood rows for one SPU;
    ''' the SPUID goes between this part and the ";" of part 2. Compared with
    ''' STR_DISTINCT_RUN_BIO_CONVERSION_IDS, the result can show which scenarios lack rows for that
    ''' SPU.
    ''' </summary>
    Public Const STR_DISTINCT_RUN_BIO_CONV_ID_FOR_A_GIVEN_SPU_1 As String = "SELECT DISTINCT ([RunBiomassConversionScenarioID]) AS DistinctRunBioScenarioID " & _
                                                                    "FROM tblBioTotalStemwood " & _
                                                                    "WHERE [tblBioTotalStemwood].[SPUID]="
    Public Const STR_DISTINCT_RUN_BIO_CONV_ID_FOR_A_GIVEN_SPU_2 As String = ";"

    ''' <summary>
    ''' Sums option proportions for every transition-rule scenario row, grouped by scenario, option,
    ''' classifier set and the softwood and hardwood age bounds. There is no HAVING, so every group
    ''' is returned and judging SumOfProportion is left to the reader of the results. An option with
    ''' proportions 0.6 and 0.4 yields 1.0. Each lookup row pairs with every proportion row of its
    ''' option, so two lookup rows alike in all grouped columns give 2.0.
    ''' </summary>
    Public Const STR_TRANSITION_RULE_PROPORTIONS As String = "SELECT [tblSPUGroupTRScenarioLookup].[SPUGroupTRScenarioID], [tblSPUGroupTRScenarioLookup].[OptionID], Sum([tblTransitionRuleOptionsLookup].[Proportion]) AS SumOfProportion, " & _
                                                      "[tblSPUGroupTRScenarioLookup].[ClassifierSetID], [tblSPUGroupTRScenarioLookup].[BeginSWAge], [tblSPUGroupTRScenarioLookup].[EndSWAge], [tblSPUGroupTRScenarioLookup].[BeginHWAge], [tblSPUGroupTRScenarioLookup].[EndHWAge] " & _
                                                      "FROM (tblTransitionRuleOptions INNER JOIN tblSPUGroupTRScenarioLookup ON [tblTransitionRuleOptions].[OptionID]=[tblSPUGroupTRScenarioLookup].[OptionID]) " & _
                                                      "INNER JOIN tblTransitionRuleOptionsLookup ON [tblTransitionRuleOptions].[OptionID]=[tblTransitionRuleOptionsLookup].[OptionID] " & _
                                                      "GROUP BY [tblSPUGroupTRScenarioLookup].[SPUGroupTRScenarioID], [tblSPUGroupTRScenarioLookup].[OptionID], [tblSPUGroupTRScenarioLookup].[ClassifierSetID], " & _
                                                      "[tblSPUGroupTRScenarioLookup].[BeginSWAge], [tblSPUGroupTRScenarioLookup].[EndSWAge], [tblSPUGroupTRScenarioLookup].[BeginHWAge], [tblSPUGroupTRScenarioLookup].[EndHWAge];"

    ''' <summary>
    ''' Returns the name and DistTypeID of one transition-rule scenario; the ID goes after
    ''' "SPUGroupTRScenarioID =" and _2 adds the terminator. The DistTypeID returned fits the ID
    ''' slot of STR_SINGLE_DISTURBANCE_NAME_FOR_GIVEN_ID_1.
    ''' </summary>
    Public Const STR_SINGLE_GROUP_TR_SCENARIO_FOR_GIVEN_ID_1 As String = "SELECT tblSPUGroupTRScenario.Name, tblSPUGroupTRScenario.DistTypeID " & _
                                                              "FROM tblSPUGroupTRScenario WHERE tblSPUGroupTRScenario.SPUGroupTRScenarioID ="
    Public Const STR_SINGLE_GROUP_TR_SCENARIO_FOR_GIVEN_ID_2 As String = ";"

    Public Const STR_SINGLE_DISTURBANCE_NAME_FOR_GIVEN_ID_1 As String = "SELECT [tblDisturbanceType].[DistTypeName] " & _
                                                                        "FROM tblDisturbanceType " & _
                                                                        "WHERE [tblDisturbanceType].[DistTypeID]="
    Public Const STR_SINGLE_DISTURBANCE_NAME_FOR_GIVEN_ID_2 As String = ";"

    ''' <summary>
    ''' The _1, ID, _2 single-value lookups here and above return no row, not an empty name, when
    ''' the ID does not exist.
    ''' </summary>
    Public Const STR_CLASSIFIER_SET_NAME_FOR_GIVEN_ID_1 As String = "SELECT tblClassifierSets.Name " & _
                                                                    "FROM tblClassifierSets " & _
                                                                    "WHERE tblClassifierSets.ClassifierSetID ="
    Public Const STR_CLASSIFIER_SET_NAME_FOR_GIVEN_ID_2 As String = ";"

    ''' <summary>
    ''' Uses a comma-separated FROM with the link in WHERE, which acts as an inner join; the
    ''' scenario ID follows the final "=". Each association of the scenario yields one row, so a
    ''' GCID linked more than once appears more than once.
    ''' </summary>
    Public Const STR_GC_FOR_GIVEN_SPUGROUPID_1 As String = "SELECT [tblSPUGroupGrowthScenario].[Name], [tblGCAssociation].[GCID] " & _
                                                "FROM tblGCAssociation, tblSPUGroupGrowthScenario " & _
                                                "WHERE [tblGCAssociation].[SPUGroupGrowthScenarioID]=[tblSPUGroupGrowthScenario].[SPUGroupGrowthScenarioID] AND [tblGCAssociation].[SPUGroupGrowthScenarioID]="
    Public Const STR_GC_FOR_GIVEN_SPUGROUPID_2 As String = ";"

    ''' <summary>
    ''' Counts the tblGCSpecies rows of one growth curve, along with its name; the GCID goes between
    ''' the parts. A curve with no species rows is removed by the WHERE before grouping, so the
    ''' absence of a row, not a count of 0, marks that case.
    ''' </summary>
    Public Const STR_GC_SPECIES_COUNT_FOR_GIVEN_GCID_1 As String = "SELECT [tblGC].[name], count([tblGCSpecies].[GCID]) AS howManyOccurences " & _
                                                                   "FROM tblGCSpecies, tblGC " & _
                                                                   "WHERE [tblGC].[GCID]=[tblGCSpecies].[GCID] And [tblGCSpecies].[GCID]="
    Public Const STR_GC_SPECIES_COUNT_FOR_GIVEN_GCID_2 As String = " GROUP BY [tblGCSpecies].[GCID], [tblGC].[name];"

    ''' <summary>
    ''' Finds names used more than once among the values of one classifier; the classifier ID is
    ''' inserted before the GROUP BY that part 2 begins with.
    ''' </summary>
    Public Const STR_DUPLICATE_CLASSIFIER_VALUES_FOR_GIVEN_ID_1 As String = "SELECT tblClassifierValues.Name, Count(tblClassifierValues.Name) AS CountOfUniqueName " & _
                                                                            "FROM tblClassifierValues " & _
                                                                            "WHERE tblClassifierValues.ClassifierID="
    Public Const STR_DUPLICATE_CLASSIFIER_VALUES_FOR_GIVEN_ID_2 As String = " GROUP BY tblClassifierValues.Name HAVING (((Count(tblClassifierValues.Name))>1));"

    ''' <summary>
    ''' Three parts: _1 &amp; GCID &amp; _2 &amp; speciesTypeID &amp; _3. Because only one species
    ''' type passes the filter, the result is at most one row. That row appears only when the
    ''' species type occurs more than once on the curve, so two entries give a row with count 2.
    ''' </summary>
    Public Const STR_DUPLICATE_SPECIES_COMPONENTS_1 As String = "SELECT tblGCSpecies.SpeciesTypeID, Count(tblGCSpecies.SpeciesTypeID) AS CountOfUniqueSpeciesForGivenGCID " & _
                                                                "FROM tblGCSpecies " & _
                                                                "WHERE tblGCSpecies.GCID="
    Public Const STR_DUPLICATE_SPECIES_COMPONENTS_2 As String = " AND tblGCSpecies.SpeciesTypeID="
    Public Const STR_DUPLICATE_SPECIES_COMPONENTS_3 As String = " GROUP BY tblGCSpecies.SpeciesTypeID HAVING (((Count(tblGCSpecies.SpeciesTypeID))>1));"

    ''' <summary>
    ''' Counts the yield rows with a negative Age for the GCSpeciesID inserted between the parts.
    ''' The HAVING &gt;0 test means a clean GCSpeciesID returns no row rather than a row with 0.
    ''' </summary>
    Public Const STR_NEGATIVE_AGES_GIVEN_SPECIESTYPEID_1 As String = "SELECT [tblYieldLookup].[GCSpeciesID], Count([tblYieldLookup].[GCSpeciesID]) AS HowManyNegativeAges " & _
                                                                            "FROM tblYieldLookup WHERE [tblYieldLookup].[GCSpeciesID]="
    Public Const STR_NEGATIVE_AGES_GIVEN_SPECIESTYPEID_2 As String = " AND ([tblYieldLookup].[Age]<0) GROUP BY [tblYieldLookup].[GCSpeciesID] HAVING ((Count(tblYieldLookup.GCSpeciesID))>0);"

    ''' <summary>
    ''' Scenario-wide scan: part 1 &amp; SPUGroupGrowthScenarioID &amp; part 2 returns one Age for
    ''' each negative yield row across all curves associated with that scenario. Any returned row
    ''' means at least one negative age exists, which the per-GCSpeciesID count above can then
    ''' locate. A curve associated twice with the scenario repeats its rows.
    ''' </summary>
    Public Const STR_NEGATIVE_AGES_PRESCAN1 As String = "SELECT tblYieldLookup.Age FROM ((tblGC INNER JOIN tblGCAssociation ON tblGC.GCID = tblGCAssociation.GCID) INNER JOIN tblGCSpecies ON tblGC.GCID = tblGCSpecies.GCID) INNER JOIN tblYieldLookup ON tblGCSpecies.GCSpeciesID = tblYieldLookup.GCSpeciesID " & _
                                                        "WHERE (((tblGCAssociation.SPUGroupGrowthScenarioID)="
    Public Const STR_NEGATIVE_AGES_PRESCAN2 As String = ") AND ((tblYieldLookup.Age)<0))"

    Public Const STR_NEGATIVE_VOLUMES_GIVEN_SPECIESTYPEID_1 As String = "SELECT [tblYieldLookup].[GCSpeciesID], Count([tblYieldLookup].[GCSpeciesID]) AS HowManyNegativeVolumes " & _
                                                                        "FROM tblYieldLookup WHERE [tblYieldLookup].[GCSpeciesID]="
    Public Const STR_NEGATIVE_VOLUMES_GIVEN_SPECIESTYPEID_2 As String = " AND ([tblYieldLookup].[Volume]<0) GROUP BY [tblYieldLookup].[GCSpeciesID] HAVING ((Count(tblYieldLookup.GCSpeciesID))>0);"

    ''' <summary>
    ''' Volume counterpart of the age scan, but here the scenario ID test comes last in the WHERE.
    ''' Its closing part is therefore just "))", and the age and volume fragments cannot be swapped.
    ''' </summary>
    Public Const STR_NEGATIVE_VOLUMES_PRESCAN1 As String = "SELECT tblYieldLookup.Volume FROM ((tblGC INNER JOIN tblGCAssociation ON tblGC.GCID = tblGCAssociation.GCID) INNER JOIN tblGCSpecies ON tblGC.GCID = tblGCSpecies.GCID) INNER JOIN tblYieldLookup ON tblGCSpecies.GCSpeciesID = tblYieldLookup.GCSpeciesID " & _
                                                       "WHERE (((tblYieldLookup.Volume)<0) AND ((tblGCAssociation.SPUGroupGrowthScenarioID)="
    Public Const STR_NEGATIVE_VOLUMES_PRESCAN2 As String = "))"

    ''' <summary>
    ''' Reports each curve and classifier set name whose yield volumes sum to exactly 0. Sum skips
    ''' Nulls, so volumes of 5 and -5 also sum to 0 and are reported. A curve whose volumes are all
    ''' Null sums to Null and is not reported.
    ''' </summary>
    Public Const STR_ZERO_VOLUME_PRESCAN1 As String = "SELECT tblGCSpecies.GCID, tblClassifierSets.Name " & _
                                                        "FROM (tblClassifierSets INNER JOIN tblGCAssociation ON tblClassifierSets.ClassifierSetID = tblGCAssociation.ClassifierSetID) INNER JOIN (tblGCSpecies INNER JOIN tblYieldLookup ON tblGCSpecies.GCSpeciesID = tblYieldLookup.GCSpeciesID) ON tblGCAssociation.GCID = tblGCSpecies.GCID " & _
                                                        "GROUP BY tblGCSpecies.GCID, tblClassifierSets.Name " & _
                                                        "HAVING (((Sum(tblYieldLookup.Volume))=0))"

    ''' <summary>
    ''' Returns curves where none of the species has a yield row with an Age. The LEFT JOIN gives a
    ''' Null Age to species without yield rows, and Sum over only Nulls is Null. A curve with one
    ''' species holding ages 0 and 10 sums to 10 and is left out, even if its other species has no
    ''' rows. Curves with no species at all drop out at the inner join and are found by
    ''' STR_GC_MISSING_GC_SPECIES instead.
    ''' </summary>
    Public Const STR_NO_AGE_VOL_PAIRS_FOR_GC As String = "SELECT tblGC.GCID, tblGC.Name " & _
                                                         "FROM tblGC INNER JOIN (tblGCSpecies LEFT JOIN tblYieldLookup ON tblGCSpecies.GCSpeciesID = tblYieldLookup.GCSpeciesID) ON tblGC.GCID = tblGCSpecies.GCID " & _
                                                         "GROUP BY tblGC.GCID, tblGC.Name " & _
                                                         "HAVING (((Sum(tblYieldLookup.Age)) Is Null))"

    ''' <summary>
    ''' Finds curves with no tblGCSpecies row through the Null GCSpeciesID of the LEFT JOIN; the
    ''' HAVING clause excludes GCID -1.
    ''' </summary>
    Public Const STR_GC_MISSING_GC_SPECIES As String = "SELECT tblGC.GCID, tblGC.Name " & _
                                                       "FROM tblGC LEFT JOIN tblGCSpecies ON tblGC.GCID = tblGCSpecies.GCID " & _
                                                       "WHERE (((tblGCSpecies.GCSpeciesID) Is Null)) " & _
                                                       "GROUP BY tblGC.GCID, tblGC.Name HAVING ((Not (tblGC.GCID)=-1))"

    ''' <summary>
    ''' Sums each disturbance matrix row's proportions and reports rows that fall outside 0.999 to
    ''' 1.001, a band of 0.001 around 1. A row summing to 0.9985 is reported, while one summing to
    ''' 1.0005 is not. tblSourceName is matched on both the row number and the matrix's
    ''' DMStructureID, so the description belongs to that structure. A row with no matching
    ''' tblSourceName entry drops out of the check.
    ''' </summary>
    Public Const STR_DM_WITH_BAD_ROW_SUM As String = "SELECT tblDM.DMID, tblDM.Name, tblDMValuesLookup.DMRow, Sum(tblDMValuesLookup.Proportion) AS SumOfProportion, tblSourceName.Description " & _
                                                    "FROM (tblSourceName INNER JOIN tblDMValuesLookup ON tblSourceName.Row = tblDMValuesLookup.DMRow) INNER JOIN tblDM ON (tblDM.DMID = tblDMValuesLookup.DMID) AND (tblSourceName.DMStructureID = tblDM.DMStructureID) " & _
                                                    "GROUP BY tblDM.DMID, tblDM.Name, tblDMValuesLookup.DMRow, tblSourceName.Description " & _
                                                    "HAVING (((Sum(tblDMValuesLookup.Proportion))>1.001 Or (Sum(tblDMValuesLookup.Proportion))<0.999))"

    ''' <summary>
    ''' Lists classifier set values whose ClassifierValueID is 0 or negative, along with the set and
    ''' classifier names for reporting.
    ''' </summary>
    Public Const STR_CLASSIFIER_SET_LOOKUP_ERRORS As String = "SELECT tblClassifierSets.ClassifierSetID, tblClassifierSets.Name, tblClassifierSetValues.ClassifierID, tblClassifiers.Name, tblClassifierSetValues.ClassifierValueID " & _
                                                              "FROM tblClassifiers INNER JOIN (tblClassifierSets INNER JOIN tblClassifierSetValues ON tblClassifierSets.ClassifierSetID = tblClassifierSetValues.ClassifierSetID) ON tblClassifiers.ClassifierID = tblClassifierSetValues.ClassifierID " & _
                                                              "WHERE (((tblClassifierSetValues.ClassifierValueID)<=0))"

    ''' <summary>
    ''' Returns a single row when any disturbance event has SortingCondition 6 together with
    ''' DistFormat 2. Grouping on the two filtered columns merges all such events into that one row,
    ''' so the result shows only whether the combination occurs, not how many events or which ones.
    ''' </summary>
    Public Const STR_DIST_EVENT_RANDOM_MERCH_SORTTYPE_ERROR As String = "SELECT tblDisturbanceEvents.SortingCondition, tblDisturbanceEvents.DistFormat " & _
                                                                        "FROM tblDisturbanceEvents " & _
                                                                        "GROUP BY tblDisturbanceEvents.SortingCondition, tblDisturbanceEvents.DistFormat " & _
                                                                        "HAVING (((tblDisturbanceEvents.SortingCondition)=6) AND ((tblDisturbanceEvents.DistFormat)=2))"

    ''' <summary>
    ''' Same shape for DistFormat 3 with any SortingCondition other than 1; each distinct offending
    ''' SortingCondition value gives its own row.
    ''' </summary>
    Public Const STR_DIST_EVENT_NOTSORTED_PROPORTION_SORTTYPE_ERROR As String = "SELECT tblDisturbanceEvents.SortingCondition, tblDisturbanceEvents.DistFormat " & _
                                                                                "FROM tblDisturbanceEvents " & _
                                                                                "GROUP BY tblDisturbanceEvents.SortingCondition, tblDisturbanceEvents.DistFormat " & _
                                                                                "HAVING (((tblDisturbanceEvents.SortingCondition)<>1) AND ((tblDisturbanceEvents.DistFormat)=3))"

    ''' <summary>
    ''' Scenario-limited form of STR_NO_AGE_VOL_PAIRS_FOR_GC, with the SPUGroupGrowthScenarioID
    ''' placed between part 1 and part 2. The HAVING clause keeps only groups whose sum is Null, so
    ''' SumOfAge is Null in every returned row and only GCID carries information.
    ''' </summary>
    Public Const STR_NO_AGE_VOL_PAIRS_FOR_GC1 As String = "SELECT Sum(tblYieldLookup.Age) AS SumOfAge, tblGC.GCID " & _
                                                            "FROM ((tblGC INNER JOIN tblGCAssociation ON tblGC.GCID = tblGCAssociation.GCID) INNER JOIN tblGCSpecies ON tblGC.GCID = tblGCSpecies.GCID) LEFT JOIN tblYieldLookup ON tblGCSpecies.GCSpeciesID = tblYieldLookup.GCSpeciesID " & _
                                                            "WHERE (((tblGCAssociation.SPUGroupGrowthScenarioID)="
    Public Const STR_NO_AGE_VOL_PAIRS_FOR_GC2 As String = ")) GROUP BY tblGC.GCID HAVING (((Sum(tblYieldLookup.Age)) Is Null))"

    ''' <summary>
    ''' Counts all yield rows for the GCSpeciesID inserted between the parts. As with the
    ''' negative-value counts, a species with no rows returns no row rather than 0.
    ''' </summary>
    Public Const STR_AGEVOLUME_RECORDS_COUNT_GIVEN_GCSPECIESID_1 As String = "SELECT [tblYieldLookup].[GCSpeciesID], Count([tblYieldLookup].[GCSpeciesID]) AS HowManyRecords " & _
                                                                        "FROM tblYieldLookup WHERE [tblYieldLookup].[GCSpeciesID]="
    Public Const STR_AGEVOLUME_RECORDS_COUNT_GIVEN_GCSPECIESID_2 As String = " GROUP BY [tblYieldLookup].[GCSpeciesID] HAVING ((Count(tblYieldLookup.GCSpeciesID))>0);"


    '***** VARIABLES TO BE USED by GetCountInTable() function *****'
    Public Const sqlGetAgeClassCount As String = "SELECT Count(tblAgeClass.AgeClassID) AS CountOfAgeClassID FROM tblAgeClass"

    ''' <summary>
    ''' Each count query in this block is an aggregate with no GROUP BY, so it returns exactly one
    ''' row even for an empty table, with a count of 0. Counting the ID column skips rows where that
    ''' column is Null.
    ''' </summary>
    Public Const sqlGetAdminBoundaryCount As String = "SELECT Count(tblAdminBoundary.AdminBoundaryID) AS CountOfAdminBoundaryID FROM tblAdminBoundary"

    Public Const sqlGetClassifiersCount As String = "SELECT Count(tblClassifiers.ClassifierID) AS CountOfClassifierID FROM tblClassifiers"

    Public Const sqlGetClassifierSetCount As String = "SELECT Count(tblClassifierSets.ClassifierSetID) AS CountOfClassifierSetID FROM tblClassifierSets"

    Public Const sqlGetDisturbanceTypesCount As String = "SELECT Count(tblDisturbanceType.DistTypeID) AS CountOfDistTypeID FROM tblDisturbanceType"

    Public Const sqlGetEcoBoundaryCount As String = "SELECT Count(tblEcoBoundary.EcoBoundaryID) AS CountOfEcoBoundaryID FROM tblEcoBoundary"

    Public Const sqlGetSpeciesTypesCount As String = "SELECT Count(tblSpeciesType.SpeciesTypeID) AS CountOfSpeciesTypeID FROM tblSpeciesType"

    Public Const sqlGetSPUCount As String = "SELECT Count(tblSPU.SPUID) AS CountOfSPUID FROM tblSPU"

    Public Const sqlGetSPUGroupsCount As String = "SELECT Count(tblSPUGroup.SPUGroupID) AS CountOfSPUGroupID FROM tblSPUGroup"

    Public Const sqlGetInventoryCount As String = "SELECT Count(tblInventory.InventoryID) AS CountOfInventoryID FROM tblInventory"

    Public Const sqlGetDSMCount As String = "SELECT Count(tblDM.DMID) AS CountOfDMID FROM tblDM"
    Public Const sqlGetRunBiomassTurnoverCount As String = "SELECT Count(tblRunBiomassTurnoverScenario.RunBiomassTurnoverScenarioID) AS CountOfRunBiomassTurnoverScenarioID FROM tblRunBiomassTurnoverScenario"
    ''' <summary>
    ''' Counts rows of the lookup table, so a scenario ID with several lookup rows adds that many,
    ''' unlike the scenario-table count just above.
    ''' </summary>
    Public Const sqlGetRunBiomassTurnoverLookupCount As String = "SELECT Count(tblRunBiomassTurnoverScenarioLookup.RunBiomassTurnoverScenarioID) AS CountOfRunBiomassTurnoverScenarioID FROM tblRunBiomassTurnoverScenarioLookup"
    Public Const sqlGetSimulationCount As String = "SELECT Count(tblSimulation.SimulationID) AS CountOfSimulationID FROM tblSimulation"
    Public Const sqlGetStandInitCount As String = "SELECT Count(tblStandInitialization.StandInitID) AS CountOfStandInitID FROM tblStandInitialization"
    Public Const sqlGetRunAssumptionCount As String = "SELECT Count(tblRunTable.RunID) AS CountOfRunID FROM tblRunTable"
    ''' <summary>
    ''' Counts detail rows by RunID, so one run with several detail rows adds several to the total.
    ''' </summary>
    Public Const sqlGetRunDetailsCount As String = "SELECT Count(tblRunTableDetails.RunID) AS CountOfRunID FROM tblRunTableDetails"
    Public Const sqlGetRunClimateAssumptionCount As String = "SELECT Count(tblRunClimateScenario.RunClimateScenarioID) AS CountOfRunClimateScenarioID FROM tblRunClimateScenario"
    Public Const sqlGetSPUGroupClimateAssumptionCount As String = "SELECT Count(tblSPUGroupClimateScenario.SPUGroupClimateScenarioID) AS CountOfSPUGroupClimateScenarioID FROM tblSPUGroupClimateScenario"
    Public Const sqlGetRunDOMTurnoverAssumptionCount As String = "SELECT Count(tblRunDOMTurnoverScenario.RunDOMTurnoverScenarioID) AS CountOfRunDOMTurnoverScenarioID FROM tblRunDOMTurnoverScenario"
    Public Const sqlGetRunDOMTurnoverLookupCount As String = "SELECT Count(tblRunDOMTurnoverScenarioLookup.RunDOMTurnoverScenarioID) AS CountOfRunDOMTurnoverScenarioID FROM tblRunDOMTurnoverScenarioLookup"

    Public Const sqlGetRunDSMAssumptionCount As String = "SELECT Count(tblRunDMScenario.RunDMScenarioID) AS CountOfRunDMScenarioID FROM tblRunDMScenario"
    Public Const sqlGetSPUGroupDSMAssumptionCount As String = "SELECT Count(tblSPUGroupDMScenario.SPUGroupDMScenarioID) AS CountOfSPUGroupDMScenarioID FROM tblSPUGroupDMScenario"
    Public Const sqlGetRunDisturbanceAssumptionCount As String = "SELECT Count(tblRunDisturbanceScenario.RunDisturbanceScenarioID) AS CountOfRunDisturbanceScenarioID FROM tblRunDisturbanceScenario"
    Public Const sqlGetDisturbanceGroupAssumptionCount As String = "SELECT Count(tblDisturbanceGroupScenario.DisturbanceGroupScenarioID) AS CountOfDisturbanceGroupScenarioID FROM tblDisturbanceGroupScenario"

    Public Const sqlGetRunGrowthAssumptionCount As String = "SELECT Count(tblRunGrowthScenario.RunGrowthScenarioID) AS CountOfRunGrowthScenarioID FROM tblRunGrowthScenario"
    Public Const sqlGetSPUGroupGrowthAssumptionCount As String = "SELECT Count(tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID) AS CountOfSPUGroupGrowthScenarioID FROM tblSPUGroupGrowthScenario"

    Public Const sqlGetRunBiomassConversionAssumptionCount As String = "SELECT Count(tblRunBiomassConversionScenario.RunBiomassConversionScenarioID) AS CountOfRunBiomassConversionScenarioID FROM tblRunBiomassConversionScenario"
    ''' <summary>
    ''' Counts tblBioTotalStemwood rows under the same alias as the conversion-scenario count above,
    ''' so the two results cannot be told apart by field name.
    ''' </summary>
    Public Const sqlGetPERDParamCount As String = "SELECT Count(tblBioTotalStemwood.RunBiomassConversionScenarioID) AS CountOfRunBiomassConversionScenarioID FROM tblBioTotalStemwood"
    Public Const sqlGetSPUGroupTRAssumptionCount As String = "SELECT Count(tblSPUGroupTRScenario.SPUGroupTRScenarioID) AS CountOfSPUGroupTRScenarioID FROM tblSPUGroupTRScenario"
    'also in GetSPUGroupTRAssumptionDetails
    Public Const sqlGetClassifierValuesCount1 As String = "SELECT Count(tblClassifierValues.ClassifierValueID) AS CountOfClassifierValueID FROM tblClassifierValues WHERE tblClassifierValues.ClassifierID ="


    '---QC CONSTANTS----'

    '' Bio To Carbon multipliers
    Public Const BIOTOCARBONMULT_ERROR_MIN As Single = 0
    ''' <summary>
    ''' Bio-to-carbon multipliers have an error band of 0 to 1 and a tighter warning band of 0.4 to
    ''' 0.6. A value of 0.7 sits inside the error band but outside the warning band, while 1.2 is
    ''' outside both. strNegativeBioToCarbonValues applies only the lower error bound in SQL.
    ''' </summary>
    Public Const BIOTOCARBONMULT_ERROR_MAX As Single = 1
    Public Const BIOTOCARBONMULT_WARNING_MIN As Single = 0.4
    Public Const BIOTOCARBONMULT_WARNING_MAX As Single = 0.6

    '' Climate MAP & MAT
    Public Const CLIMATE_MAT_WARNING_MIN As Single = -20.0
    ''' <summary>
    ''' CLIMATE_MAT has only warning bounds, -20 to 40. CLIMATE_MAP has an error floor of 0 and a
    ''' warning ceiling of 10000, with no error ceiling.
    ''' </summary>
    Public Const CLIMATE_MAT_WARNING_MAX As Single = 40.0
    Public Const CLIMATE_MAP_ERROR_MIN As Single = 0.0
    Public Const CLIMATE_MAP_WARNING_MAX As Single = 10000.0

    '' Distribution Disturbance Event

    '1
    Public Const CRITERIA_TOTAL_BIO_C_ERROR_MIN As Single = 0
    ''' <summary>
    ''' Each numbered comment in this block equals the MINIMUM value in DistEventCriteriaType for
    ''' the same quantity; '1 is MINIMUM_TOTALBIOMASSCARBON. No separate bounds exist for the even
    ''' MAXIMUM values. Total biomass carbon is an error below 0 and a warning above 1000.
    ''' </summary>
    Public Const CRITERIA_TOTAL_BIO_C_WARNING_MAX As Single = 1000

    '3
    Public Const CRITERIA_MERCH_SW_C_ERROR_MIN As Single = 0
    ''' <summary>
    ''' Softwood merchantable carbon here and hardwood at '5 share the same 0 error floor and 500
    ''' warning ceiling.
    ''' </summary>
    Public Const CRITERIA_MERCH_SW_C_WARNING_MAX As Single = 500

    '5
    Public Const CRITERIA_MERCH_HW_C_ERROR_MIN As Single = 0
    Public Const CRITERIA_MERCH_HW_C_WARNING_MAX As Single = 500

    '7
    Public Const CRITERIA_SW_MATURITY_ERROR_MIN As Integer = 0
    ''' <summary>
    ''' Maturity uses error bounds only, so 10 is an error, and every value from 0 to 9 passes with
    ''' no warning level in between.
    ''' </summary>
    Public Const CRITERIA_SW_MATURITY_ERROR_MAX As Integer = 9

    '9
    Public Const CRITERIA_HW_MATURITY_ERROR_MIN As Integer = 0
    Public Const CRITERIA_HW_MATURITY_ERROR_MAX As Integer = 9

    '11
    Public Const CRITERIA_SW_MANAGEMENTTYPE_ERROR_MIN As Integer = 0
    ''' <summary>
    ''' Management type is limited to 0 through 2 for softwood here and for hardwood at '23, again
    ''' with no warning level.
    ''' </summary>
    Public Const CRITERIA_SW_MANAGEMENTTYPE_ERROR_MAX As Integer = 2

    '13
    '15
    Public Const CRITERIA_SW_GROWTHCURVE_ERROR_MIN As Integer = -1
    ''' <summary>
    ''' The '13 and '15 headers share these two lines. Softwood and hardwood growth-curve values
    ''' have an error floor of -1 and no upper bound, so -1, the GCID value the growth-curve queries
    ''' above single out, still passes.
    ''' </summary>
    Public Const CRITERIA_HW_GROWTHCURVE_ERROR_MIN As Integer = -1

    '17
    Public Const CRITERIA_SW_AGE_ERROR_MIN As Integer = 0
    ''' <summary>
    ''' Softwood age below 0 is an error and above 5000 a warning.
    ''' </summary>
    Public Const CRITERIA_SW_AGE_WARNING_MAX As Integer = 5000

    '19
    Public Const CRITERIA_MERCHCLASS_ERROR_MIN As Integer = 0

    '21
    Public Const CRITERIA_MERCH_C_ERROR_MIN As Single = 0
    ''' <summary>
    ''' The '21 merchantable carbon bounds repeat the 0 and 500 pair used for softwood and hardwood
    ''' merchantable carbon.
    ''' </summary>
    Public Const CRITERIA_MERCH_C_WARNING_MAX As Single = 500

    '23
    Public Const CRITERIA_HW_MANAGEMENTTYPE_ERROR_MIN As Integer = 0
    Public Const CRITERIA_HW_MANAGEMENTTYPE_ERROR_MAX As Integer = 2

    '25
    Public Const CRITERIA_LASTDISTURBANCETYPE_ERROR_MIN As Integer = 0

    '27
    Public Const CRITERIA_TIME_SINCE_LAST_DISTURBANCE_ERROR_MIN As Integer = 0

    '29

    Public Const CRITERIA_HW_AGE_ERROR_MIN As Integer = 0
    ''' <summary>
    ''' Hardwood age at '29 mirrors the softwood age pair. Merchantability class at '19, last
    ''' disturbance type at '25 and time since last disturbance at '27 have only error floors of 0.
    ''' </summary>
    Public Const CRITERIA_HW_AGE_WARNING_MAX As Integer = 5000

End Class
