// Data form of tblBiomassToCarbon.

namespace GeneratedDataset
{
	public class BiomassToCarbonForm : DataForm<BiomassToCarbonForm, BiomassToCarbonData>
	{
		protected BiomassToCarbonForm() { }

		public static BiomassToCarbonData.tblBiomassToCarbonDataTable Table
		{
			get { return GetInstance.DataSet.tblBiomassToCarbon; }
		}

		/// <summary>
		/// Arguments reach the typed Add method in parameter order, and doUpdate is forwarded as
		/// Save's second argument.
		/// </summary>
		public static bool AddRow(short BiomassID, float Multiplier, short RunBiomassConversionScenarioID, bool Softwood, bool doUpdate)
		{
			return Save(delegate { Table.AddtblBiomassToCarbonRow(BiomassID, Multiplier, RunBiomassConversionScenarioID, Softwood); }, doUpdate);
		}

		/// <summary>
		/// The lookup key includes the Softwood flag, so the softwood and hardwood rows for one
		/// BiomassID and scenario are found and deleted separately. A missing row returns false.
		/// </summary>
		public static bool DelteRow(short BiomassID, short RunBiomassConversionScenarioID, bool Softwood)
		{
			BiomassToCarbonData.tblBiomassToCarbonRow row = Table.FindByBiomassIDRunBiomassConversionScenarioIDSoftwood(BiomassID, RunBiomassConversionScenarioID, Softwood);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
