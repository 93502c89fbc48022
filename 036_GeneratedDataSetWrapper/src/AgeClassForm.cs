/*
 * Wraps the generated age-class table so that a successful add also queues an undo record in the
 * current undo buffer, and undoing that record deletes the row again by the ID it stored first.
 */
using System;
using System.Windows.Forms;
using System.Collections;
using System.Collections.Generic;

namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for AgeClassForm.
	/// </summary>
	public class AgeClassForm : GeneratedDataset.AgeClassForm
	{
		public static bool AddRowWithoutUpdate(short AgeClassID, short AgeClassNo, float AgeClassSize, string Description, int StartingAge, int EndingAge)
		{
			bool retVal = GeneratedDataset.AgeClassForm.AddRowWithoutUpdate(AgeClassID, AgeClassNo, AgeClassSize, Description, StartingAge, EndingAge);

      UndoBuffer undoBuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undoBuf.AddItem(new UndoAction(AffectedTable.AgeClassTemp, ActionType.AddRow, new object[]{AgeClassID, AgeClassNo, AgeClassSize, Description, StartingAge, EndingAge}));

			return retVal;
		}


		public static void UndoAction(UndoAction Action)
		{
		  switch(Action.Actiontype)
		  {
			case ActionType.AddRow:
			  // Parameters[0] holds the boxed short AgeClassID, so Convert.ToInt16 gets it back
			  // unchanged; other action types do nothing.
			  GeneratedDataset.AgeClassForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]));
			  break;
		  }
		}
	}
}
