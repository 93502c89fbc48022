// Data form of tblSoilPools.
namespace GeneratedDataset
{
	public class SoilPoolsForm : DataForm<SoilPoolsForm, SoilPoolsData>
	{
		protected SoilPoolsForm() { }

		public static SoilPoolsData.tblSoilPoolsDataTable Table
		{
			get { return GetInstance.DataSet.tblSoilPools; }
		}
	}
}
