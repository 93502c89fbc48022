/*
 * Wraps the generated random seed table: a successful add queues an undo item with run ID, seed
 * and in-use flag, and undo deletes the row by the run ID stored first.
 */
using System;

namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for RandomSeedForm.
	/// </summary>
	public class RandomSeedForm : GeneratedDataset.RandomSeedForm
	{
		public static bool AddRow(int RunId, int randSeed, bool beingUsed)
		{
			bool retVal = GeneratedDataset.RandomSeedForm.AddRow(RunId, randSeed, beingUsed);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.RandomSeedForm, ActionType.AddRow, new object[]{RunId, randSeed, beingUsed}));

			return retVal;
		}

		public static void UndoAction(UndoAction Action)
		{
			switch(Action.Actiontype)
			{
				case ActionType.AddRow:
					// The run ID is an int, so ToInt32 unboxes it unchanged.
					GeneratedDataset.RandomSeedForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]), true, true);
					break;
			}
		}
	}
}
