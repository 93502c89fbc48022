// Data form of tblRunDOMTurnoverScenarioLookup.
namespace GeneratedDataset
{
	/// <summary>
	/// Helpers for tblRunDOMTurnoverScenarioLookup, whose rows are found by the pair EcoBoundaryID
	/// and RunDOMTurnoverScenarioID and carry twelve float columns of ages, rates and proportions.
	/// </summary>
	public class RunDOMTurnoverScenarioLookupForm : DataForm<RunDOMTurnoverScenarioLookupForm, RunDOMTurnoverScenarioLookupData>
	{
		protected RunDOMTurnoverScenarioLookupForm() { }

		public static RunDOMTurnoverScenarioLookupData.tblRunDOMTurnoverScenarioLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblRunDOMTurnoverScenarioLookup; }
		}

		/// <summary>
		/// Only this method takes doUpdate; UpdateRow and DeleteRow call Save without any flag.
		/// </summary>
		public static bool AddRow(float AverageAge, float AverageDOM, float DecayMult, short EcoBoundaryID, float HardwoodBranchSnagToDOM, float HardwoodBranchTurnOverRate, float HardwoodFoliageFallRate, float HardwoodStemSnagToDOM, short RunDOMTurnoverScenarioID, float SoftwoodBranchSnagToDOM, float SoftwoodBranchTurnOverRate, float SoftwoodFoliageFallRate, float SoftwoodStemSnagToDOM, float StemAnnualTurnOverRate, bool doUpdate)
		{
			// The arguments must stay in the order of AddtblRunDOMTurnoverScenarioLookupRow's
			// parameters. With this many float arguments, two swapped values would still compile
			// and be stored in the wrong columns.
			return Save(delegate { Table.AddtblRunDOMTurnoverScenarioLookupRow(AverageAge, AverageDOM, DecayMult, EcoBoundaryID, HardwoodBranchSnagToDOM, HardwoodBranchTurnOverRate, HardwoodFoliageFallRate, HardwoodStemSnagToDOM, RunDOMTurnoverScenarioID, SoftwoodBranchSnagToDOM, SoftwoodBranchTurnOverRate, SoftwoodFoliageFallRate, SoftwoodStemSnagToDOM, StemAnnualTurnOverRate); }, doUpdate);
		}

		public static bool UpdateRow(float AverageAge, float AverageDOM, float DecayMult, short EcoBoundaryID, float HardwoodBranchSnagToDOM, float HardwoodBranchTurnOverRate, float HardwoodFoliageFallRate, float HardwoodStemSnagToDOM, short RunDOMTurnoverScenarioID, float SoftwoodBranchSnagToDOM, float SoftwoodBranchTurnOverRate, float SoftwoodFoliageFallRate, float SoftwoodStemSnagToDOM, float StemAnnualTurnOverRate)
		{
			// The Find method takes EcoBoundaryID first, which is the reverse of how DeleteRow
			// lists its parameters.
			RunDOMTurnoverScenarioLookupData.tblRunDOMTurnoverScenarioLookupRow row = Table.FindByEcoBoundaryIDRunDOMTurnoverScenarioID(EcoBoundaryID, RunDOMTurnoverScenarioID);
			if (row == null) return false;
			// All twelve non-key columns are overwritten, so callers must pass current values for
			// any they mean to keep. The two key columns are never changed, so a row cannot be
			// moved to another scenario or boundary here.
			return Save(delegate
			{
				row.AverageAge = AverageAge;
				row.AverageDOM = AverageDOM;
				row.DecayMult = DecayMult;
				row.HardwoodBranchSnagToDOM = HardwoodBranchSnagToDOM;
				row.HardwoodBranchTurnOverRate = HardwoodBranchTurnOverRate;
				row.HardwoodFoliageFallRate = HardwoodFoliageFallRate;
				row.HardwoodStemSnagToDOM = HardwoodStemSnagToDOM;
				row.SoftwoodBranchSnagToDOM = SoftwoodBranchSnagToDOM;
				row.SoftwoodBranchTurnOverRate = SoftwoodBranchTurnOverRate;
				row.SoftwoodFoliageFallRate = SoftwoodFoliageFallRate;
				row.SoftwoodStemSnagToDOM = SoftwoodStemSnagToDOM;
				row.StemAnnualTurnOverRate = StemAnnualTurnOverRate;
			});
		}

		/// <summary>
		/// The parameters list the scenario first, but the Find call needs EcoBoundaryID first. A
		/// missing pair returns false.
		/// </summary>
		public static bool DeleteRow(short RunDOMTurnoverScenarioID, short EcoBoundaryID)
		{
			RunDOMTurnoverScenarioLookupData.tblRunDOMTurnoverScenarioLookupRow row = Table.FindByEcoBoundaryIDRunDOMTurnoverScenarioID(EcoBoundaryID, RunDOMTurnoverScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
