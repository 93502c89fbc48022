// Data form of tblRunDisturbanceScenarioLookup.
using System.Data;

namespace GeneratedDataset
{
	/// <summary>
	/// Adds and bulk-removes rows of tblRunDisturbanceScenarioLookup, each linking a run
	/// disturbance scenario, a disturbance group scenario, a DistTypeID and an SPUID.
	/// </summary>
	public class RunDisturbanceScenarioLookupForm : DataForm<RunDisturbanceScenarioLookupForm, RunDisturbanceScenarioLookupData>
	{
		protected RunDisturbanceScenarioLookupForm() { }

		public static RunDisturbanceScenarioLookupData.tblRunDisturbanceScenarioLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblRunDisturbanceScenarioLookup; }
		}

		public static bool AddRow(short DistTypeID, short DisturbanceGroupScenarioID, short RunDisturbanceScenarioID, int SPUID, bool doUpdate, bool doCommit)
		{
			return Save(delegate { Table.AddtblRunDisturbanceScenarioLookupRow(DistTypeID, DisturbanceGroupScenarioID, RunDisturbanceScenarioID, SPUID); }, doUpdate, doCommit);
		}

		/// <summary>
		/// Deletes every row that matches both IDs; for example, 2 and 5 give the filter
		/// "RunDisturbanceScenarioID = 2 AND DisturbanceGroupScenarioID = 5". Save is called even
		/// when nothing matches, so the result is Save's and never an early false.
		/// </summary>
		public static bool RemoveLookupByRdsAndDgs(short RunDisturbanceScenarioID, short DisturbanceGroupScenarioID, bool doUpdate, bool doCommit)
		{
			return Save(delegate
			{
				foreach (DataRow row in Table.Select("RunDisturbanceScenarioID = " + RunDisturbanceScenarioID + " AND DisturbanceGroupScenarioID = " + DisturbanceGroupScenarioID)) row.Delete();
			}, doUpdate, doCommit);
		}
	}
}
