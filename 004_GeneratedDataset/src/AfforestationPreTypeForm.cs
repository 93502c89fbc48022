// Data form of tblAfforestationPreType.

namespace GeneratedDataset
{
	public class AfforestationPreTypeForm : DataForm<AfforestationPreTypeForm, AfforestationPreTypeData>
	{
		protected AfforestationPreTypeForm() { }

		/// <summary>
		/// Static members read and edit this table through GetInstance's DataSet, so every caller
		/// works on the same loaded copy.
		/// </summary>
		public static AfforestationPreTypeData.tblAfforestationPreTypeDataTable Table
		{
			get { return GetInstance.DataSet.tblAfforestationPreType; }
		}

		/// <summary>
		/// Returns false without calling Save when no row has this PreTypeID; otherwise the row is
		/// marked deleted inside Save and Save's result is returned.
		/// </summary>
		public static bool DeleteRow(short PreTypeID)
		{
			AfforestationPreTypeData.tblAfforestationPreTypeRow row = Table.FindByPreTypeID(PreTypeID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
