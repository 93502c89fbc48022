namespace ProjectStatus
{
	using System.Collections;
	
	using GeneratedDataset;
	using SimulationDataset;
	using DbXmlUtilities;
	
	/// <summary>
	/// Static helpers that decide whether a simulation, run, stand setup, scenario assumption or
	/// disturbance matrix may still be edited, one method per record type.
	/// </summary>
	public class ProjectStatus
	{
        #region private data members

        /// <summary>
        /// These static lists are shared by every caller in the process and nothing here fills or
        /// clears them, so they stay empty.
        /// </summary>
        static private System.Collections.ArrayList standInits = new System.Collections.ArrayList();
        static private System.Collections.ArrayList runs = new System.Collections.ArrayList();
        static private System.Collections.ArrayList simulations = new System.Collections.ArrayList();

        #endregion

        #region private methods
        
        static private void addSimulationStatus()
        {
        } // end addSimulationStatus

        static private void addCBMRunStatus()
        {
        } // end addCBMRunStatus

        static private void addStandInitializationStatus() 
        {
        }

        static private void addRunComponentStatus()
        {
        }

        static private void addStandComponentStatus()
        {
        }

        /// <summary>
        /// The add...Status helpers all have empty bodies, so the status values passed to them are
        /// discarded.
        /// </summary>
        static private void addRunComponentsStatus(GeneratedDataset.RunTableData.tblRunTableRow row, int status)
        {
        } // end addRunComponentsStatus

        static private void addStandComponentsStatus(GeneratedDataset.StandInitializationData.tblStandInitializationRow row, int status)
        {
        } // end addStandComponentsStatus

        static private void addDisturbanceGroupScenarioStatus(int runDistScenarioID, int status)
        {
        } // end addDisturbanceGroupScenarioStatus


        static private void addSpuGroupTansitionStatus(int distGrpScenarioId, int status)
        {
        } // end addSpuGroupTansitionStatus

        static private void addSPUGroupGrowthScenarioStatus(int runGrowthId, int status)
        {
        } // end addSPUGroupGrowthScenarioStatus

        static private void addSPUGroupClimateScenarioStatus(int runClimateId, int status)
        {
        } // end addSPUGroupClimateScenarioStatus

        static private void addSPUGroupDMScenarioStatus(int runDMScenarioId, int status)
        {
        } // end addSPUGroupDMScenario 

        static private void addDMStatus(int spuGroupDMId, int status) 
        {
        } // end addDMStatus
        #endregion

        #region public methods

        /// <summary>
        /// Entry point that triggers a status refresh for project 1; updateProjectStatus has an
        /// empty body, so running it changes nothing.
        /// </summary>
        public static void Main()
        {
            updateProjectStatus(1);
        } // end main

        /// <summary>
        /// Empty body: calling this has no effect on the shared lists or on any stored status.
        /// </summary>
        public static void updateProjectStatus(int projectId)
        {
        } // end updateProjectStatus

        /// <summary>
        /// Each check makes one call to ProjectStatusForm.isRecordExisted and returns its inverse,
        /// so the answer is only as current as the table contents at the time of the call.
        /// </summary>
        public static bool isSimulationEditable(int simulationID)
        {
            // Editability is the negation of a lookup: a record is editable exactly when its id is
            // not found in the named table, so an id that matches no record at all also reports as
            // editable.
            return !ProjectStatusForm.isRecordExisted(DBName.TBL_SIMULATION_ARC, simulationID);
        }

        public static bool isRunEditable(int runId)
        {
            return !ProjectStatusForm.isRecordExisted(DBName.TBL_RUN_ARC, runId);
        }

        public static bool isStandInitializationEditable(int standId)
        {
            return !ProjectStatusForm.isRecordExisted(DBName.TBL_STAND_INIT_ARC, standId);
        }

        public static bool isRunGrowthAssumptionEditable(int runGrowthAssumptionId)
        {
            // Unlike the simulation, run and stand checks, which consult archive tables, the
            // assumption checks look up ids directly in the scenario and matrix tables named by
            // DBName.
            return !ProjectStatusForm.isRecordExisted(DBName.TBL_RUN_GROWTH_SCENARIO, runGrowthAssumptionId);
        }

        public static bool isSPUGroupGrowthAssumptionEditable(int spuGrpGrowthAssumptionId)
        {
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
			return !ProjectStatusForm.isRecordExisted(DBName.TBL_DM, dmId);
		}
		
		public static bool isRunDisturbanceAssumptionEditable(int runDistAssumptionId)
		{
			return !ProjectStatusForm.isRecordExisted(DBName.TBL_RUN_DIST_MAN_SCENARIO, runDistAssumptionId);
		}
		
		public static bool isDisturbanceGroupAssumptionEditable(int distGrpAssumptionId)
		{
			return !ProjectStatusForm.isRecordExisted(DBName.TBL_DIST_GROUP_SCENARIO, distGrpAssumptionId);
		}
		
		public static bool isSPUGroupTRAssumptionEditable(int spuGrpTRAssumptionId)
		{
			return !ProjectStatusForm.isRecordExisted(DBName.TBL_SPU_GROUP_TR_SCENARIO, spuGrpTRAssumptionId);
		}

        #endregion
    }
}
