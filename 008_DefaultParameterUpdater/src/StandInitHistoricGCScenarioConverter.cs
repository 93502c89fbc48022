/*
 * Reads the tblStandInitGCLookup table from a legacy file, groups its rows by StandInitID and
 * merges IDs whose rows hold identical values. Convert fills the public maps in one pass, and each
 * StandInitID ends up mapped to the ID of the first group met with the same content.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;
using System.Data;

namespace DefaultParameterUpdater
{
    public class StandInitHistoricGCScenarioConverter
    {
        public bool SingleScenario = false;
        /// <summary>
        /// Maps every StandInitID read to the StandInitID whose scenario it shares, for example 3
        /// to 3 and 7 to 3 when both hold the same rows.
        /// </summary>
        public Dictionary<int, int> StandInitIDToStandInitAssumptionID = new Dictionary<int, int>();
        Dictionary<int, List<DataRow>> tblStandInitGCLookupRowsByStandInitID = new Dictionary<int, List<DataRow>>();
        public Dictionary<string, List<DataRow>> UniqueStandInitScenarios = new Dictionary<string, List<DataRow>>();
        /// <summary>
        /// Remembers, for each content key, the StandInitID that first produced it.
        /// </summary>
        Dictionary<string, int> UniqueStandInitScenarioIDs = new Dictionary<string, int>();
        public void Convert(string LegacyFileName)
        {
            DBTool dbt = new DBTool();
            DataTable dt = dbt.GetDBData("tblStandInitGCLookup", LegacyFileName);
            
            int stadInitID;
            List<DataRow> rows;
            foreach (DataRow dr in dt.Rows)
            {
                stadInitID = System.Convert.ToInt32(dr["StandInitID"]);
                if (!tblStandInitGCLookupRowsByStandInitID.ContainsKey(stadInitID))
                {
                    rows = new List<DataRow>();
                    rows.Add(dr);
                    tblStandInitGCLookupRowsByStandInitID.Add(stadInitID, rows);
                }
                else
                {
                    tblStandInitGCLookupRowsByStandInitID[stadInitID].Add(dr);
                }
            }

            StringBuilder sb;
            int iSkip;
            string scenarioHash;
            foreach (KeyValuePair<int, List<DataRow>> kvp in tblStandInitGCLookupRowsByStandInitID)
            {
                sb = new StringBuilder();
                foreach (DataRow dr in kvp.Value)
                {
                    iSkip = 0;
                    // Skips the first column of each row. Rows are joined in table order, so
                    // identical rows in a different order give different keys.
                    foreach (object o in dr.ItemArray)
                    {
                        if (iSkip > 0) { sb.AppendLine(o + ", "); }
                        iSkip++;
                    }
                }
                // The joined text serves as the identity of the scenario.
                scenarioHash = sb.ToString();

                if (!UniqueStandInitScenarios.ContainsKey(scenarioHash))
                {
                    StandInitIDToStandInitAssumptionID.Add(kvp.Key, kvp.Key); 
                    UniqueStandInitScenarios.Add(scenarioHash, kvp.Value);
                    UniqueStandInitScenarioIDs.Add(scenarioHash, kvp.Key);
                }
                else
                {
                    StandInitIDToStandInitAssumptionID[kvp.Key] = UniqueStandInitScenarioIDs[scenarioHash];
                }
            }
            // The map is empty only when the table returned no rows.
            if (StandInitIDToStandInitAssumptionID.Count == 0) SingleScenario = true;
        }
    }
}
