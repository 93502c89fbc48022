// Data form of tblRandomSeed.
namespace GeneratedDataset
{
	public class RandomSeedForm : DataForm<RandomSeedForm, RandomSeedData>
	{
		public RandomSeedForm() { }

		public static RandomSeedData.tblRandomSeedDataTable Table
		{
			get { return GetInstance.DataSet.tblRandomSeed; }
		}

		public static bool AddRow(int CBMRunID, int RandomSeed, bool OnOffSwitch)
		{
			return Save(delegate { Table.AddtblRandomSeedRow(CBMRunID, OnOffSwitch, RandomSeed); });
		}

		public static bool UpdateRow(int CBMRunID, int RandomSeed, bool OnOffSwitch, bool doUpdate, bool doCommit)
		{
			RandomSeedData.tblRandomSeedRow row = Table.FindByCBMRunID(CBMRunID);
			if (row == null) return false;
			return Save(delegate
			{
				row.RandomSeed = RandomSeed;
				row.OnOffSwitch = OnOffSwitch;
			}, doUpdate, doCommit);
		}

		public static bool DeleteRow(int CBMRunID, bool doUpdate, bool doCommit)
		{
			RandomSeedData.tblRandomSeedRow row = Table.FindByCBMRunID(CBMRunID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
