// Data form of tblBioTotalStemwood.

namespace GeneratedDataset
{
	public class BioTotalStemwoodForm : DataForm<BioTotalStemwoodForm, BioTotalStemwoodData>
	{
		protected BioTotalStemwoodForm() { }

		public static BioTotalStemwoodData.tblBioTotalStemwoodDataTable Table
		{
			get { return GetInstance.DataSet.tblBioTotalStemwood; }
		}

		/// <summary>
		/// The three key values only locate the row and are never written. doUpdate goes straight
		/// to Save as its second argument, so callers choose it on each call.
		/// </summary>
		public static bool UpdateRow(short RunBiomassConversionScenarioID, int SPUID, short SpeciesTypeID, double A, double B, double a_nonmerch, double b_nonmerch, double k_nonmerch, double cap_nonmerch, double a_sap, double b_sap, double k_sap, double cap_sap, double a1, double a2, double a3, double b1, double b2, double b3, double c1, double c2, double c3, double min_volume, double max_volume, double low_stemwood_prop, double high_stemwood_prop, double low_stembark_prop, double high_stembark_prop, double low_branches_prop, double high_branches_prop, double low_foliage_prop, double high_foliage_prop, bool doUpdate)
		{
			BioTotalStemwoodData.tblBioTotalStemwoodRow row = Table.FindByRunBiomassConversionScenarioIDSPUIDSpeciesTypeID(RunBiomassConversionScenarioID, SPUID, SpeciesTypeID);
			// A key combination with no row returns false before Save runs, so nothing in the
			// table changes.
			if (row == null) return false;
			// All 29 coefficient and proportion columns are assigned in this one delegate and none
			// keeps its old value. Callers must therefore pass every value, not just the ones they
			// mean to change.
			return Save(delegate
			{
				row.A = A;
				row.B = B;
				row.a_nonmerch = a_nonmerch;
				row.b_nonmerch = b_nonmerch;
				row.k_nonmerch = k_nonmerch;
				row.cap_nonmerch = cap_nonmerch;
				row.a_sap = a_sap;
				row.b_sap = b_sap;
				row.k_sap = k_sap;
				row.cap_sap = cap_sap;
				row.a1 = a1;
				row.a2 = a2;
				row.a3 = a3;
				row.b1 = b1;
				row.b2 = b2;
				row.b3 = b3;
				row.c1 = c1;
				row.c2 = c2;
				row.c3 = c3;
				row.min_volume = min_volume;
				row.max_volume = max_volume;
				row.low_stemwood_prop = low_stemwood_prop;
				row.high_stemwood_prop = high_stemwood_prop;
				row.low_stembark_prop = low_stembark_prop;
				row.high_stembark_prop = high_stembark_prop;
				row.low_branches_prop = low_branches_prop;
				row.high_branches_prop = high_branches_prop;
				row.low_foliage_prop = low_foliage_prop;
				row.high_foliage_prop = high_foliage_prop;
			}, doUpdate);
		}
	}
}
