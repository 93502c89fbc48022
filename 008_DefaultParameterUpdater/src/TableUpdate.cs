// Carries one table of the legacy input database (the backup) into the new one (DestDB, the template copy) by the rule its UpdateType names.
using System;
using System.Collections.Generic;
using System.Data;

namespace DefaultParameterUpdater
{
    class TableUpdate
    {
        private static string LegacyFileName;
        private static UpdateMode Mode;
        private static InventoryGrouper Grouper;
        private static StandInitHistoricGCScenarioConverter GCConverter;
        private static StandInitNonForestScenarioConverter NonForestConverter;

        public string TableName;
        public string[] _Prerequisites;
        public bool IsUpdated;
        public bool BackUpOldValues;
        private Exemption[] Exemptions;
        private UpdateType Type;
        private ProjectUpdater Updater;
        private DBTool dbt = new DBTool();

        public static void SetStaticMembers(string LegacyFileName, UpdateMode Mode)
        {
            TableUpdate.LegacyFileName = LegacyFileName;
            TableUpdate.Mode = Mode;
            Grouper = null;
        }

        public TableUpdate(string TableName, ProjectUpdater Updater)
            : this(TableName, Updater, null, null, UpdateType.SimpleCopy)
        {
        }

        public TableUpdate(string TableName, ProjectUpdater Updater, string[] Prerequisites, Exemption[] Exemptions, UpdateType Type)
        {
            this.TableName = TableName;
            this.Updater = Updater;
            this._Prerequisites = Prerequisites;
            this.Exemptions = Exemptions;
            this.Type = Type;
        }

        public void DoUpdate()
        {
            if (dbt.CountRowsInTable(Updater.DestDB, TableName) != -1)
            {
                AccessTableConnection destination = new AccessTableConnection(Updater.DestDB, TableName);
                DataTable NewTable = destination.FillTable();
                Update(ref NewTable);
                destination.Update();
                destination.CloseConnection();
            }
            IsUpdated = true;
        }

        private void Update(ref DataTable NewTable)
        {
            switch (Type)
            {
                case UpdateType.LeaveEmpty:
                    break;
                case UpdateType.tblBioTotalStemwood:
                    new BioTotalStemWoodUpdater().update(TableName, LegacyFileName, Updater.ArchiveIndexDataSet, Updater.lookup, ref NewTable);
                    break;
                case UpdateType.tblAgeClassNoEndAges:
                    new AgeClassNIR2007Updater().update(TableName, LegacyFileName, Updater.ArchiveIndexDataSet, Updater.lookup, ref NewTable);
                    break;
                case UpdateType.tblAgeClassLookupNoEndAges:
                    CopyRows(Legacy(), NewTable, delegate(DataRow row) { return row["AgeClassID"].ToString() != "-1"; });
                    break;
                case UpdateType.tblDisturbanceType:
                    new DisturbanceTypeUpdater(Updater.ArchiveIndexDataSet, ref NewTable, LegacyFileName, Updater.lookup, Updater.DestDB).DoUpdate();
                    break;
                case UpdateType.tblSPUWithRemapping:
                    CopyRows(Legacy(), NewTable, null);
                    foreach (DataRow row in NewTable.Rows)
                    {
                        string NewDefaultSPUID = Updater.lookup.GetNewDefaultSPUID(Convert.ToInt32(row["DefaultSPUID"]));
                        if (NewDefaultSPUID != "")
                        {
                            row["DefaultSPUID"] = NewDefaultSPUID;
                        }
                    }
                    break;
                case UpdateType.tblDM:
                case UpdateType.tblDMValuesLookup:
                    CopyRows(BackUpOldValues ? Legacy() : Updater.ArchiveIndexDataSet.Tables[TableName], NewTable, null);
                    break;
                case UpdateType.tblDOMParameters:
                    if (BackUpOldValues)
                    {
                        CopyRows(Legacy(), NewTable, null);
                    }
                    else
                    {
                        foreach (DataRow scenario in dbt.GetDBData("tblRunDOMTurnoverScenario", Updater.DestDB).Rows)
                        {
                            foreach (DataRow DefaultRow in Updater.ArchiveIndexDataSet.Tables["tblDOMParametersDefault"].Rows)
                            {
                                DataRow row = NewTable.NewRow();
                                CopyValues(DefaultRow, row);
                                row["RunDOMTurnoverScenarioID"] = scenario["RunDOMTurnoverScenarioID"];
                                NewTable.Rows.Add(row);
                            }
                        }
                    }
                    break;
                case UpdateType.tblRunGrowthTopStumpProportion:
                    DataTable OldProportions = Legacy();
                    if (OldProportions != null)
                    {
                        CopyRows(OldProportions, NewTable, null);
                        break;
                    }
                    DataTable RunGrowthLookup = dbt.GetDBData("tblRunGrowthScenarioLookup", LegacyFileName);
                    CopyRows(RunGrowthLookup, NewTable, null);
                    foreach (DataRow row in NewTable.Rows)
                    {
                        int AdminBoundary = Convert.ToInt32(Updater.lookup.getDefaultAdminBoundaryFromSPUID(Convert.ToInt32(row["SPUID"])));
                        SetIfFound(row, "SoftwoodTopProportion", Updater.lookup.getSWTopPercentFromUserSPUID(AdminBoundary));
                        SetIfFound(row, "SoftwoodStumpProportion", Updater.lookup.getSWStumpPercentFromUserSPUID(AdminBoundary));
                        SetIfFound(row, "HardwoodTopProportion", Updater.lookup.getHWTopPercentFromUserSPUID(AdminBoundary));
                        SetIfFound(row, "HardwoodStumpProportion", Updater.lookup.getHWStumpPercentFromUserSPUID(AdminBoundary));
                    }
                    break;
                case UpdateType.tblInventoryGroup:
                    foreach (InventoryGrouper.InventoryGroup group in Groups().InventoryIdsByInventoryGroupID.Values)
                    {
                        DataRow row = NewTable.NewRow();
                        row["InventoryGroupID"] = group.InventoryGroupID;
                        row["Name"] = group.Name ?? "InventoryGroup" + group.InventoryGroupID;
                        NewTable.Rows.Add(row);
                    }
                    break;
                case UpdateType.tblInventoryGroupLookup:
                    foreach (InventoryGrouper.InventoryGroup group in Groups().InventoryIdsByInventoryGroupID.Values)
                    {
                        foreach (int InventoryID in group.InventoryIDs.Keys)
                        {
                            DataRow row = NewTable.NewRow();
                            row["InventoryGroupID"] = group.InventoryGroupID;
                            row["InventoryID"] = InventoryID;
                            NewTable.Rows.Add(row);
                        }
                    }
                    break;
                case UpdateType.tblStandInitHistoricGCScenario:
                    AddScenarios(NewTable, "StandInitGCAssumptionID", GCScenarioIDs());
                    break;
                case UpdateType.tblStandInitHistoricGCLookup:
                case UpdateType.tblStandInitHistoricGCLookup2007:
                    foreach (InventoryGrouper.StandInitHistoricGCLookupRow lookupRow in Groups().StandInitHistoricGCLookupRowsByInventoryGroupID.Values)
                    {
                        DataRow row = NewTable.NewRow();
                        row["StandInitGCAssumptionID"] = lookupRow.StandInitGCAssumptionID;
                        row["InventoryGroupID"] = lookupRow.InventoryGroupID;
                        row["HistoricGCID"] = lookupRow.HistoricGCID;
                        row["LastPassGCID"] = lookupRow.LastPassGCID;
                        NewTable.Rows.Add(row);
                    }
                    break;
                case UpdateType.tblStandInitDistScenario:
                    AddScenarios(NewTable, "StandInitDistAssumptionID", DistScenarioIDs());
                    break;
                case UpdateType.tblStandInitDistScenarioLookup:
                    foreach (InventoryGrouper.StandInitDistScenarioLookupRow lookupRow in Groups().StandInitDistScenarioLookupRowsByInventoryGroupID.Values)
                    {
                        DataRow row = NewTable.NewRow();
                        row["StandInitDistAssumptionID"] = lookupRow.StandInitDistAssumptionID;
                        row["InventoryGroupID"] = lookupRow.InventoryGroupID;
                        row["HistoricDistTypeID"] = lookupRow.HistoricDistTypeID;
                        row["LastPassDistTypeID"] = lookupRow.LastPassDistTypeID;
                        NewTable.Rows.Add(row);
                    }
                    break;
                case UpdateType.tblStandInitNonForestScenario:
                    AddScenarios(NewTable, "StandInitNonForestAssumptionID", NonForestScenarioIDs());
                    break;
                case UpdateType.tblStandInitNonForestLookup:
                    foreach (InventoryGrouper.StandInitNonForestLookupRow lookupRow in Groups().StandInitNonForestLookupRowsByInventoryGroupID.Values)
                    {
                        DataRow row = NewTable.NewRow();
                        CopyValues(lookupRow.OriginalRow, row);
                        row["StandInitNonForestAssumptionID"] = lookupRow.StandInitNonForestAssumptionID;
                        row["InventoryGroupID"] = lookupRow.InventoryGroupID;
                        NewTable.Rows.Add(row);
                    }
                    break;
                case UpdateType.tblStandInitialization:
                    Groups();
                    CopyRows(Legacy(), NewTable, null);
                    foreach (DataRow row in NewTable.Rows)
                    {
                        int StandInitID = Convert.ToInt32(row["StandInitID"]);
                        row["StandInitGCAssumptionID"] = AssumptionFor(StandInitID, GCConverter.StandInitIDToStandInitAssumptionID, GCScenarioIDs());
                        row["StandInitDistAssumptionID"] = AssumptionFor(StandInitID, GCConverter.StandInitIDToStandInitAssumptionID, DistScenarioIDs());
                        row["StandInitNonForestAssumptionID"] = AssumptionFor(StandInitID, NonForestConverter.StandInitIDToStandInitAssumptionID, NonForestScenarioIDs());
                    }
                    break;
                default:
                    CopyRows(Legacy(), NewTable, NotExempt);
                    break;
            }
        }

        private DataTable Legacy()
        {
            return dbt.GetDBData(TableName, LegacyFileName);
        }

        private bool NotExempt(DataRow row)
        {
            if (Exemptions != null)
            {
                foreach (Exemption exemption in Exemptions)
                {
                    if (exemption != null && row[exemption.ColumnName].ToString() == exemption.ColumnValue)
                    {
                        return false;
                    }
                }
            }
            return true;
        }

        private static void CopyRows(DataTable OldTable, DataTable NewTable, Predicate<DataRow> Keep)
        {
            if (OldTable == null)
            {
                return;
            }
            foreach (DataRow OldRow in OldTable.Rows)
            {
                if (Keep == null || Keep(OldRow))
                {
                    DataRow NewRow = NewTable.NewRow();
                    CopyValues(OldRow, NewRow);
                    NewTable.Rows.Add(NewRow);
                }
            }
        }

        private static void CopyValues(DataRow OldRow, DataRow NewRow)
        {
            foreach (DataColumn dc in NewRow.Table.Columns)
            {
                if (OldRow.Table.Columns.Contains(dc.ColumnName) && OldRow[dc.ColumnName] != DBNull.Value)
                {
                    NewRow[dc] = OldRow[dc.ColumnName];
                }
            }
        }

        private static void SetIfFound(DataRow row, string ColumnName, string Value)
        {
            if (Value != "")
            {
                row[ColumnName] = Value;
            }
        }

        private static InventoryGrouper Groups()
        {
            if (Grouper == null)
            {
                GCConverter = new StandInitHistoricGCScenarioConverter();
                if (Mode == UpdateMode.July2009Workshop)
                {
                    GCConverter.Convert(LegacyFileName);
                }
                NonForestConverter = new StandInitNonForestScenarioConverter();
                NonForestConverter.Convert(LegacyFileName);
                Grouper = new InventoryGrouper(Mode);
                Grouper.GroupByGrowthCurves(GCConverter.UniqueStandInitScenarios, LegacyFileName);
                if (Mode == UpdateMode.July2009Workshop)
                {
                    Grouper.GroupByDisturbanceTypes(GCConverter.UniqueStandInitScenarios, LegacyFileName);
                }
                else
                {
                    Grouper.CreateFireGroup(LegacyFileName);
                }
                Grouper.GroupByNonForestParameters(NonForestConverter.UniqueStandInitScenarios, LegacyFileName);
            }
            return Grouper;
        }

        private static SortedSet<int> GCScenarioIDs()
        {
            SortedSet<int> ids = new SortedSet<int>();
            foreach (InventoryGrouper.StandInitHistoricGCLookupRow row in Groups().StandInitHistoricGCLookupRowsByInventoryGroupID.Values)
            {
                ids.Add(row.StandInitGCAssumptionID);
            }
            return ids;
        }

        private static SortedSet<int> DistScenarioIDs()
        {
            SortedSet<int> ids = new SortedSet<int>();
            foreach (InventoryGrouper.StandInitDistScenarioLookupRow row in Groups().StandInitDistScenarioLookupRowsByInventoryGroupID.Values)
            {
                ids.Add(row.StandInitDistAssumptionID);
            }
            return ids;
        }

        private static SortedSet<int> NonForestScenarioIDs()
        {
            SortedSet<int> ids = new SortedSet<int>();
            foreach (InventoryGrouper.StandInitNonForestLookupRow row in Groups().StandInitNonForestLookupRowsByInventoryGroupID.Values)
            {
                ids.Add(row.StandInitNonForestAssumptionID);
            }
            return ids;
        }

        private static object AssumptionFor(int StandInitID, Dictionary<int, int> StandInitIDToAssumptionID, SortedSet<int> ScenarioIDs)
        {
            int id;
            if (!StandInitIDToAssumptionID.TryGetValue(StandInitID, out id))
            {
                id = StandInitID;
            }
            if (ScenarioIDs.Contains(id))
            {
                return id;
            }
            if (ScenarioIDs.Count > 0)
            {
                return ScenarioIDs.Min;
            }
            return DBNull.Value;
        }

        private void AddScenarios(DataTable NewTable, string IDColumn, SortedSet<int> ScenarioIDs)
        {
            DataTable StandInits = dbt.GetDBData("tblStandInitialization", LegacyFileName);
            foreach (int id in ScenarioIDs)
            {
                DataRow row = NewTable.NewRow();
                row[IDColumn] = id;
                DataRow[] StandInit = StandInits == null ? new DataRow[0] : StandInits.Select("StandInitID = " + id);
                row["Name"] = StandInit.Length > 0 ? StandInit[0]["Name"] : "Scenario " + id;
                row["Description"] = StandInit.Length > 0 ? StandInit[0]["Description"] : DBNull.Value;
                NewTable.Rows.Add(row);
            }
        }
    }
}
