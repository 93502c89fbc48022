using System;
using System.Collections.Generic;
using System.Collections;
using System.Linq;
using System.Text;
using System.Data;

namespace DefaultParameterUpdater
{
    public class InventoryGrouper
    {
        /// <summary>
        /// One distinct growth curve pair, with the StandInitID of the first row that produced it
        /// and the group number it was given.
        /// </summary>
        public struct StandInitHistoricGCLookupRow
        {
            public int StandInitGCAssumptionID;
            public int InventoryGroupID;
            public int HistoricGCID;
            public int LastPassGCID;           
        }

        /// <summary>
        /// One distinct disturbance type pair; CreateFireGroup also builds one, with a fixed
        /// assumption ID of 1.
        /// </summary>
        public struct StandInitDistScenarioLookupRow
        {
            public int StandInitDistAssumptionID;
            public int InventoryGroupID;
            public int HistoricDistTypeID;
            public int LastPassDistTypeID;
        }

        /// <summary>
        /// A distinct non-forest value combination; OriginalRow refers to the first legacy row that
        /// produced it.
        /// </summary>
        public struct StandInitNonForestLookupRow
        {
            public int InventoryGroupID;
            public int StandInitNonForestAssumptionID;
            public DataRow OriginalRow; 
        }

        /// <summary>
        /// InventoryIDs maps each ID to itself and serves as a set. Reading a group from a
        /// dictionary returns a copy of the struct, but the copy shares the same InventoryIDs
        /// dictionary, so adding to it still changes the stored group.
        /// </summary>
        public struct InventoryGroup
        {
            public int InventoryGroupID;
            public string Name;
            public Dictionary<int, int> InventoryIDs;
        }

        /// <summary>
        /// Picks the branch in each grouping method; a mode not listed in a method's switch leaves
        /// every dictionary unchanged.
        /// </summary>
        private DefaultParameterUpdater.UpdateMode mode;
        /// <summary>
        /// These public dictionaries hold the results. Every key in a lookup-row dictionary is also
        /// a key of InventoryIdsByInventoryGroupID, so a group number found in one can be used to
        /// fetch that group's inventory IDs.
        /// </summary>
        public Dictionary<int, StandInitDistScenarioLookupRow> StandInitDistScenarioLookupRowsByInventoryGroupID = new Dictionary<int, StandInitDistScenarioLookupRow>();
        public Dictionary<int, StandInitHistoricGCLookupRow> StandInitHistoricGCLookupRowsByInventoryGroupID = new Dictionary<int, StandInitHistoricGCLookupRow>();
        public Dictionary<int, StandInitNonForestLookupRow> StandInitNonForestLookupRowsByInventoryGroupID = new Dictionary<int, StandInitNonForestLookupRow>();
        public Dictionary<int, InventoryGroup> InventoryIdsByInventoryGroupID = new Dictionary<int, InventoryGroup>();


        /// <summary>
        /// Next group number, starting at 1. Each new group takes it and then increments it, so the
        /// order of calls decides which numbers each kind of group gets. Example: a
        /// GroupByGrowthCurves call that makes three groups leaves it at 4, and a following
        /// CreateFireGroup gets group 4.
        /// </summary>
        private int InventoryGroupID = 1;

        public InventoryGrouper(UpdateMode mode)
        {
            this.mode = mode;
        }

        /// <summary>
        /// fills  dictionaries:
        /// InventoryIdsByInventoryGroupID
        /// StandInitHistoricGCLookupRowsByInventoryGroupID
        /// </summary>
        /// <param name="UniqueStandInitScenarios"></param>
        public void GroupByGrowthCurves(Dictionary<string, List<DataRow>> UniqueStandInitScenarios, string LegacyFileName)
        {
            // Maps the key "HistoricGCID, LastPassGCID" to the group first created for it, e.g.
            // "12, 12" to 1. It is local, so pairs are merged only within one call.
            Dictionary<string, int> GCPair_InventoryGroupID = new Dictionary<string, int>();           
            switch (mode)
            {
                case UpdateMode.Original:
                case UpdateMode.NIR2007:
                    // These modes read growth curve assignments straight from the legacy database.
                    DBTool dbt = new DBTool();
                    // The query links each stand initialization, through its run growth scenario,
                    // lookup and SPU group growth scenario, to the growth curves associated with
                    // each inventory record's classifier set. GROUP BY removes duplicate
                    // StandInitID, InventoryID and GCID triples, and the ORDER BY puts lower
                    // StandInitIDs first.
                    DataTable dt = dbt.GetDBData("tblStandInitGCTemp", LegacyFileName,
                        "SELECT tblStandInitialization.StandInitID, tblInventory.InventoryID, tblGCAssociation.GCID " +
                        "FROM (tblRunGrowthScenario INNER JOIN ((tblSPUGroupGrowthScenario INNER JOIN " +
                        "(tblGCAssociation INNER JOIN tblInventory ON tblGCAssociation.ClassifierSetID = tblInventory.ClassifierSetID) " +
                        "ON tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID = tblGCAssociation.SPUGroupGrowthScenarioID) " +
                        "INNER JOIN tblRunGrowthScenarioLookup ON tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID = tblRunGrowthScenarioLookup.SPUGroupGrowthScenarioID) " +
                        "ON tblRunGrowthScenario.RunGrowthScenarioID = tblRunGrowthScenarioLookup.RunGrowthScenarioID) " +
                        "INNER JOIN tblStandInitialization ON tblRunGrowthScenario.RunGrowthScenarioID = tblStandInitialization.RunGrowthScenarioID " +
                        "GROUP BY tblStandInitialization.StandInitID, tblInventory.InventoryID, tblGCAssociation.GCID " +
                        "ORDER BY tblStandInitialization.StandInitID, tblInventory.InventoryID");
                    foreach (DataRow dr in dt.Rows)
                    {
                        int InventoryID = Convert.ToInt32(dr["InventoryID"]);
                        int HistoricGCID = Convert.ToInt32(dr["GCID"]);
                        // Each row carries a single curve, so the pair is that curve twice; GCID
                        // 12 gives the key "12, 12".
                        int LastPassGCId = HistoricGCID; //Same as historic
                        int StandInitID = Convert.ToInt32(dr["StandInitID"]);
                        string GCPair = HistoricGCID + ", " + LastPassGCId;
                        //if the HistoricGC / LastpassGC pair is not found create a GC group from this assumption
                        if (!GCPair_InventoryGroupID.ContainsKey(GCPair))
                        {
                            GCPair_InventoryGroupID.Add(GCPair, InventoryGroupID);
                            
                            //stand initialization
                            StandInitHistoricGCLookupRow standinitgclookuprow = new StandInitHistoricGCLookupRow();
                            // The assumption ID kept is the StandInitID of the first row seen for
                            // this pair, which the query ordering makes the smallest one.
                            standinitgclookuprow.StandInitGCAssumptionID = StandInitID;
                            standinitgclookuprow.HistoricGCID = HistoricGCID;
                            standinitgclookuprow.LastPassGCID = LastPassGCId;
                            standinitgclookuprow.InventoryGroupID = InventoryGroupID;
                            this.StandInitHistoricGCLookupRowsByInventoryGroupID.Add(InventoryGroupID, standinitgclookuprow);

                            //inventory chunk processing
                            InventoryGroup inventorygroup = new InventoryGroup();
                            inventorygroup.Name = "HistoricGCID = " + HistoricGCID + ", LastPassGCID = " + LastPassGCId;
                            inventorygroup.InventoryIDs = new Dictionary<int, int>();
                            inventorygroup.InventoryIDs.Add(InventoryID, InventoryID);
                            inventorygroup.InventoryGroupID = InventoryGroupID;
                            this.InventoryIdsByInventoryGroupID.Add(InventoryGroupID, inventorygroup);


                            InventoryGroupID++; //update to the next InventoryGroup
                        }
                        else
                        {
                            // A repeated pair only adds the inventory ID to the group that already
                            // exists, skipping IDs it holds, so an inventory seen under several
                            // stand initializations appears once. Example: rows (StandInit 1,
                            // Inventory 7, GC 12) and (StandInit 2, Inventory 7, GC 12) give one
                            // group holding {7}.
                            if (!this.InventoryIdsByInventoryGroupID[GCPair_InventoryGroupID[GCPair]].InventoryIDs.ContainsKey(InventoryID))
                            {
                                this.InventoryIdsByInventoryGroupID[GCPair_InventoryGroupID[GCPair]].InventoryIDs.Add(InventoryID, InventoryID);
                            }
                        }
                    }
                    break;
                // Here both curves come from each supplied row's HistoricGCID and LastPassGCID
                // columns, so they can differ. Rows must also carry InventoryID and StandInitID.
                // The first row met in dictionary enumeration order sets a group's
                // StandInitGCAssumptionID.
                case UpdateMode.July2009Workshop:
                    foreach (KeyValuePair<string, List<DataRow>> keyvaluepair in UniqueStandInitScenarios)
                    {
                        foreach (DataRow dr in keyvaluepair.Value)
                        {
                            int InventoryID = Convert.ToInt32(dr["InventoryID"]);
                            int HistoricGCID = Convert.ToInt32(dr["HistoricGCID"]);
                            int LastPassGCId = Convert.ToInt32(dr["LastPassGCID"]);
                            int StandInitID = Convert.ToInt32(dr["StandInitID"]);
                            string GCPair = HistoricGCID + ", " + LastPassGCId;
                            //if the HistoricGC / LastpassGC pair is not found create a GC group from this assumption
                            if (!GCPair_InventoryGroupID.ContainsKey(GCPair))
                            {
                                GCPair_InventoryGroupID.Add(GCPair, InventoryGroupID);

                                //stand initialization
                                StandInitHistoricGCLookupRow standinitgclookuprow = new StandInitHistoricGCLookupRow();
                                standinitgclookuprow.StandInitGCAssumptionID = StandInitID;
                                standinitgclookuprow.HistoricGCID = HistoricGCID;
                                standinitgclookuprow.LastPassGCID = LastPassGCId;
                                standinitgclookuprow.InventoryGroupID = InventoryGroupID;
                                this.StandInitHistoricGCLookupRowsByInventoryGroupID.Add(InventoryGroupID, standinitgclookuprow);

                                //inventory chunk processing
                                InventoryGroup inventorygroup = new InventoryGroup();
                                inventorygroup.Name = "HistoricGCID = " + HistoricGCID + ", LastPassGCID = " + LastPassGCId;
                                inventorygroup.InventoryIDs = new Dictionary<int, int>();
                                inventorygroup.InventoryIDs.Add(InventoryID, InventoryID);
                                inventorygroup.InventoryGroupID = InventoryGroupID;
                                this.InventoryIdsByInventoryGroupID.Add(InventoryGroupID, inventorygroup);


                                InventoryGroupID++; //update to the next InventoryGroup
                            }
                            else
                            {
                                if (!this.InventoryIdsByInventoryGroupID[GCPair_InventoryGroupID[GCPair]].InventoryIDs.ContainsKey(InventoryID))
                                {
                                    this.InventoryIdsByInventoryGroupID[GCPair_InventoryGroupID[GCPair]].InventoryIDs.Add(InventoryID, InventoryID);
                                }
                            }
                        }
                    }
                    break;
            }

        }//end groupbygrowthcurves
        /// <summary>
        /// Adds one group holding every InventoryID in the legacy tblInventory. Its disturbance
        /// assumption uses the project disturbance type mapped to default type 1 as both the
        /// historic and last-pass type.
        /// </summary>
        public void CreateFireGroup(string LegacyFilename)
        {
            DBTool dbt = new DBTool();
            DataTable InventoryIDDataTable = dbt.GetDBData("tblInventory",LegacyFilename);
            // Only the first matching row is read; if none match, Rows[0] throws before anything
            // is added.
            DataTable dt = dbt.SelectQuery(LegacyFilename,
                "SELECT tblDisturbanceType.DistTypeID "+
                "FROM tblDisturbanceType "+
                "WHERE tblDisturbanceType.DefaultDistTypeID = 1" );

            StandInitDistScenarioLookupRow standinitdistscenariolookuprow = new StandInitDistScenarioLookupRow();
            // Fixed at 1, rather than taken from a stand initialization row.
            standinitdistscenariolookuprow.StandInitDistAssumptionID = 1;  //Default
            standinitdistscenariolookuprow.HistoricDistTypeID = Convert.ToInt32(dt.Rows[0][0]); //Wildfire
            standinitdistscenariolookuprow.LastPassDistTypeID = Convert.ToInt32(dt.Rows[0][0]); //Wildfire
            // The lookup row and the inventory group share the current counter value, which is
            // incremented only once both are stored.
            standinitdistscenariolookuprow.InventoryGroupID = this.InventoryGroupID;
            this.StandInitDistScenarioLookupRowsByInventoryGroupID.Add(InventoryGroupID, standinitdistscenariolookuprow);  

            //InventoryGroup
            InventoryGroup inventorygroup = new InventoryGroup();
            inventorygroup.InventoryGroupID = this.InventoryGroupID;
            inventorygroup.InventoryIDs = new Dictionary<int, int>();
            // Add throws on a repeated key, so each InventoryID must occur once in tblInventory.
            foreach (DataRow inventoryiddatarow in InventoryIDDataTable.Rows)
            {
                inventorygroup.InventoryIDs.Add(Convert.ToInt32(inventoryiddatarow["InventoryID"]), Convert.ToInt32(inventoryiddatarow["InventoryID"]));
            }
            this.InventoryIdsByInventoryGroupID.Add(InventoryGroupID, inventorygroup);
            
            InventoryGroupID++; //update to the next InventoryGroup
        }
        /// <summary>
        /// Groups the supplied stand initialization rows by their historic/last-pass disturbance
        /// type pair, and all three modes take the same path. Each row needs StandInitID,
        /// HistoricDistTypeID, LastPassDistTypeID and InventoryID columns.
        /// </summary>
        public void GroupByDisturbanceTypes(Dictionary<string, List<DataRow>> UniqueStandInitScenarios, string LegacyFileName)
        {
            switch (this.mode)
            {
                case UpdateMode.Original:
                case UpdateMode.NIR2007:
                case UpdateMode.July2009Workshop:
                    DBTool dbt = new DBTool();
                    // Local map from the key "HistoricDistTypeID, LastPassDistTypeID" to a group
                    // number. One inventory can land in several groups if its rows carry different
                    // pairs. Example with the counter at 1: rows (1, 1, inventory 10), (1, 1,
                    // inventory 11) and (1, 2, inventory 10) give group 1 = {10, 11} and group 2 =
                    // {10}.
                    Dictionary<string, int> HistoricDistType_LastpassDistType_InventoryGroupID = new Dictionary<string, int>();
                    foreach (KeyValuePair<string, List<DataRow>> pairhash in UniqueStandInitScenarios)
                    {
                        foreach (DataRow standinitrow in pairhash.Value)
                        {
                            int StandInitDistAssumptionID = Convert.ToInt32(standinitrow["StandInitID"]);
                            int HistoricDistTypeID = Convert.ToInt32(standinitrow["HistoricDistTypeID"]);
                            int LastPassDistTypeID = Convert.ToInt32(standinitrow["LastPassDistTypeID"]);
                            int InventoryID = Convert.ToInt32(standinitrow["InventoryID"]);
                            string DistTypePair = HistoricDistTypeID + ", " + LastPassDistTypeID;

                            //if the DistType pair hasn't been found yet create a new entry in the dictionary
                            if (!HistoricDistType_LastpassDistType_InventoryGroupID.ContainsKey(DistTypePair))
                            {
                                StandInitDistScenarioLookupRow standinitdistscenariolookuprow = new StandInitDistScenarioLookupRow();
                                // The first row for a pair sets the assumption ID; later rows with
                                // the same pair do not change it.
                                standinitdistscenariolookuprow.StandInitDistAssumptionID = StandInitDistAssumptionID;
                                standinitdistscenariolookuprow.HistoricDistTypeID = HistoricDistTypeID;
                                standinitdistscenariolookuprow.InventoryGroupID = this.InventoryGroupID;
                                standinitdistscenariolookuprow.LastPassDistTypeID = LastPassDistTypeID;
                                this.StandInitDistScenarioLookupRowsByInventoryGroupID.Add(InventoryGroupID, standinitdistscenariolookuprow);
                                // Recorded under the current number before the increment below, so
                                // later rows with this pair find the same group.
                                HistoricDistType_LastpassDistType_InventoryGroupID.Add(DistTypePair, this.InventoryGroupID);

                                //Associate the InventoryID with the Disturbance Assumption ID
                                InventoryGroup inventorygroup = new InventoryGroup();
                                inventorygroup.InventoryGroupID = this.InventoryGroupID;
                                inventorygroup.InventoryIDs = new Dictionary<int, int>();
                                inventorygroup.InventoryIDs.Add(InventoryID, InventoryID);
                                inventorygroup.Name = "Historic DistTypeID = " + HistoricDistTypeID + "Lastpass DistTypeID = " + LastPassDistTypeID;
                                this.InventoryIdsByInventoryGroupID.Add(InventoryGroupID, inventorygroup);
                                InventoryGroupID++; //update to the next InventoryGroup
                            }
                            else
                            {
                                //If the stand based disturbance combination exists
                                //add the inventoryID to the disturbance type pair list
                                //of distrubance types
                                if (!this.InventoryIdsByInventoryGroupID[HistoricDistType_LastpassDistType_InventoryGroupID[DistTypePair]].InventoryIDs.ContainsKey(InventoryID))
                                {
                                    // Same-pair rows only grow the existing group's set, and an ID
                                    // already present is skipped.
                                    this.InventoryIdsByInventoryGroupID[HistoricDistType_LastpassDistType_InventoryGroupID[DistTypePair]].InventoryIDs.Add(InventoryID, InventoryID);
                                }
                            }

                        }

                    }
                    break;

            }//end of switch statement  
         
        }//end of GroupbyDisturbanceType


        /// <summary>
        /// Reads the legacy tblStandInitNonForest table and groups its rows by the values in every
        /// column after the first two. Each distinct combination gets a new group whose lookup row
        /// keeps the first matching row.
        /// </summary>
        public void GroupByNonForestParameters(Dictionary<string, List<DataRow>> UniqueNonForestParameters, string LegacyFileName)
        {
            switch (this.mode)
            {
                case UpdateMode.Original:
                case UpdateMode.NIR2007:
                case UpdateMode.July2009Workshop:
                    // Non-generic table from the value-string key to the group number. Values come
                    // back as boxed objects, hence the ToString and int.Parse on lookup.
                    Hashtable UniqueNonForestScenarioHash = new Hashtable();
                    DBTool dbt = new DBTool();
                    DataTable dt = dbt.GetDBData("tblStandInitNonForest",LegacyFileName);
                    // When GetDBData returns null, the method ends without creating any group.
                    if (dt == null) { return; }
                    foreach (DataRow dr in dt.Rows)
                    {
                        int StandInitDistAssumptionID = Convert.ToInt32(dr["StandInitID"]);
                        int InventoryID = Convert.ToInt32(dr["InventoryID"]);
                        StringBuilder BuildString = new StringBuilder();
                        // The key joins every value from column index 2 onward, each followed by a
                        // comma; values 5, 0.3 and 1 give "5,0.3,1,". Rows with equal values in
                        // those columns share a group whatever their first two columns hold.
                        for (int i = 2; i < dt.Columns.Count; i++)
                        {
                            BuildString.Append(dr[i] + ",");
                        }
                        string NonForestString = BuildString.ToString();

                        if (!UniqueNonForestScenarioHash.ContainsKey(NonForestString))
                        {
                            // The hash keeps the group number this combination received, which the
                            // else branch uses for later rows.
                            UniqueNonForestScenarioHash.Add(NonForestString, InventoryGroupID);

                            StandInitNonForestLookupRow standinitnonforestlookuprow = new StandInitNonForestLookupRow();
                            standinitnonforestlookuprow.InventoryGroupID = InventoryGroupID;
                            // The StandInitID of the first row with this combination becomes the
                            // assumption ID for the whole group.
                            standinitnonforestlookuprow.StandInitNonForestAssumptionID = StandInitDistAssumptionID;
                            // Stores a reference to the legacy row, so the group can give back all
                            // of that row's columns.
                            standinitnonforestlookuprow.OriginalRow = dr;
                            this.StandInitNonForestLookupRowsByInventoryGroupID.Add(InventoryGroupID, standinitnonforestlookuprow);

                            InventoryGroup inventorygroup = new InventoryGroup();
                            inventorygroup.InventoryGroupID = InventoryGroupID;
                            inventorygroup.InventoryIDs = new Dictionary<int,int>();
                            inventorygroup.InventoryIDs.Add(InventoryID, InventoryID);
                            // Unlike the other grouping methods, the name here is built only from
                            // the group number.
                            inventorygroup.Name = "InventoryGroup" + InventoryGroupID;
                            this.InventoryIdsByInventoryGroupID.Add(InventoryGroupID, inventorygroup);
                            InventoryGroupID++;
                        }
                        else
                        {
                            // A repeated combination adds the inventory ID to its existing group
                            // unless the group already has it.
                            if (!this.InventoryIdsByInventoryGroupID[int.Parse(UniqueNonForestScenarioHash[NonForestString].ToString())].InventoryIDs.ContainsKey(InventoryID))
                            {
                                this.InventoryIdsByInventoryGroupID[int.Parse(UniqueNonForestScenarioHash[NonForestString].ToString())].InventoryIDs.Add(InventoryID, InventoryID);
                            }
                        }
                    }
                    break;
            }
         }

    }
}
