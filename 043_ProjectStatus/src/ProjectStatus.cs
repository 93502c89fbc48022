/*
 * Builds a list of the records that a project's non-editable simulations, runs and stand
 * initializations depend on, and answers editability checks against that list. updateProjectStatus
 * fetches those three sets from the archive controllers into static lists and clears
 * ProjectStatusForm.Table. It adds one row for each archived item, then follows each run's and
 * stand initialization's input row through its scenario columns and lookup tables. That path
 * reaches SPU group scenarios, disturbance group scenarios and disturbance matrices. Every
 * addition goes through addStatus, and each is...Editable method reports false when its table name
 * and id pair is present.
 */
namespace ProjectStatus
{
	using System.Collections;
	
	using GeneratedDataset;
	using SimulationDataset;
	using DbXmlUtilities;
	
	public class ProjectStatus
	{
        #region private data members

        /// <summary>
        /// These static lists are shared by every caller in the process; updateProjectStatus refills
        /// them with the archive's CompStatus entries of the project.
        /// </summary>
        static private System.Collections.ArrayList standInits = new System.Collections.ArrayList();
        static private System.Collections.ArrayList runs = new System.Collections.ArrayList();
        static private System.Collections.ArrayList simulations = new System.Collections.ArrayList();

        #endregion

        #region private methods
        
        /// <summary>
        /// Keeps each table name and id pair unique. If two runs both use growth scenario 5, the
        /// first call adds the row and the second finds it and adds nothing.
        /// </summary>
        static private void addStatus(string tableName, int id)
        {
            if (ProjectStatusForm.Table.FindByTableNameRecordID(tableName, id) == null)
                ProjectStatusForm.Table.AddtblProjectStatusRow(id, tableName);
        }

        /// <summary>
        /// Reads the list exactly as the last fetch in updateProjectStatus left it; an empty list
        /// adds nothing.
        /// </summary>
        static private void addSimulationStatus()
        {
            foreach (ArchiveIndexDataset.CompStatus sim in simulations)
                addStatus(DBName.TBL_SIMULATION_ARC, sim.KeyId);
        } // end addSimulationStatus

        /// <summary>
        /// The runs list is read twice: here for the archive ids, and in addRunComponentStatus for
        /// their inputs.
        /// </summary>
        static private void addCBMRunStatus()
        {
            foreach (ArchiveIndexDataset.CompStatus run in runs)
                addStatus(DBName.TBL_RUN_ARC, run.KeyId);
        } // end addCBMRunStatus

        static private void addStandInitializationStatus() 
        {
            foreach (ArchiveIndexDataset.CompStatus stand in standInits)
                addStatus(DBName.TBL_STAND_INIT_ARC, stand.KeyId);
        }

        static private void addRunComponentStatus()
        {
            foreach (ArchiveIndexDataset.CompStatus run in runs)
            {
                // KeyId is the archived run's id. Its scenario columns are not read from the
                // archive row but from the RunTableForm row found through InputCBMRunID.
                ArchiveIndexDataset.CBMRunData.tblCBMRunRow archiveRow = ArchiveIndexDataset.CbmRunController.Table.FindByCBMRunID(run.KeyId);
                // Skips an archive id with no archive row, or whose input run id is null. An input
                // id with no run table row is also skipped, just below.
                if (archiveRow == null || archiveRow.IsInputCBMRunIDNull()) continue;
                GeneratedDataset.RunTableData.tblRunTableRow row = RunTableForm.Table.FindByRunID(archiveRow.InputCBMRunID);
                if (row != null) addRunComponentsStatus(row, run.Status);
            }
        }

        static private void addStandComponentStatus()
        {
            foreach (ArchiveIndexDataset.CompStatus stand in standInits)
            {
                // Same path as for runs: the archive id leads to InputStandInitializationID, which
                // is looked up in StandInitializationForm.Table.
                ArchiveIndexDataset.StandInitializationData.tblStandInitializationRow archiveRow = ArchiveIndexDataset.StandInitController.Table.FindByStandInitializationID(stand.KeyId);
                if (archiveRow == null || archiveRow.IsInputStandInitializationIDNull()) continue;
                GeneratedDataset.StandInitializationData.tblStandInitializationRow row = StandInitializationForm.Table.FindByStandInitID(archiveRow.InputStandInitializationID);
                if (row != null) addStandComponentsStatus(row, stand.Status);
            }
        }

        /// <summary>
        /// The status values passed along are not stored: tblProjectStatus only lists the records.
        /// </summary>
        static private int? idOf(System.Data.DataRow row, string column)
        {
            // DBNull gives null, so the caller skips that scenario; otherwise the value is
            // converted, and a column holding 12 gives 12. The column must belong to the row's
            // table, or IsNull throws.
            return row.IsNull(column) ? (int?)null : System.Convert.ToInt32(row[column]);
        }

        /// <summary>
        /// Both run rows and stand initialization rows pass through here, so both tables must carry
        /// all six columns.
        /// </summary>
        static private void addComponentsStatus(System.Data.DataRow row, int status)
        {
            int? id;
            // Growth, climate and DM scenarios also pull in their SPU group scenarios; the biomass
            // conversion, biomass turnover and DOM turnover scenarios are recorded alone.
            if ((id = idOf(row, "RunGrowthScenarioID")) != null) { addStatus(DBName.TBL_RUN_GROWTH_SCENARIO, id.Value); addSPUGroupGrowthScenarioStatus(id.Value, status); }
            if ((id = idOf(row, "RunClimateScenarioID")) != null) { addStatus(DBName.TBL_RUN_CLIMATE_SCENARIO, id.Value); addSPUGroupClimateScenarioStatus(id.Value, status); }
            if ((id = idOf(row, "RunBiomassConversionScenarioID")) != null) addStatus(DBName.TBL_RUN_BIO_CONV_SCENARIO, id.Value);
            if ((id = idOf(row, "RunBiomassTurnoverScenarioID")) != null) addStatus(DBName.TBL_RUN_BIO_TURN_SCENARIO, id.Value);
            if ((id = idOf(row, "RunDOMTurnoverScenarioID")) != null) addStatus(DBName.TBL_RUN_DOM_TURN_SCENARIO, id.Value);
            if ((id = idOf(row, "RunDMScenarioID")) != null) { addStatus(DBName.TBL_RUN_DM_SCENARIO, id.Value); addSPUGroupDMScenarioStatus(id.Value, status); }
        }

        static private void addRunComponentsStatus(GeneratedDataset.RunTableData.tblRunTableRow row, int status)
        {
            addComponentsStatus(row, status);
            // Disturbance scenarios are followed only for runs. A null RunDisturbanceScenarioID
            // ends the work once the common columns are done.
            int? id = idOf(row, "RunDisturbanceScenarioID");
            if (id == null) return;
            addStatus(DBName.TBL_RUN_DIST_MAN_SCENARIO, id.Value);
            addDisturbanceGroupScenarioStatus(id.Value, status);
        } // end addRunComponentsStatus

        static private void addStandComponentsStatus(GeneratedDataset.StandInitializationData.tblStandInitializationRow row, int status)
        {
            addComponentsStatus(row, status);
        } // end addStandComponentsStatus

        static private void addDisturbanceGroupScenarioStatus(int runDistScenarioID, int status)
        {
            // The filter drops lookup rows with no group scenario, so DisturbanceGroupScenarioID
            // is never read as null in the loop.
            foreach (RunDisturbanceScenarioLookupData.tblRunDisturbanceScenarioLookupRow lookup in RunDisturbanceScenarioLookupForm.Table.Select("RunDisturbanceScenarioID = " + runDistScenarioID + " AND DisturbanceGroupScenarioID IS NOT NULL"))
            {
                addStatus(DBName.TBL_DIST_GROUP_SCENARIO, lookup.DisturbanceGroupScenarioID);
                addSpuGroupTansitionStatus(lookup.DisturbanceGroupScenarioID, status);
            }
        } // end addDisturbanceGroupScenarioStatus


        static private void addSpuGroupTansitionStatus(int distGrpScenarioId, int status)
        {
            // The key is looked up as a short. In the default unchecked context, an id outside
            // -32768 to 32767 is cut to its low 16 bits before the lookup.
            DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow group = DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID((short)distGrpScenarioId);
            // A missing group, or one with no SPUGroupTRScenarioID, adds nothing.
            if (group != null && !group.IsSPUGroupTRScenarioIDNull())
                addStatus(DBName.TBL_SPU_GROUP_TR_SCENARIO, group.SPUGroupTRScenarioID);
        } // end addSpuGroupTansitionStatus

        static private void addSPUGroupGrowthScenarioStatus(int runGrowthId, int status)
        {
            // Each matching lookup row adds its SPU group growth scenario; with no matching rows,
            // nothing is added.
            foreach (RunGrowthScenarioLookupData.tblRunGrowthScenarioLookupRow lookup in RunGrowthScenarioLookupForm.Table.Select("RunGrowthScenarioID = " + runGrowthId + " AND SPUGroupGrowthScenarioID IS NOT NULL"))
                addStatus(DBName.TBL_RUN_SPU_GROUP_GROWTH_SCENARIO, lookup.SPUGroupGrowthScenarioID);
        } // end addSPUGroupGrowthScenarioStatus

        static private void addSPUGroupClimateScenarioStatus(int runClimateId, int status)
        {
            foreach (RunClimateScenarioLookupData.tblRunClimateScenarioLookupRow lookup in RunClimateScenarioLookupForm.Table.Select("RunClimateScenarioID = " + runClimateId + " AND SPUGroupClimateScenarioID IS NOT NULL"))
                addStatus(DBName.TBL_SPU_GRP_CLIMATE_SCENARIO, lookup.SPUGroupClimateScenarioID);
        } // end addSPUGroupClimateScenarioStatus

        static private void addSPUGroupDMScenarioStatus(int runDMScenarioId, int status)
        {
            // The DM chain goes one level further than growth and climate: each SPU group DM
            // scenario also leads to its matrices.
            foreach (RunDMScenarioLookupData.tblRunDMScenarioLookupRow lookup in RunDMScenarioLookupForm.Table.Select("RunDMScenarioID = " + runDMScenarioId + " AND SPUGroupDMScenarioID IS NOT NULL"))
            {
                addStatus(DBName.TBL_SPU_GRP_DM_SCENARIO, lookup.SPUGroupDMScenarioID);
                addDMStatus(lookup.SPUGroupDMScenarioID, status);
            }
        } // end addSPUGroupDMScenario 

        static private void addDMStatus(int spuGroupDMId, int status) 
        {
            // Every association row adds its DMID. A matrix shared by several SPU group scenarios
            // is recorded once, because addStatus skips repeats.
            foreach (DMAssociationData.tblDMAssociationRow association in DMAssociationForm.Table.Select("SPUGroupDMScenarioID = " + spuGroupDMId))
                addStatus(DBName.TBL_DM, association.DMID);
        } // end addDMStatus
        #endregion

        #region public methods

        /// <summary>
        /// Entry point that triggers a status refresh for project 1.
        /// </summary>
        public static void Main()
        {
            updateProjectStatus(1);
        } // end main

        /// <summary>
        /// Records in tblProjectStatus every record that the project's running, queued or completed
        /// simulations, runs and stand initializations use; those are the ones the is...Editable checks refuse.
        /// </summary>
        public static void updateProjectStatus(int projectId)
        {
            // The three controllers refill the static lists through ref. This must happen before
            // the add... helpers run, since those helpers read only these lists.
            ArchiveIndexDataset.SimulationController.getNonEditableSimulations(projectId, ref simulations);
            ArchiveIndexDataset.CbmRunController.getProjectNonEditableRuns(projectId, ref runs);
            ArchiveIndexDataset.StandInitController.getProjectNonEditableStanInits(projectId, ref standInits);

            // Select() returns an array, so rows can be deleted while looping. Clearing first
            // drops records that no non-editable item uses any more.
            foreach (System.Data.DataRow row in ProjectStatusForm.Table.Select())
                row.Delete();
            // Archive items go first, then the components reached through them. Since addStatus
            // skips pairs already present, each pair ends up in the table once whatever the order.
            addSimulationStatus();
            addCBMRunStatus();
            addStandInitializationStatus();
            addRunComponentStatus();
            addStandComponentStatus();
            // Called once, after every add, with the rebuilt ProjectStatusForm.Table.
            ProjectStatusForm.GetInstance.UpdateDataSet();
        } // end updateProjectStatus

        public static bool isSimulationEditable(int simulationID)
        {
            // The answer reflects only the last updateProjectStatus call. The same number recorded
            // under another table name does not count.
            return !ProjectStatusForm.isRecordExisted(DBName.TBL_SIMULATION_ARC, simulationID);
        }

        public static bool isRunEditable(int runId)
        {
            // This compares against archive run KeyIds, not the input run ids reached through
            // InputCBMRunID.
            return !ProjectStatusForm.isRecordExisted(DBName.TBL_RUN_ARC, runId);
        }

        public static bool isStandInitializationEditable(int standId)
        {
            return !ProjectStatusForm.isRecordExisted(DBName.TBL_STAND_INIT_ARC, standId);
        }

        public static bool isRunGrowthAssumptionEditable(int runGrowthAssumptionId)
        {
            return !ProjectStatusForm.isRecordExisted(DBName.TBL_RUN_GROWTH_SCENARIO, runGrowthAssumptionId);
        }

        public static bool isSPUGroupGrowthAssumptionEditable(int spuGrpGrowthAssumptionId)
        {
            // Uses the table name that addSPUGroupGrowthScenarioStatus writes.
            return !ProjectStatusForm.isRecordExisted(DBName.TBL_RUN_SPU_GROUP_GROWTH_SCENARIO, spuGrpGrowthAssumptionId);
        }

        public static bool isRunClimateAssumptionEditable(int runClimateAssumptionId)
        {
            return !ProjectStatusForm.isRecordExisted(DBName.TBL_RUN_CLIMATE_SCENARIO, runClimateAssumptionId);
        }

        public static bool isSPUGroupClimateAssumptionEditable(int spuGrpClimateAssumption)
        {
            return !ProjectStatusForm.isRecordExisted(DBName.TBL_SPU_GRP_CLIMATE_SCENARIO, spuGrpClimateAssumption);
        }

		public static bool isBiomassConversionAssumptionEditable(int runBioConvAssumptionId)
		{
			return !ProjectStatusForm.isRecordExisted(DBName.TBL_RUN_BIO_CONV_SCENARIO, runBioConvAssumptionId);
		}
		
		public static bool isBiomassTurnoverAssumptionEditable(int runBioTurnoverAssumptionId)
		{
			return !ProjectStatusForm.isRecordExisted(DBName.TBL_RUN_BIO_TURN_SCENARIO, runBioTurnoverAssumptionId);
		}
		
		public static bool isDOMTurnoverAssumptionEditable(int runDomTurnoverAssumptionId)
		{
			return !ProjectStatusForm.isRecordExisted(DBName.TBL_RUN_DOM_TURN_SCENARIO, runDomTurnoverAssumptionId);
		}
		
		public static bool isRunDMAssumptionEditable(int runDMAssumptionId)
		{
			return !ProjectStatusForm.isRecordExisted(DBName.TBL_RUN_DM_SCENARIO, runDMAssumptionId);
		}
		
		public static bool isSPUGroupDMAssumptionEditable(int spuGrpDMAssumptionID)
		{
			return !ProjectStatusForm.isRecordExisted(DBName.TBL_SPU_GRP_DM_SCENARIO, spuGrpDMAssumptionID);
		}
		
		public static bool isDisturbanceMatrixEditable(int dmId)
		{
			// Matrix ids are recorded only through DMAssociation rows reached from run or stand
			// initialization DM scenarios.
			return !ProjectStatusForm.isRecordExisted(DBName.TBL_DM, dmId);
		}
		
		public static bool isRunDisturbanceAssumptionEditable(int runDistAssumptionId)
		{
			return !ProjectStatusForm.isRecordExisted(DBName.TBL_RUN_DIST_MAN_SCENARIO, runDistAssumptionId);
		}
		
		public static bool isDisturbanceGroupAssumptionEditable(int distGrpAssumptionId)
		{
			// Disturbance group scenarios are recorded only through runs, never through stand
			// initializations.
			return !ProjectStatusForm.isRecordExisted(DBName.TBL_DIST_GROUP_SCENARIO, distGrpAssumptionId);
		}
		
		public static bool isSPUGroupTRAssumptionEditable(int spuGrpTRAssumptionId)
		{
			// SPU group TR scenarios come only from disturbance group scenarios, so these too are
			// reached only through runs.
			return !ProjectStatusForm.isRecordExisted(DBName.TBL_SPU_GROUP_TR_SCENARIO, spuGrpTRAssumptionId);
		}

        #endregion
    }
}
