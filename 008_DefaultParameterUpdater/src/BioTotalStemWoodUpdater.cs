using System;
using System.Data;
using DefaultParameterUpdater;
//I didn't see much of a point for a general interface since there is only one table.
namespace DefaultParameterUpdater
{
    /// <summary>
    /// Fills NewTable with stem wood defaults for each legacy row, trying species first, then
    /// genus, then forest type.
    /// </summary>
    class BioTotalStemWoodUpdater
    {
        /// <summary>
        /// NewTable must already contain every column it has in the default tables; rows are
        /// appended, never replaced.
        /// </summary>
        public void update(string TableName, string LegacyDBPath, DataSet ArchiveIndexDataSet, Lookup lookup, ref DataTable NewTable)
            {
                DBTool dbt = new DBTool();
                DataTable OldTable = dbt.GetDBData(TableName, LegacyDBPath);
                if (OldTable == null)
                {
                    return;
                }

                DataTable DefaultsForestTypeTable = ArchiveIndexDataSet.Tables["tblBioTotalStemwoodForestTypeDefault"];
                DataTable DefaultsGeneraTable = ArchiveIndexDataSet.Tables["tblBioTotalStemwoodGenusDefault"];
                DataTable DefaultsSpeciesTable = ArchiveIndexDataSet.Tables["tblBioTotalStemwoodSpeciesTypeDefault"];

                foreach (DataRow dr in OldTable.Rows)
                {
                    //first get the defaults for both species IDs
                    string DefaultSPUID = lookup.getDefaultSPUIDFromUserSPUID(Convert.ToInt32(dr["SPUID"]));
                    string DefaultSpeciesTypeID = lookup.getDefaultSpeciesIDFromUserSpeciesID(Convert.ToInt32(dr["SpeciesTypeID"]));
                    // Genus and forest type come from the default species, not the user species,
                    // so the fallbacks share that mapping.
                    string DefaultGenusID = lookup.getGenusTypeID(Convert.ToInt32(DefaultSpeciesTypeID));
                    string DefaultForestType = lookup.getForestTypeID(Convert.ToInt32(DefaultSpeciesTypeID));

                    //next search the default table for a match for the spu and species.
                    DataRow[] selections = DefaultsSpeciesTable.Select("DefaultSPUID =" + DefaultSPUID + " AND DefaultSpeciesTypeID =" + DefaultSpeciesTypeID);
                    // Only the first match is used when several default rows share the same SPU
                    // and species.
                    if (selections.Length > 0) //if there was a match...
                    {

                        DataRow sourceRow = selections[0]; //get the values from the row that matches the supplied spu/species columns.

                        //copy the old table's columns over
                        DataRow targetRow = NewTable.NewRow();
                        // The three key columns keep the legacy user IDs; only the value columns
                        // come from the defaults.
                        targetRow["RunBiomassConversionScenarioID"] = dr["RunBiomassConversionScenarioID"];
                        targetRow["SPUID"] = dr["SPUID"];
                        targetRow["SpeciesTypeID"] = dr["SpeciesTypeID"];

                        //Fill the new table with all the default values
                        foreach (DataColumn dc in NewTable.Columns)
                        {
                            if (dc.ColumnName != "RunBiomassConversionScenarioID" && dc.ColumnName != "SPUID" && dc.ColumnName != "SpeciesTypeID")
                            {
                                targetRow[dc.ColumnName] = sourceRow[dc.ColumnName];
                            }
                        }
                        NewTable.Rows.Add(targetRow);
                    }
                    else
                    {
                        //other requested species didn't match, so try the genera
                        selections = DefaultsGeneraTable.Select("DefaultSPUID =" + DefaultSPUID + " AND DefaultGenusID =" + DefaultGenusID);
                        if (selections.Length > 0) //if there was a match...
                        {

                            DataRow sourceRow = selections[0]; //get the values from the row that matches the supplied spu/species columns.

                            //copy the old table's columns over
                            DataRow targetRow = NewTable.NewRow();
                            targetRow["RunBiomassConversionScenarioID"] = dr["RunBiomassConversionScenarioID"];
                            targetRow["SPUID"] = dr["SPUID"];
                            targetRow["SpeciesTypeID"] = dr["SpeciesTypeID"];

                            //Fill the new table with all the default values
                            foreach (DataColumn dc in NewTable.Columns)
                            {
                                if (dc.ColumnName != "RunBiomassConversionScenarioID" && dc.ColumnName != "SPUID" && dc.ColumnName != "SpeciesTypeID")
                                {
                                    targetRow[dc.ColumnName] = sourceRow[dc.ColumnName];
                                }
                            }
                            NewTable.Rows.Add(targetRow);
                        }
                        else
                        {
                            //do one more attempt at finding a match, this time using main specieies type
                            selections = DefaultsForestTypeTable.Select("DefaultSPUID =" + DefaultSPUID + " AND DefaultForestTypeID =" + DefaultForestType );
                            // A row with no match at any of the three levels is dropped from
                            // NewTable.
                            if (selections.Length > 0) //if there was a match...
                            {

                                DataRow sourceRow = selections[0]; //get the values from the row that matches the supplied spu/species columns.

                                //copy the old table's columns over
                                DataRow targetRow = NewTable.NewRow();
                                targetRow["RunBiomassConversionScenarioID"] = dr["RunBiomassConversionScenarioID"];
                                targetRow["SPUID"] = dr["SPUID"];
                                targetRow["SpeciesTypeID"] = dr["SpeciesTypeID"];

                                //Fill the new table with all the default values
                                foreach (DataColumn dc in NewTable.Columns)
                                {
                                    if (dc.ColumnName != "RunBiomassConversionScenarioID" && dc.ColumnName != "SPUID" && dc.ColumnName != "SpeciesTypeID")
                                    {
                                        targetRow[dc.ColumnName] = sourceRow[dc.ColumnName];
                                    }
                                }
                                NewTable.Rows.Add(targetRow);
                            }
                        }
                    }
                }   

                                                
            }//end Update

   

    }
}
