// Data form of tblYieldLookup.
namespace GeneratedDataset
{
	public class YieldLookupForm : DataForm<YieldLookupForm, YieldLookupData>
	{
		protected YieldLookupForm() { }

		public static YieldLookupData.tblYieldLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblYieldLookup; }
		}

		public static bool AddRow(int GCSpeciesID, short Age, float Volume)
		{
			// The generated add takes Age, GCSpeciesID and Volume in that order.
			return Save(delegate { Table.AddtblYieldLookupRow(Age, GCSpeciesID, Volume); });
		}

		public static bool AddDefaultAgeVolume(int GCSpeciesID, int MaxAge, short AgeClassInterval)
		{
			return Save(delegate
			{
				// Ages run from 0 up to and including MaxAge in steps of AgeClassInterval, all
				// with volume 0 and all in one Save, so one failure rejects every row added;
				// MaxAge 50 with step 25 adds ages 0, 25 and 50.
				for (short age = 0; age <= MaxAge; age += AgeClassInterval)
				{
					Table.AddtblYieldLookupRow(age, GCSpeciesID, 0);
				}
			});
		}

		public static bool DeleteAgeVolumePair(int GCSpeciesID, short Age)
		{
			YieldLookupData.tblYieldLookupRow row = Table.FindByGCSpeciesIDAge(GCSpeciesID, Age);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
