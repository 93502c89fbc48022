// Saved queries of the input DB read through their forms (the events list and chart, the wizard review, SVO counts, the inventory crosstab).
using System.Data;
using System.Data.OleDb;
using NUnit.Framework;

namespace GeneratedDataset.Tests
{
	[TestFixture]
	public class DisturbanceViewTests : InputDbFixture
	{
		/// <summary>
		/// This is filled by ref in the set-up and used as the group of every event that AddEvent
		/// creates.
		/// </summary>
		short group;

		/// <summary>
		/// NUnit runs the base fixture's set-up first, so the refresh and these adds work on the
		/// fresh copy of the template.
		/// </summary>
		[SetUp]
		public void AddDisturbanceGroup()
		{
			RefreshAll.DoRefreshAll();
			short distType = 0, spuGroup = 0;
			DisturbanceTypeForm.AddRow(ref distType, "Fire", true, "fire", 1, true, false, 0, false, true, true);
			SPUGroupForm.AddRow(ref spuGroup, "Boreal", true, true);
			DisturbanceGroupScenarioForm.AddRow(ref group, "Fires", "fires", 0, spuGroup, 1, distType, 1, 0, false, -1, 1, true, true);
		}

		/// <summary>
		/// NUnit runs this before the base tear-down, so the forms are refreshed before the
		/// transaction is rolled back and the copy is deleted.
		/// </summary>
		[TearDown]
		public void DisposeAll()
		{
			RefreshAll.DoRefreshAll();
		}

		/// <summary>
		/// The time step is passed twice, and the group, dates and factors are fixed, so each test
		/// changes only area, step, format and transition option.
		/// </summary>
		private int AddEvent(double area, short timeStep, short distFormat, int optionID)
		{
			return DisturbanceEventForm.AddRow(group, area, timeStep, timeStep, -1, 1f, 1, distFormat, 5f, 0.5f, -1, 1, optionID, false);
		}

		/// <summary>
		/// The connection is opened only for this one statement and then closed again, so the forms
		/// that run later read the updated rows.
		/// </summary>
		private static void Execute(string sql)
		{
			OleDbCommand command = new OleDbCommand(sql, Utilities.InputDbConnection);
			Utilities.EnsureConnectionIsOpen();
			command.ExecuteNonQuery();
			Utilities.EnsureConnectionIsClosed();
		}

		[Test]
		public void EventSummaryNamesTheAssumptionTypeLocationAndForestType()
		{
			AddEvent(100, 1, 1, 0);
			AddEvent(40, 2, 1, 0);
			AddEvent(60, 2, 2, 0);

			// Three events were added, one row each, and time step 1 matches only the first, with
			// area 100.
			Assert.AreEqual(3, QryDisturbanceEventsEditorSummaryForm.Table.Rows.Count);
			DataRow row = QryDisturbanceEventsEditorSummaryForm.Table.Select("[Time Step] = 1")[0];
			Assert.AreEqual(100.0, row["Area to Disturb"]);
			Assert.AreEqual("Fires", row["Disturbance Group Assumption"]);
			Assert.AreEqual("Fire", row["Disturbance Type Name"]);
			Assert.AreEqual("Boreal", row["Location"]);
			Assert.AreEqual("?", row["Forest Type"]);

			// Time step 2 has two events, so the sum is 40 + 60 = 100.
			Assert.AreEqual(100.0, QrySumOfAreaToDisturbByGroupForm.Table.Select("TimeStepStart = 2")[0]["SumOfDistArea"]);
			Assert.AreEqual(1, QryDisturbanceEventsEditorSummaryMerchCForm.GetInstance.DataSet.qryDisturbanceEventsEditorSummaryMerchC.Rows.Count);
		}

		[Test]
		public void ReviewOfEventsNamesTheTargetForestTypeOfTheirTransition()
		{
			int option = 0;
			// A transition option is created and given one lookup row, and the event then refers
			// to it, so the review query can join the event to its transition.
			TransitionRuleOptionsForm.AddRow(ref option, "regrowth", 1, 100, 1, 100);
			TransitionRuleOptionsLookupForm.AddRow(option, 1, -1, 1, 1.0, 0, -1);
			AddEvent(10, 3, 1, option);

			QryDistEventsAndTransitionsSummaryData.qryDistEventsAndTransitionsSummaryRow row = QryDistEventsAndTransitionsSummaryForm.Table[0];
			Assert.AreEqual(3, row.TimeStep);
			Assert.AreEqual("Fire", row.Disturbance_Type);
			Assert.AreEqual("?", row.TO);
		}

		[Test]
		public void SvoCountsSplitTheInventoryByItsNonForestFlag()
		{
			int first = 0, second = 0, third = 0;
			// Three inventory rows are added and then split by IsNonForest: 0 for the first two
			// and -1 (true in Access) for the third.
			InventoryForm.AddRow(ref first, 1, -1, 10, 1f, -1, 0, 0);
			InventoryForm.AddRow(ref second, 1, -1, 20, 1f, -1, 0, 0);
			InventoryForm.AddRow(ref third, 1, -1, 0, 1f, -1, 0, 0);
			Execute("UPDATE tblInventory SET IsNonForest = 0 WHERE InventoryID <> " + third);
			Execute("UPDATE tblInventory SET IsNonForest = -1 WHERE InventoryID = " + third);

			// The forest count is 2 and the non-forest count is 1, matching the two updates above.
			Assert.AreEqual(2, (int)QryCountOfForestSVOsForm.Table.Rows[0][0]);
			Assert.AreEqual(1, (int)QryCountOfNonForestSVOsForm.Table.Rows[0][0]);
		}

		[Test]
		public void ClassifierSetCrosstabHasOneColumnPerClassifier()
		{
			short stand = 0, species = 0;
			// Two classifiers, each with one value, let a set named "S1,Pine" hold one value for
			// each.
			ClassifiersForm.AddRow(ref stand, "Stand", 1, 1, 1);
			ClassifiersForm.AddRow(ref species, "Species", 2, 2, 2);
			ClassifierValuesForm.AddRow(stand, 1, "S1", "stand 1");
			ClassifierValuesForm.AddRow(species, 1, "Pine", "pine");
			int set = ClassifierSetsForm.AddClassifierSet("S1,Pine", false);

			DataTable crosstab = new DataTable();
			new OleDbDataAdapter("SELECT * FROM qryCSet_CrossTab", Utilities.InputDbConnection).Fill(crosstab);
			DataRow row = crosstab.Select("ClassifierSetIDCroseTab = " + set)[0];
			// The crosstab has three columns: the set ID plus one per classifier, and each
			// classifier column is named by its ID as text.
			Assert.AreEqual(3, crosstab.Columns.Count);
			Assert.AreEqual("S1", row[stand.ToString()]);
			Assert.AreEqual("Pine", row[species.ToString()]);
		}
	}
}
