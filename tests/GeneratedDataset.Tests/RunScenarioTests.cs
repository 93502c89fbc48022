// Run assumptions: the run table with its details and seed, scenario keys, lookups.
using NUnit.Framework;

namespace GeneratedDataset.Tests
{
	/// <summary>
	/// Drives the static form classes of the input DB through their add, update and delete calls,
	/// then reads their tables to check the rules behind run rows with their details and seed,
	/// scenario key allocation, the climate and growth lookups, and transition rule options. Setup
	/// and teardown both refresh every table, so no test sees rows another test left behind. Most
	/// tests call DisposeFrm or DoRefreshAll before asserting, so the checks apply to what remains
	/// after those calls rather than only to the rows just added.
	/// </summary>
	[TestFixture]
	public class RunScenarioTests : InputDbFixture
	{
		[SetUp]
		public void DisposeAll()
		{
			// Runs before each test, and again after it, so every test starts from the same
			// refreshed tables whatever the test before it did.
			RefreshAll.DoRefreshAll();
		}

		[TearDown]
		public void DisposeAllAfter()
		{
			RefreshAll.DoRefreshAll();
		}

		[Test]
		public void RunKeepsItsLengthAndSeedAndDeletesThemWithIt()
		{
			int runID = 0;
			// runID is passed by reference and overwritten with the key the table assigns: the
			// starting 0 is not kept, and an empty run table gives 1.
			Assert.IsTrue(RunTableForm.AddRow(ref runID, 150, "Run", "run", 1, 1, 1, 1, 1, 1, 1, 1, 1, 42, true, true, true));
			Assert.AreEqual(1, runID);

			// Name, RunLength and RandomSeed sit in three tables keyed by the same run ID, so each
			// one is checked after the refresh.
			RefreshAll.DoRefreshAll();
			Assert.AreEqual("Run", RunTableForm.Table.FindByRunID(runID).Name);
			Assert.AreEqual(150, RunTableDetailsForm.Table.FindByRunID(runID).RunLength);
			Assert.AreEqual(42, RandomSeedForm.Table.FindByCBMRunID(runID).RandomSeed);
			Assert.IsTrue(RunTableDetailsForm.UpdateRow(runID, 20, false, true, true, true, 5, true, 1, 0, 0, 0));

			// A single delete of the run is expected to take its details row and its seed row with
			// it, which the three null lookups check.
			Assert.IsTrue(RunTableForm.DeleteRow(runID, true, true));
			RefreshAll.DoRefreshAll();
			Assert.IsNull(RunTableForm.Table.FindByRunID(runID));
			Assert.IsNull(RunTableDetailsForm.Table.FindByRunID(runID));
			Assert.IsNull(RandomSeedForm.Table.FindByCBMRunID(runID));
		}

		[Test]
		public void ScenarioIdsComeFromTheTableAndMissingIdsAreRefused()
		{
			// Both IDs start at 7 to show that the value passed in is ignored: the next keys of
			// the table come back, 1 and then 2.
			short first = 7, second = 7;
			Assert.IsTrue(RunDMScenarioForm.AddRow(ref first, "DM", "dm", true, true));
			Assert.IsTrue(RunDMScenarioForm.AddRow(ref second, "DM 2", "dm", true, true));
			Assert.AreEqual(1, first);
			Assert.AreEqual(2, second);

			// ID 9 was never added, so update and delete each return false instead of throwing.
			Assert.IsFalse(RunDMScenarioForm.UpdateRow(9, "none", "none", true, true));
			Assert.IsFalse(RunDMScenarioForm.DeleteRow(9, true, true));
			Assert.IsTrue(RunDMScenarioForm.DeleteRow(first, true, true));
			// Only "DM 2" is left after the dispose, which shows that the delete of the first row
			// held.
			RunDMScenarioForm.DisposeFrm();
			Assert.AreEqual(1, RunDMScenarioForm.Table.Rows.Count);
			Assert.AreEqual("DM 2", RunDMScenarioForm.Table.FindByRunDMScenarioID(second).Name);
		}

		[Test]
		public void AnSpuHasOneClimateAssumptionPerRunClimateAssumption()
		{
			Assert.IsTrue(RunClimateScenarioLookupForm.AddRow(1, 3, 10));
			Assert.IsTrue(RunClimateScenarioLookupForm.AddRow(1, 3, 11));
			// The third value 10 already has a row under 1, so this add is refused, and GetChanges
			// returning null shows the refused add left nothing pending.
			Assert.IsFalse(RunClimateScenarioLookupForm.AddRow(1, 4, 10));
			Assert.IsNull(RunClimateScenarioLookupForm.Table.GetChanges());
			// Two rows carry 3, yet it comes back once: the result has one entry per distinct
			// value.
			Assert.AreEqual(new object[] { 3 }, RunClimateScenarioLookupForm.getSpuGroupClimateScenarioIDsByLookupRunClimate(1).ToArray());
		}

		[Test]
		public void GrowthLookupRowsAreRemovedByAssumptionOrBySpu()
		{
			RunGrowthScenarioLookupForm.AddRow(1, 2, 10);
			RunGrowthScenarioLookupForm.AddRow(1, 2, 11);
			RunGrowthScenarioLookupForm.AddRow(1, 3, 12);

			// Removes only the row ending in 12; the repeat returns false because that row is
			// already gone.
			Assert.IsTrue(RunGrowthScenarioLookupForm.deleteLookupRowBySpuid(1, 12));
			Assert.IsFalse(RunGrowthScenarioLookupForm.deleteLookupRowBySpuid(1, 12));
			// Removes both rows under 2 at once, which leaves the table empty after the dispose.
			Assert.IsTrue(RunGrowthScenarioLookupForm.DeleteLookupRow(1, 2));
			RunGrowthScenarioLookupForm.DisposeFrm();
			Assert.AreEqual(0, RunGrowthScenarioLookupForm.Table.Rows.Count);
		}

		[Test]
		public void TransitionRulesOfAnOptionAreNumberedPerOption()
		{
			int option = 0, other = 0;
			TransitionRuleOptionsForm.AddRow(ref option, "option", 1, 100, 1, 100);
			TransitionRuleOptionsForm.AddRow(ref other, "other", 1, 100, 1, 100);
			// Rule numbers count per option: other gets number 1, and option gets 1 and then 2,
			// even though other was given a rule first.
			Assert.IsTrue(TransitionRuleOptionsLookupForm.AddRowForMultipleOptionNumbers(other, -1, 1, 1.0, 0, -1));
			Assert.IsTrue(TransitionRuleOptionsLookupForm.AddRowForMultipleOptionNumbers(option, -1, 1, 0.5, 0, -1));
			Assert.IsTrue(TransitionRuleOptionsLookupForm.AddRowForMultipleOptionNumbers(option, -1, 1, 0.5, 0, -1));

			TransitionRuleOptionsLookupForm.DisposeFrm();
			Assert.IsNotNull(TransitionRuleOptionsLookupForm.Table.FindByOptionIDOptionNumber(other, 1));
			Assert.AreEqual(0.5, TransitionRuleOptionsLookupForm.Table.FindByOptionIDOptionNumber(option, 2).Proportion);
			Assert.IsTrue(SPUGroupTRScenarioLookupForm.AddRow(1, -1, option, 1, 100, 1, 100));
			// UpdateRowSpecial replaces the four age bounds, so the row is found under the new
			// bounds and still carries option.
			Assert.IsTrue(SPUGroupTRScenarioLookupForm.UpdateRowSpecial(1, -1, option, 10, 50, 20, 60));
			Assert.AreEqual(option, SPUGroupTRScenarioLookupForm.Table.FindBySPUGroupTRScenarioIDClassifierSetIDBeginSWAgeEndSWAgeBeginHWAgeEndHWAge(1, -1, 10, 50, 20, 60).OptionID);
		}
	}
}
