// Data form of tblDOMParameters.

namespace GeneratedDataset
{
	public class DOMParametersForm : DataForm<DOMParametersForm, DOMParametersData>
	{
		protected DOMParametersForm() { }

		public static DOMParametersData.tblDOMParametersDataTable Table
		{
			get { return GetInstance.DataSet.tblDOMParameters; }
		}

		public static bool AddRow(short RunDOMTurnoverScenarioID, short SoilPoolID, float MaxDecayRate_hard, float MaxDecayRate_soft, float OrganicMatterDecayRate, float PropToAtmosphere, float Q10, float ReferenceTemp, bool doUpdate)
		{
			// The typed Add method takes the six rate values first and the two key IDs last, the
			// reverse of this parameter list. doUpdate is forwarded to Save.
			return Save(delegate { Table.AddtblDOMParametersRow(MaxDecayRate_hard, MaxDecayRate_soft, OrganicMatterDecayRate, PropToAtmosphere, Q10, ReferenceTemp, RunDOMTurnoverScenarioID, SoilPoolID); }, doUpdate);
		}

		public static bool UpdateRow(short RunDOMTurnoverScenarioID, short SoilPoolID, float MaxDecayRate_hard, float MaxDecayRate_soft, float OrganicMatterDecayRate, float PropToAtmosphere, float Q10, float ReferenceTemp)
		{
			// The row is found by scenario and soil pool together. Unlike AddRow, this method
			// takes no doUpdate flag and calls Save with its defaults.
			DOMParametersData.tblDOMParametersRow row = Table.FindByRunDOMTurnoverScenarioIDSoilPoolID(RunDOMTurnoverScenarioID, SoilPoolID);
			if (row == null) return false;
			return Save(delegate
			{
				// All six values are overwritten, so callers must pass the current values for any
				// they do not change.
				row.MaxDecayRate_hard = MaxDecayRate_hard;
				row.MaxDecayRate_soft = MaxDecayRate_soft;
				row.OrganicMatterDecayRate = OrganicMatterDecayRate;
				row.PropToAtmosphere = PropToAtmosphere;
				row.Q10 = Q10;
				row.ReferenceTemp = ReferenceTemp;
			});
		}

		public static bool delteRow(short RunDOMTurnoverScenarioID, short SoilPoolID)
		{
			// Deletes the single row for this scenario and pool pair. Returns false without saving
			// when that row is absent.
			DOMParametersData.tblDOMParametersRow row = Table.FindByRunDOMTurnoverScenarioIDSoilPoolID(RunDOMTurnoverScenarioID, SoilPoolID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
