// Data form of tblPeat.
namespace GeneratedDataset
{
	public class PeatForm : DataForm<PeatForm, PeatData>
	{
		protected PeatForm() { }

		public static PeatData.tblPeatDataTable Table
		{
			get { return GetInstance.DataSet.tblPeat; }
		}

		public static bool AddRow(short RunDOMTurnoverScenarioID, short SoilPoolID, float AnnualCarbonAddition, float AnnualCarbonLossRate, bool doUpdate)
		{
			return Save(delegate { Table.AddtblPeatRow(AnnualCarbonAddition, AnnualCarbonLossRate, RunDOMTurnoverScenarioID, SoilPoolID); }, doUpdate);
		}

		public static bool UpdateRow(short RunDOMTurnoverScenarioID, short SoilPoolID, float AnnualCarbonAddition, float AnnualCarbonLossRate)
		{
			PeatData.tblPeatRow row = Table.FindByRunDOMTurnoverScenarioIDSoilPoolID(RunDOMTurnoverScenarioID, SoilPoolID);
			if (row == null) return false;
			return Save(delegate
			{
				row.AnnualCarbonAddition = AnnualCarbonAddition;
				row.AnnualCarbonLossRate = AnnualCarbonLossRate;
			});
		}

		public static bool DelteRow(short RunDOMTurnoverScenarioID, short SoilPoolID)
		{
			PeatData.tblPeatRow row = Table.FindByRunDOMTurnoverScenarioIDSoilPoolID(RunDOMTurnoverScenarioID, SoilPoolID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
