' Names of the database tables and of the explorer items, and the default disturbance types and their kinds.
Public Class DBName
    ''' <summary>
    ''' The strings are the exact database table names, so changing one changes which table every
    ''' user of the constant reaches.
    ''' </summary>
    Public Const TBL_RUN_BIO_CONV_SCENARIO As String = "tblRunBiomassConversionScenario"
    Public Const TBL_RUN_BIO_TURN_SCENARIO As String = "tblRunBiomassTurnoverScenario"
    Public Const TBL_RUN_CLIMATE_SCENARIO As String = "tblRunClimateScenario"
    Public Const TBL_RUN_DIST_MAN_SCENARIO As String = "tblRunDisturbanceScenario"
    Public Const TBL_RUN_DIST_SCENARIO_LOOKUP As String = "tblRunDisturbanceScenarioLookup"
    Public Const TBL_RUN_DM_SCENARIO As String = "tblRunDMScenario"
    Public Const TBL_RUN_DOM_TURN_SCENARIO As String = "tblRunDOMTurnoverScenario"
    Public Const TBL_RUN_GROWTH_SCENARIO As String = "tblRunGrowthScenario"
    Public Const TBL_RUN_SPU_GROUP_GROWTH_SCENARIO As String = "tblSPUGroupGrowthScenario"
    Public Const TBL_SPU_GRP_CLIMATE_SCENARIO As String = "tblSPUGroupClimateScenario"
    Public Const TBL_SPU_GRP_DM_SCENARIO As String = "tblSPUGroupDMScenario"
    Public Const TBL_SPU_GROUP_TR_SCENARIO As String = "tblSPUGroupTRScenario"
    Public Const TBL_DIST_GROUP_SCENARIO As String = "tblDisturbanceGroupScenario"
    Public Const TBL_DM As String = "tblDM"
    ''' <summary>
    ''' The input and archive constants share "tblSimulation" and "tblStandInitialization". The run
    ''' table differs: it is tblRunTable in the input database and tblCBMRun in the archive.
    ''' </summary>
    Public Const TBL_SIMULATION_INPUT As String = "tblSimulation"
    Public Const TBL_STAND_INPUT As String = "tblStandInitialization"
    Public Const TBL_RUN_INPUT As String = "tblRunTable"
    Public Const TBL_SIMULATION_ARC As String = "tblSimulation"
    Public Const TBL_STAND_INIT_ARC As String = "tblStandInitialization"
    Public Const TBL_RUN_ARC As String = "tblCBMRun"

    ''' <summary>
    ''' These values are captions with spaces, unlike the tbl-prefixed table names above. Keep the
    ''' spellings as they stand, since they are compared as strings.
    ''' </summary>
    Public Const TBL_AGE_CLASSES As String = "AgeClasses"
    Public Const TBL_CLASSIFIERS As String = "Classifiers"
    Public Const TBL_DIST_TYPE As String = "Disturbance Types"
    Public Const TBL_SPECIES_TYPES As String = "Species Types"
    Public Const TBL_SPUS As String = "Spatial Units"
    Public Const TBL_SPU_GRP As String = "Spatial Unit Groups"
    Public Const TBL_ADM_BOUNDRIES As String = "Administrative Boundaries"
    Public Const TBL_ECO_BOUNDRIES As String = "Ecological Boundaries"

    ''' <summary>
    ''' The four kind captions a disturbance type can carry.
    ''' </summary>
    Public Const MANAGEMENT As String = "Management"
    Public Const NATURAL_DISTURBANCE As String = "Natural Disturbance"
    Public Const LAND_USE_CHANGE As String = "Land Use Change"
    Public Const OTHER As String = "Other"

    ''' <summary>
    ''' Integer disturbance-type codes. The values skip 2, so they cannot serve as contiguous array
    ''' indexes.
    ''' </summary>
    Public Const CBMDIST_UNKNOWN As Integer = 0
    Public Const CBMDIST_WILD_FIRE As Integer = 1
    Public Const CBMDIST_CLEARCUT_SLASH_BURN As Integer = 3
    Public Const CBMDIST_CLEARCUT_HARVEST As Integer = 4
    Public Const CBMDIST_SALVAGE_LOOGING_AFTER_FIRE As Integer = 5
    Public Const CBMDIST_SALVAGE_LOOGING_AFTER_INSECT As Integer = 6
    Public Const CBMDIST_DEFORESATION As Integer = 7
    Public Const CBMDIST_AFFORESTATION As Integer = 8
    Public Const CBMDIST_NATURAL_SUCCESSION As Integer = 9
    Public Const CBMDIST_PARTIAL_CUTTING As Integer = 10
    Public Const CBMDIST_REHABILITATION As Integer = 11
End Class
