// J: the stand-level creator's undo: what the wrappers added is taken back by UndoBuffer.UndoAllActions.
using NUnit.Framework;
using GeneratedDataset.Tests;

namespace GeneratedDataSetWrapper.Tests
{
	[TestFixture]
	public class UndoTests : InputDbFixture
	{
		[Test]
		public void UndoAllActionsRemovesTheRowsTheWrappersAdded()
		{
			UndoBuffer buffer = new UndoBuffer();
			// The buffer is pushed before any wrapper call so that the three adds below are
			// recorded in it and can be taken back by UndoAllActions.
			UndoBufferStack.Stack.PushUndoBuffer(buffer);
			// Each ID starts at 0 and is passed by ref, so AddRow replaces it with the key given
			// to the new row, which the lookups below then search for.
			short boundary = 0, classifier = 0;
			int gc = 0;
			Assert.IsTrue(AdminBoundaryForm.AddRow(ref boundary, "Ontario", 35));
			Assert.IsTrue(ClassifiersForm.AddRow(ref classifier, "Stand", 1, 1, 1));
			Assert.IsTrue(GCForm.AddRow(ref gc, "curve", -1, 1, true, 100));

			buffer.UndoAllActions();

			// Each form is disposed before its table is read, so the lookups go through a newly
			// made form instead of the one the adds went through.
			GeneratedDataset.AdminBoundaryForm.DisposeFrm();
			GeneratedDataset.ClassifiersForm.DisposeFrm();
			GeneratedDataset.GCForm.DisposeFrm();
			Assert.IsNull(GeneratedDataset.AdminBoundaryForm.Table.FindByAdminBoundaryID(boundary));
			Assert.IsNull(GeneratedDataset.ClassifiersForm.Table.FindByClassifierID(classifier));
			Assert.IsNull(GeneratedDataset.GCForm.Table.FindByGCID(gc));
			// GCID -1 is a row the template ships with, so undo must leave rows that existed
			// before the buffer was pushed.
			Assert.IsNotNull(GeneratedDataset.GCForm.Table.FindByGCID(-1));
		}

		[Test]
		public void UndoOfAnUpdateRestoresTheRunLengthAndOfAFailedAddKeepsTheRowThatWasThere()
		{
			UndoBuffer buffer = new UndoBuffer();
			UndoBufferStack.Stack.PushUndoBuffer(buffer);
			int runID = 0;
			// The run and the lookup row are added through the dataset forms directly, not the
			// wrappers, so they stay after the undo and only the wrapper calls below are reversed.
			Assert.IsTrue(GeneratedDataset.RunTableForm.AddRow(ref runID, 150, "Run", "run", 1, 1, 1, 1, 1, 1, 1, 1, 1, 42, true, true, true));
			Assert.IsTrue(GeneratedDataset.StandInitHistoricGCLookupForm.AddRow(1, 1, 1, 1));
			// The run length is changed from 150 to 20 through the wrapper, and the assert below
			// expects the undo to bring 150 back.
			Assert.IsTrue(RunTableDetailsForm.UpdateRow(runID, 20, false, true, true, true, 5, true, 1, 0, 0, 0));
			// Key (1, 1) is already taken by the row added above, so this add fails, and undoing
			// it must not remove that earlier row.
			Assert.IsFalse(StandInitHistoricGCLookupForm.AddRow(1, 1, 2, 2));

			buffer.UndoAllActions();

			GeneratedDataset.RunTableDetailsForm.DisposeFrm();
			GeneratedDataset.StandInitHistoricGCLookupForm.DisposeFrm();
			Assert.AreEqual(150, GeneratedDataset.RunTableDetailsForm.Table.FindByRunID(runID).RunLength);
			Assert.IsNotNull(GeneratedDataset.StandInitHistoricGCLookupForm.Table.FindByStandInitGCAssumptionIDInventoryGroupID(1, 1));
		}
	}
}
