namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for InventoryGroupLookupData.
	/// </summary>
	public class InventoryGroupLookupData : GeneratedDataset.InventoryGroupLookupData
	{
		/// <summary>
		/// Empty constructor. All data members come from the generated base class.
		/// </summary>
		public InventoryGroupLookupData()
		{
		}

  }
}
