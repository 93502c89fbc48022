// Data form of tblClimateDefault.

namespace ArchiveIndexDataset
{
	public class ClimateDefaultForm : ArchiveDefaultForm<ClimateDefaultForm, ClimateDefaultData>
	{
		protected ClimateDefaultForm() { }

		/// <summary>
		/// Reads go through GetInstance, which builds and loads the form once.
		/// </summary>
		public static ClimateDefaultData.tblClimateDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblClimateDefault; }
		}
	}
}
