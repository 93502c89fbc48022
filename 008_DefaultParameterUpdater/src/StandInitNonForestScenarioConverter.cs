using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

using System.Data;
using System.Data.SqlClient;
using System.Windows.Forms;

using static StringUtilities;

namespace DefaultParameterUpdater
{
    /// <summary>
    /// The non forest grid in the SIT user interface is different from the forest grids.  The data is actually entered in a horizontal form
    /// (i.e. user can type values into columns going left to right), while the dialogs for forest trees are vertical (i.e. add rows to the bottom).
    /// 
    /// To support the user interface, the non-forest data is in reality stored in the db as vertical rows, just like the forest data.  In other
    /// words, if you entered 8 non-forest density values for a particular stand initialization record, they would be stored as 8 records in the
    /// 'tblStandInitNonForest' table.
    /// 
    /// However the initial scenario is that non-forest values might differ from initialization record to record.  So if 1000 stand records are defined in the project
    /// there would be 1000 groups of 'tblStandInitNonForest' records: 1 group or scenario (assuming all the values are identical) would be used by all stand records,
    /// while if more than one scenario were used there should realistically be only a few variations on the 1000 records.
    /// For the new stand init assumption scheme, we're going to rely on this unique combination variable to determine how many 
    /// scenarios were used in a project and keep into that stored variable only those unique rowsets from the old style.
    /// </summary>
    public class StandInitNonForestScenarioConverter
    {
        public bool SingleScenario = false;
        public Dictionary<int, int> StandInitIDToStandInitAssumptionID = new Dictionary<int, int>();
        private Dictionary<int, List<DataRow>> tblStandInitnonForestLookupRowsByStandInitID = new Dictionary<int, List<DataRow>>();
        public Dictionary<string, List<DataRow>> UniqueStandInitScenarios = new Dictionary<string, List<DataRow>>();
        private Dictionary<string, int> UniqueStandInitScenarioIDs = new Dictionary<string, int>();
        /// <summary>
        /// Convert adds to the dictionaries without clearing them, so a second call on the same
        /// instance throws on keys it has already added.
        /// </summary>
        public void Convert(string LegacyFileName)
        {
            DBTool tool = new DBTool();
            
            // A count of -1 is treated as a missing table; the project then has one scenario and
            // the maps stay empty.
            if(tool.CountRowsInTable(LegacyFileName, "tblStandInitNonForest") == -1)
            {
                this.SingleScenario = true;
                return;
            }

            //tblStandInitNonForest contains 'StanInitID', 'Density', 'Units':
            System.Data.DataTable standInitNonForestTable = tool.GetDBData("tblStandInitNonForest", LegacyFileName);

            // Rows are grouped per StandInitID in the order the table returns them.
            foreach (DataRow dataRow in standInitNonForestTable.Rows)
            {
                int stadInitID = System.Convert.ToInt32(dataRow["StandInitID"]);
                if (!tblStandInitnonForestLookupRowsByStandInitID.ContainsKey(stadInitID))
                {
                    List<DataRow> dataRows = new List<DataRow>();
                    dataRows.Add(dataRow);
                    tblStandInitnonForestLookupRowsByStandInitID.Add(stadInitID, dataRows);
                }
                else
                {
                    tblStandInitnonForestLookupRowsByStandInitID[stadInitID].Add(dataRow);
                }
            }

            foreach (KeyValuePair<int, List<DataRow>> kvp in tblStandInitnonForestLookupRowsByStandInitID)
            {
                //for each row, compare it against the existing unique rows and record the unique ones:
                StringBuilder sb = new StringBuilder();

                foreach (DataRow dataRow in kvp.Value)
                {
                    // Column 0 is taken to be StandInitID and left out of the key, so two stand
                    // setups with equal values in the same order get the same key. Reordering the
                    // table's columns changes which value is skipped.
                    int loop = 0;
                    foreach (object rowColVal in dataRow.ItemArray)
                    {
                        //skip the StandInitID
                        if (loop > 0)
                        {
                            sb.AppendLine(rowColVal + ", ");
                        }
                        loop++;
                    }
                }

                // The key keeps row order, so the same densities read back in a different order
                // count as a separate scenario.
                string rows = sb.ToString();

                if (!UniqueStandInitScenarios.ContainsKey(rows))
                {
                    // The first stand setup seen with a given key is its own scenario, keyed by
                    // its own StandInitID.
                    StandInitIDToStandInitAssumptionID.Add(kvp.Key, kvp.Key);
                    UniqueStandInitScenarios.Add(rows, kvp.Value);
                    UniqueStandInitScenarioIDs.Add(rows, kvp.Key);
                }
                else
                {
                    // A later stand setup whose key matches an earlier one points at the first
                    // stand setup's ID, so the lowest-iterated ID of each group becomes the
                    // scenario ID.
                    StandInitIDToStandInitAssumptionID[kvp.Key] = UniqueStandInitScenarioIDs[rows];
                }
            }

            // An existing but empty table also leaves the map empty and falls back to one
            // scenario.
            if (StandInitIDToStandInitAssumptionID.Count == 0)
            {
                //if it wasn't populated there weren't any non-forest records
                this.SingleScenario = true;
            }
        }
    }
}
