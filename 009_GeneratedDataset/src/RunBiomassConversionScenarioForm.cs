// Data form of tblRunBiomassConversionScenario.
namespace GeneratedDataset
{
	public class RunBiomassConversionScenarioForm : DataForm<RunBiomassConversionScenarioForm, RunBiomassConversionScenarioData>
	{
		protected RunBiomassConversionScenarioForm() { }

		public static RunBiomassConversionScenarioData.tblRunBiomassConversionScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblRunBiomassConversionScenario; }
		}

		public static bool AddRow(ref short RunBiomassConversionScenarioID, string Name, string Description)
		{
			RunBiomassConversionScenarioID = (short)Utilities.GetNextIndex(Table);
			short id = RunBiomassConversionScenarioID;
			return Save(delegate { Table.AddtblRunBiomassConversionScenarioRow(Description, Name, id); });
		}

		public static bool UpdateRow(short RunBiomassConversionScenarioID, string Name, string Description)
		{
			RunBiomassConversionScenarioData.tblRunBiomassConversionScenarioRow row = Table.FindByRunBiomassConversionScenarioID(RunBiomassConversionScenarioID);
			if (row == null) return false;
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
			});
		}

		public static bool DelteRow(short RunBiomassConversionScenarioID)
		{
			RunBiomassConversionScenarioData.tblRunBiomassConversionScenarioRow row = Table.FindByRunBiomassConversionScenarioID(RunBiomassConversionScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
