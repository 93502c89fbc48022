// Data form of tblMerchantability.

namespace GeneratedDataset
{
	public class MerchantabilityForm : DataForm<MerchantabilityForm, MerchantabilityData>
	{
		protected MerchantabilityForm() { }

		public static MerchantabilityData.tblMerchantabilityDataTable Table
		{
			// Typed table only; rows are read or edited directly.
			get { return GetInstance.DataSet.tblMerchantability; }
		}
	}
}
