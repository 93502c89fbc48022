// Data form of tblBiomassComponent.

namespace GeneratedDataset
{
	public class BiomassComponentForm : DataForm<BiomassComponentForm, BiomassComponentData>
	{
		protected BiomassComponentForm() { }

		/// <summary>
		/// Only read access is defined here; this form has no add, update or delete methods of its
		/// own.
		/// </summary>
		public static BiomassComponentData.tblBiomassComponentDataTable Table
		{
			get { return GetInstance.DataSet.tblBiomassComponent; }
		}
	}
}
