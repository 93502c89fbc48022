// Data form of tblSVLBySpeciesType.
namespace GeneratedDataset
{
	public class SVLBySpeciesTypeForm : DataForm<SVLBySpeciesTypeForm, SVLBySpeciesTypeData>
	{
		protected SVLBySpeciesTypeForm() { }

		public static SVLBySpeciesTypeData.tblSVLBySpeciesTypeDataTable Table
		{
			get { return GetInstance.DataSet.tblSVLBySpeciesType; }
		}

		public static bool AddRowWithDelay(short Age, float CoarseRootBiomassCarbon, float FineRootBiomassCarbon, float FoliageBiomassCarbon, int GCID, short MaturityTypeID, float MerchantableBiomassCarbon, short MgmtTypeID, float OtherBiomassCarbon, short SpeciesTypeID, int StandInitID, float SubMerchantableBiomassCarbon, int SVOID, float TotalBiomassCarbon, short YearsInState)
		{
			return Save(delegate { Table.AddtblSVLBySpeciesTypeRow(SVOID, SpeciesTypeID, StandInitID, Age, YearsInState, GCID, MgmtTypeID, MaturityTypeID, MerchantableBiomassCarbon, FoliageBiomassCarbon, OtherBiomassCarbon, SubMerchantableBiomassCarbon, CoarseRootBiomassCarbon, FineRootBiomassCarbon, TotalBiomassCarbon); }, false);
		}
	}
}
