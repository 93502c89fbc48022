// Data form of tblAgeClass.

namespace GeneratedDataset
{
	public class AgeClassForm : DataForm<AgeClassForm, AgeClassData>
	{
		protected AgeClassForm() { }

		public static AgeClassData.tblAgeClassDataTable Table
		{
			get { return GetInstance.DataSet.tblAgeClass; }
		}

		/// <summary>
		/// EndingAge is passed before StartingAge because the typed Add method takes them in that
		/// order, not in this parameter order. Match that method's signature when editing the call.
		/// </summary>
		public static bool AddRowWithoutUpdate(short AgeClassID, short AgeClassNo, float AgeClassSize, string Description, int StartingAge, int EndingAge)
		{
			return Save(delegate { Table.AddtblAgeClassRow(AgeClassID, AgeClassNo, AgeClassSize, Description, EndingAge, StartingAge); }, false);
		}

		/// <summary>
		/// Same body as AddRowWithoutUpdate, including the false passed as Save's second argument.
		/// Other methods fill that slot from their doUpdate parameter.
		/// </summary>
		public static bool AddRowDirect(short AgeClassID, short AgeClassNo, float AgeClassSize, string Description, int StartingAge, int EndingAge)
		{
			return Save(delegate { Table.AddtblAgeClassRow(AgeClassID, AgeClassNo, AgeClassSize, Description, EndingAge, StartingAge); }, false);
		}

		/// <summary>
		/// AgeClassID only locates the row and is never reassigned. A missing ID returns false with
		/// no Save; otherwise the other five columns are set inside one Save.
		/// </summary>
		public static bool UpdateRow(short AgeClassID, short AgeClassNo, float AgeClassSize, string Description, int StartingAge, int EndingAge)
		{
			AgeClassData.tblAgeClassRow row = Table.FindByAgeClassID(AgeClassID);
			if (row == null) return false;
			return Save(delegate
			{
				row.AgeClassNo = AgeClassNo;
				row.AgeClassSize = AgeClassSize;
				row.Description = Description;
				row.StartingAge = StartingAge;
				row.EndingAge = EndingAge;
			});
		}

		public static bool DeleteRow(short AgeClassID)
		{
			AgeClassData.tblAgeClassRow row = Table.FindByAgeClassID(AgeClassID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
