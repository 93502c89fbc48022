// Data form of tblRunTableDetails.
namespace GeneratedDataset
{
	/// <summary>
	/// Helpers for tblRunTableDetails, one row per RunID holding the run length and SVO merging
	/// settings. RunTableForm creates and deletes these rows alongside its own.
	/// </summary>
	public class RunTableDetailsForm : DataForm<RunTableDetailsForm, RunTableDetailsData>
	{
		protected RunTableDetailsForm() { }

		public static RunTableDetailsData.tblRunTableDetailsDataTable Table
		{
			get { return GetInstance.DataSet.tblRunTableDetails; }
		}

		public static bool AddRow(int RunID, int RunLength, bool SVOMerging, bool BiasedSVOMerging, bool PreDistInsertion, bool NegativeDiffMerging, int MaxNumMergeCandidates, bool DeleteZeroAreaSVOs, int ZeroAreaSVOOption, int SmallAreaSVOCriteria, int SVOMergingAttributeAssumptionID, int SVOMergingToleranceAssumptionID)
		{
			// The arguments go to the generated method in a different order from this method's
			// parameters. Many are int or bool, so a misplaced one would compile unnoticed.
			return Save(delegate { Table.AddtblRunTableDetailsRow(BiasedSVOMerging, DeleteZeroAreaSVOs, MaxNumMergeCandidates, NegativeDiffMerging, PreDistInsertion, RunID, RunLength, SmallAreaSVOCriteria, SVOMerging, SVOMergingAttributeAssumptionID, SVOMergingToleranceAssumptionID, ZeroAreaSVOOption); });
		}

		/// <summary>
		/// A minimal add used by RunTableForm.AddRow. The row is built with
		/// NewtblRunTableDetailsRow and only RunID and RunLength are set, so every other column
		/// keeps the table's default for new rows. It takes doUpdate but no doCommit, which leaves
		/// committing to the caller.
		/// </summary>
		internal static bool AddRunLength(int RunID, int RunLength, bool doUpdate)
		{
			return Save(delegate
			{
				RunTableDetailsData.tblRunTableDetailsRow row = Table.NewtblRunTableDetailsRow();
				row.RunID = RunID;
				row.RunLength = RunLength;
				Table.AddtblRunTableDetailsRow(row);
			}, doUpdate);
		}

		public static bool UpdateRow(int RunID, int RunLength, bool SVOMerging, bool BiasedSVOMerging, bool PreDistInsertion, bool NegativeDiffMerging, int MaxNumMergeCandidates, bool DeleteZeroAreaSVOs, int ZeroAreaSVOOption, int SmallAreaSVOCriteria, int SVOMergingAttributeAssumptionID, int SVOMergingToleranceAssumptionID)
		{
			// The row is found by RunID, which is never changed. Every other column is
			// overwritten, so callers must pass current values for settings they keep. A missing
			// row returns false.
			RunTableDetailsData.tblRunTableDetailsRow row = Table.FindByRunID(RunID);
			if (row == null) return false;
			return Save(delegate
			{
				row.RunLength = RunLength;
				row.SVOMerging = SVOMerging;
				row.BiasedSVOMerging = BiasedSVOMerging;
				row.PreDistInsertion = PreDistInsertion;
				row.NegativeDiffMerging = NegativeDiffMerging;
				row.MaxNumMergeCandidates = MaxNumMergeCandidates;
				row.DeleteZeroAreaSVOs = DeleteZeroAreaSVOs;
				row.ZeroAreaSVOOption = ZeroAreaSVOOption;
				row.SmallAreaSVOCriteria = SmallAreaSVOCriteria;
				row.SVOMergingAttributeAssumptionID = SVOMergingAttributeAssumptionID;
				row.SVOMergingToleranceAssumptionID = SVOMergingToleranceAssumptionID;
			});
		}

		/// <summary>
		/// RunTableForm.DeleteRow calls this with doCommit false. It returns false when no row
		/// exists for the RunID.
		/// </summary>
		public static bool DeleteRow(int RunID, bool doUpdate, bool doCommit)
		{
			RunTableDetailsData.tblRunTableDetailsRow row = Table.FindByRunID(RunID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
