// Data form of tblDMStructure.

namespace GeneratedDataset
{
	public class DMStructureForm : DataForm<DMStructureForm, DMStructureData>
	{
		protected DMStructureForm() { }

		/// <summary>
		/// Read access only; no add, update or delete methods are defined for this table.
		/// </summary>
		public static DMStructureData.tblDMStructureDataTable Table
		{
			get { return GetInstance.DataSet.tblDMStructure; }
		}
	}
}
