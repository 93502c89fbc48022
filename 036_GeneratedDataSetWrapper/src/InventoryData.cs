namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for InventoryData.
	/// </summary>
	public class InventoryData : GeneratedDataset.InventoryData
	{
		/// <summary>
		/// Empty constructor. All data members come from the generated base class.
		/// </summary>
		public InventoryData()
		{
		}

  }
}
