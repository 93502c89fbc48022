/*
 * Enumerates update kinds as named constants: first general modes such as leaving empty, simple
 * copy, exempt-rows copy and table overwrite, then values named after individual tables.
 */
using System.Data.OleDb;
using System.Windows.Forms;

namespace DefaultParameterUpdater
{
    /// <summary>
    /// No member is given an explicit value, so each takes the next integer from zero in
    /// declaration order; inserting or reordering members renumbers every member after it.
    /// </summary>
    public enum UpdateType
    {
        /// <summary>
        /// Being zero, this is what default(UpdateType) and any unset UpdateType field hold.
        /// </summary>
        LeaveEmpty,
        SimpleCopy,
        tblBioTotalStemwood,
        ExemptRowsSimpleCopy,
        tblDisturbanceType,
        OverwriteTable,
        tblSPUWithRemapping,
        tblSPUNoRemapping,
        tblDM,
        tblDMAssociation,
        tblDOMParameters,
        tblDMValuesLookup,
        tblSlowAGtoBGTransferRate,
        tblSVLAttributes,
        tblClassifiersOnOff,
        tblAgeClassNoEndAges,
        tblAgeClassLookupNoEndAges,
        tblClassifierAggregate,
        tblRunTableDetails,
        tblStandInitGCLookup,
        tblGCGroup,
        tblGCGroupLookup,
        tblInventoryGroup,
        tblInventoryGroupLookup,
        tblRunDisturbanceScenario,
        tblRunDistMultScenario,
        tblRunDistMultScenarioLookup,
        tblRunGrowthMultScenario,
        tblRunGrowthMultScenarioLookup,
        tblRunGrowthScenario,
        tblRunGrowthTopStumpProportion,
        tblRunTable,
        tblStandInitDistScenario,
        tblStandInitDistScenarioLookup,
        tblStandInitHistoricGCScenario,
        tblStandInitHistoricGCLookup,
        tblStandInitHistoricGCLookup2007,
        tblStandInitNonForestScenario,
        tblStandInitNonForestLookup,
        tblStandInitialization,
        tblSimulation,
        tblTransitionRuleOptions,
        tblTRBaseCase,
        tblSPUGroupTRScenarioLookup,
        tblInventory,
        /// <summary>
        /// As the 46th member this has the value 45, the largest in the enum.
        /// </summary>
        tblDisturbanceEventsTemplate,
    }
}
