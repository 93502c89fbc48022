// Undo wrappers of the tables that the stand-level wizard (012) writes through GeneratedDataSetWrapper:
// each add is recorded in the current undo buffer and UndoAction deletes the row again.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;

namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Adds are not recorded here; SpeciesTypeForm records them, and this UndoAction reads slots 0
	/// to 2 as conversion scenario ID, SPU ID and species type ID.
	/// </summary>
	public class BioTotalStemwoodForm : GeneratedDataset.BioTotalStemwoodForm
	{
		public static void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					GeneratedDataset.BioTotalStemwoodData.tblBioTotalStemwoodRow row = Table.FindByRunBiomassConversionScenarioIDSPUIDSpeciesTypeID(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt32(Action.Parameters[1]), Convert.ToInt16(Action.Parameters[2]));
					// A row already gone is skipped; otherwise Save's defaults write the delete at
					// once without a commit.
					if (row != null) Save(delegate { row.Delete(); });
					break;
			}
		}
	}

	public class RunDisturbanceScenarioLookupForm : GeneratedDataset.RunDisturbanceScenarioLookupForm
	{
		new public static bool AddRow(short DistTypeID, short DisturbanceGroupScenarioID, short RunDisturbanceScenarioID, int SPUID, bool doUpdate, bool doCommit)
		{
			// The entry stores scenario ID, group scenario ID and SPU ID in the order UndoAction
			// passes them to the key lookup, not in the order AddRow takes them.
			bool retval = GeneratedDataset.RunDisturbanceScenarioLookupForm.AddRow(DistTypeID, DisturbanceGroupScenarioID, RunDisturbanceScenarioID, SPUID, doUpdate, doCommit);
			// A row that was there already is not this add's, so a failed add is not recorded.
			if (retval) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.RunDisturbanceScenarioLookup, ActionType.AddRow, RunDisturbanceScenarioID, DisturbanceGroupScenarioID, SPUID));
			return retval;
		}

		public static void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					GeneratedDataset.RunDisturbanceScenarioLookupData.tblRunDisturbanceScenarioLookupRow row = Table.FindByRunDisturbanceScenarioIDDisturbanceGroupScenarioIDSPUID(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt16(Action.Parameters[1]), Convert.ToInt32(Action.Parameters[2]));
					// A missing row leaves nothing to undo and is skipped.
					if (row != null) Save(delegate { row.Delete(); });
					break;
			}
		}
	}

	public class RunGrowthTopStumpProportionForm : GeneratedDataset.RunGrowthTopStumpProportionForm
	{
		new public static bool AddRow(short RunGrowthScenarioID, short SPUGroupGrowthScenarioID, int SPUID, float SoftwoodTopProportion, float SoftwoodStumpProportion, float HardwoodTopProportion, float HardwoodStumpProportion, bool doUpdate, bool doCommit)
		{
			// Only the two key values, growth scenario ID and SPU ID, are recorded;
			// SPUGroupGrowthScenarioID and the proportions are not needed to find the row again.
			bool retval = GeneratedDataset.RunGrowthTopStumpProportionForm.AddRow(RunGrowthScenarioID, SPUGroupGrowthScenarioID, SPUID, SoftwoodTopProportion, SoftwoodStumpProportion, HardwoodTopProportion, HardwoodStumpProportion, doUpdate, doCommit);
			if (retval) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.RunGrowthTopStumpProportion, ActionType.AddRow, RunGrowthScenarioID, SPUID));
			return retval;
		}

		public static void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					GeneratedDataset.RunGrowthTopStumpProportionData.tblRunGrowthTopStumpProportionRow row = Table.FindByRunGrowthScenarioIDSPUID(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt32(Action.Parameters[1]));
					if (row != null) Save(delegate { row.Delete(); });
					break;
			}
		}
	}

	public class SpeciesTypeForm : GeneratedDataset.SpeciesTypeForm
	{
		/// <summary>
		/// The base adds a species type and its stemwood and turnover lookups only where none is
		/// there yet, so what it added is found by comparing the tables' keys before and after.
		/// </summary>
		new public static bool AddSpeciesTypeByCopyingDefault(int SPUID, ArrayList DefaultSpeciesTypeIDs, short RunBiomassConversionScenarioID, short RunBiomassTurnoverScenarioID, bool doCommit)
		{
			// The keys of all three tables are taken before the base call runs.
			List<string>[] before = Keys();
			bool retval = GeneratedDataset.SpeciesTypeForm.AddSpeciesTypeByCopyingDefault(SPUID, DefaultSpeciesTypeIDs, RunBiomassConversionScenarioID, RunBiomassTurnoverScenarioID, doCommit);
			// RecordAdded runs whatever the base returned, and records each row whose key is
			// present now but was not in the snapshot.
			RecordAdded(before);
			return retval;
		}

		new public static bool AddBioTotalStemwoodAndRunBiomassTurnoverScenarioLookup(short RunBiomassConversionScenarioID, int SPUID, short SpeciesTypeID, short RunBiomassTurnoverScenarioID)
		{
			List<string>[] before = Keys();
			// Same snapshot and compare as above, for the single species type's stemwood and
			// turnover lookups.
			bool retval = GeneratedDataset.SpeciesTypeForm.AddBioTotalStemwoodAndRunBiomassTurnoverScenarioLookup(RunBiomassConversionScenarioID, SPUID, SpeciesTypeID, RunBiomassTurnoverScenarioID);
			RecordAdded(before);
			return retval;
		}

		// Species rows come first, so that undo, which runs backwards, deletes their lookups before them.
		private static readonly AffectedTable[] Affected = { AffectedTable.SpeciesType, AffectedTable.BioTotalStemwood, AffectedTable.RunBiomassTurnoverScenarioLookup };

		private static DataTable[] Tables()
		{
			// The order must match Affected, since RecordAdded uses the same index for a table and
			// its AffectedTable.
			return new DataTable[] { Table, GeneratedDataset.BioTotalStemwoodForm.Table, GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.Table };
		}

		private static object[] Key(DataRow row)
		{
			// Values come in the order of the table's PrimaryKey columns, and that array becomes
			// the undo entry's parameters.
			return Array.ConvertAll(row.Table.PrimaryKey, column => row[column]);
		}

		private static List<string>[] Keys()
		{
			// Each row's key is joined with |, so a key of 3 and 12 becomes "3|12"; deleted rows
			// are skipped because their current values cannot be read.
			DataTable[] tables = Tables();
			List<string>[] keys = new List<string>[tables.Length];
			for (int i = 0; i < tables.Length; i++)
			{
				keys[i] = new List<string>();
				foreach (DataRow row in tables[i].Rows)
					if (row.RowState != DataRowState.Deleted) keys[i].Add(string.Join("|", Key(row)));
			}
			return keys;
		}

		private static void RecordAdded(List<string>[] before)
		{
			DataTable[] tables = Tables();
			// Entries are pushed table by table in the Affected order, and within a table in row
			// order.
			for (int i = 0; i < tables.Length; i++)
				foreach (DataRow row in tables[i].Rows)
					if (row.RowState != DataRowState.Deleted && !before[i].Contains(string.Join("|", Key(row))))
						UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(Affected[i], ActionType.AddRow, Key(row)));
		}

		public static void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// Only slot 0 is read, as the species type ID; entries for the other two
					// tables carry their own AffectedTable values.
					GeneratedDataset.SpeciesTypeData.tblSpeciesTypeRow row = Table.FindBySpeciesTypeID(Convert.ToInt16(Action.Parameters[0]));
					if (row != null) Save(delegate { row.Delete(); });
					break;
			}
		}
	}

	public class SPUGroupClimateScenarioForm : GeneratedDataset.SPUGroupClimateScenarioForm
	{
		new public static bool AddRow(ref int SPUGroupClimateScenarioID, string Name, string Description, short SPUGroupID)
		{
			// The base fills the ref ID first, so the entry records the assigned ID in slot 0, the
			// only slot UndoAction reads.
			bool retval = GeneratedDataset.SPUGroupClimateScenarioForm.AddRow(ref SPUGroupClimateScenarioID, Name, Description, SPUGroupID);
			if (retval) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.SPUGroupClimateScenario, ActionType.AddRow, SPUGroupClimateScenarioID, Name, Description, SPUGroupID));
			return retval;
		}

		public static void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// Deletes by the recorded ID alone; the name, description and group in the
					// entry are not used.
					DeleteRow(Convert.ToInt32(Action.Parameters[0]));
					break;
			}
		}
	}

	public class SPUGroupDMScenarioForm : GeneratedDataset.SPUGroupDMScenarioForm
	{
		new public static bool AddRow(ref int SPUGroupDMScenarioID, string Name, string Description, short DistTypeID, short SPUGroupID, bool doUpdate, bool doCommit)
		{
			// doUpdate and doCommit pass through unchanged, and the entry again keeps the assigned
			// ID in slot 0.
			bool retval = GeneratedDataset.SPUGroupDMScenarioForm.AddRow(ref SPUGroupDMScenarioID, Name, Description, DistTypeID, SPUGroupID, doUpdate, doCommit);
			if (retval) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.SPUGroupDMScenario, ActionType.AddRow, SPUGroupDMScenarioID, Name, Description, DistTypeID, SPUGroupID));
			return retval;
		}

		public static void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// The undo delete passes true for both trailing flags, whatever the original
					// add used.
					DeleteRow(Convert.ToInt32(Action.Parameters[0]), true, true);
					break;
			}
		}
	}
}
