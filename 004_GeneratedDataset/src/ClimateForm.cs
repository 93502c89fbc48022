// Data form of tblClimate.
using System.Data;

namespace GeneratedDataset
{
	public class ClimateForm : DataForm<ClimateForm, ClimateData>
	{
		protected ClimateForm() { }

		public static ClimateData.tblClimateDataTable Table
		{
			get { return GetInstance.DataSet.tblClimate; }
		}

		public static DataView GetClimateDataView(short SPUGroupClimateScenarioID)
		{
			// Filters to one scenario and sorts by TimeStep. CurrentRows leaves out rows marked
			// deleted, so pending deletes disappear from the view at once.
			return new DataView(Table, "SPUGroupClimateScenarioID = " + SPUGroupClimateScenarioID, "TimeStep", DataViewRowState.CurrentRows);
		}

		public static bool AddRow(int SPUGroupClimateScenarioID, short TimeStep, float MeanAnnualPrecip, float MeanAnnualTemp)
		{
			return Save(delegate { Table.AddtblClimateRow(MeanAnnualPrecip, MeanAnnualTemp, SPUGroupClimateScenarioID, TimeStep); });
		}

		/// <summary>
		/// Needs both the scenario ID and the time step to find a row. AddRow above takes the
		/// scenario ID as int, while this takes short.
		/// </summary>
		public static bool DeleteRow(short SPUGroupClimateScenarioID, short TimeStep)
		{
			ClimateData.tblClimateRow row = Table.FindBySPUGroupClimateScenarioIDTimeStep(SPUGroupClimateScenarioID, TimeStep);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}

		public static bool DeleteRowsOnSPUClimateID(short SPUGroupClimateScenarioID)
		{
			return Save(delegate
			{
				// Select returns an array, so rows can be deleted while looping. When no row
				// matches, Save still runs with an empty edit.
				foreach (DataRow row in Table.Select("SPUGroupClimateScenarioID = " + SPUGroupClimateScenarioID)) row.Delete();
			});
		}
	}
}
