// Data form of the project's tblSimulation.
namespace GeneratedDataset
{
	public class SimulationAssumptionForm : DataForm<SimulationAssumptionForm, SimulationAssumptionData>
	{
		protected SimulationAssumptionForm() { }

		public static SimulationAssumptionData.tblSimulationDataTable Table
		{
			get { return GetInstance.DataSet.tblSimulation; }
		}

		public static string SimulationIDColumnName
		{
			get { return Table.SimulationIDColumn.ColumnName; }
		}

		public static bool AddRow(ref int SimulationID, string Name, string Description, int StandInitID, int RunID, string ResultsDBName, string ResultsDBPath, int RulesVersionID, int NumberOfYearsInTimestep, bool doUpdate, bool doCommit)
		{
			SimulationID = Utilities.GetNextIndex(Table);
			int id = SimulationID;
			return Save(delegate { Table.AddtblSimulationRow(Description, Name, NumberOfYearsInTimestep, ResultsDBName, ResultsDBPath, RulesVersionID, RunID, id, StandInitID); }, doUpdate, doCommit);
		}

		public static bool UpdateRow(int SimulationID, string Name, string Description, int StandInitID, int RunID, string ResultsDBName, string ResultsDBPath, int RulesVersionID, int NumberOfYearsInTimestep, bool doUpdate, bool doCommit)
		{
			SimulationAssumptionData.tblSimulationRow row = Table.FindBySimulationID(SimulationID);
			if (row == null) return false;
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
				row.StandInitID = StandInitID;
				row.RunID = RunID;
				row["ResultsDBName"] = (object)ResultsDBName ?? System.DBNull.Value;
				row["ResultsDBPath"] = (object)ResultsDBPath ?? System.DBNull.Value;
				row.RulesVersionID = RulesVersionID;
				row.NumberOfYearsInTimestep = NumberOfYearsInTimestep;
			}, doUpdate, doCommit);
		}

		public static bool DeleteRow(int SimulationID, bool doUpdate, bool doCommit)
		{
			SimulationAssumptionData.tblSimulationRow row = Table.FindBySimulationID(SimulationID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}

		public static SimulationAssumptionData.tblSimulationRow SelectRow(int SimulationID)
		{
			return Table.FindBySimulationID(SimulationID);
		}
	}
}
