// Stand initialization and simulation assumptions: non-forest pools, SVL rows, species, results paths.
using System.Data;
using System.Data.OleDb;
using NUnit.Framework;

namespace GeneratedDataset.Tests
{
	[TestFixture]
	public class StandInitTests : InputDbFixture
	{
		[SetUp]
		public void DisposeAll()
		{
			// Refreshing on both sides keeps rows from one test out of the next.
			RefreshAll.DoRefreshAll();
		}

		[TearDown]
		public void DisposeAllAfter()
		{
			RefreshAll.DoRefreshAll();
		}

		[Test]
		public void NonForestDefaultRowsAreSavedWithTheNextUpdateAndFoundByGroupThenAssumption()
		{
			short assumption = 0;
			Assert.IsTrue(StandInitNonForestScenarioForm.AddRow(ref assumption, "Grassland", "grass", true, true));
			// The default row is only a pending change (GetChanges is non-null) until
			// UpdateDataSet saves it; disposing the form first would lose it.
			Assert.IsTrue(StandInitNonForestLookupForm.AddDefaultRow(assumption, 4));
			Assert.IsNotNull(StandInitNonForestLookupForm.Table.GetChanges());
			StandInitNonForestLookupForm.GetInstance.UpdateDataSet();

			StandInitNonForestLookupForm.DisposeFrm();
			// The key runs inventory group first, then assumption. The defaults are zero pools and
			// isKF33 false.
			StandInitNonForestLookupData.tblStandInitNonForestLookupRow row = StandInitNonForestLookupForm.Table.FindByInventoryGroupIDStandInitNonForestAssumptionID(4, assumption);
			Assert.AreEqual(0f, row.VFSoilPoolC_AG);
			Assert.IsFalse(row.isKF33);
			// DeleteRow takes the group before the assumption, so the swapped arguments match no
			// row and return false, while the right order deletes it.
			Assert.IsFalse(StandInitNonForestLookupForm.DeleteRow(assumption, 4));
			Assert.IsTrue(StandInitNonForestLookupForm.DeleteRow(4, assumption));
		}

		[Test]
		public void NonForestSvoRowsWaitForTheUpdateAndJoinTheirSpeciesRows()
		{
			// The attribute row uses 7 as its first value, and both species rows refer to 7 in
			// their thirteenth argument, which is how the join links them.
			Assert.IsTrue(SVLAttributeForm.AddRowWithDelay(7, 1, 1, 2.5, 0, 0, 0, 13f, 1f, 1f, 1f, 1f, 1f, 1f, 1f, 1f, 1f, 1f, 1f, 1f, 1f, -1, 0, false, 1990, false, 0, 1));
			Assert.IsTrue(SVLBySpeciesTypeForm.AddRowWithDelay(0, 1f, 1f, 1f, -1, 1, 1f, 1, 1f, 1, 1, 1f, 7, 6f, 0));
			Assert.IsTrue(SVLBySpeciesTypeForm.AddRowWithDelay(0, 2f, 2f, 2f, -1, 1, 2f, 1, 2f, 2, 1, 2f, 7, 12f, 0));
			// Disposing the attribute form without an update drops its delayed row, so the table
			// is empty; only that form is disposed, so the species rows are still pending.
			SVLAttributeForm.DisposeFrm();
			Assert.AreEqual(0, SVLAttributeForm.Table.Rows.Count);

			Assert.IsTrue(SVLAttributeForm.AddRowWithDelay(7, 1, 1, 2.5, 0, 0, 0, 13f, 1f, 1f, 1f, 1f, 1f, 1f, 1f, 1f, 1f, 1f, 1f, 1f, 1f, -1, 0, false, 1990, false, 0, 1));
			// The attribute row is saved before its species rows. Afterwards the next free key is
			// 8, which shows key 7 was stored.
			SVLAttributeForm.GetInstance.UpdateDataSet();
			SVLBySpeciesTypeForm.GetInstance.UpdateDataSet();
			Assert.AreEqual(8, Utilities.GetNextIndex(SVLAttributeForm.Table));

			DataTable join = new DataTable();
			new OleDbDataAdapter("SELECT * FROM qrySVLAttributeBySpeciesTypeJoin WHERE [tblSVLAttributes.StandInitID] = 1", Utilities.InputDbConnection).Fill(join);
			Assert.AreEqual(2, join.Rows.Count);
			// The two species rows carry 6 and 12, so the joined TotalBiomassCarbon adds up to 18.
			Assert.AreEqual(18.0, System.Convert.ToDouble(join.Compute("Sum(TotalBiomassCarbon)", "")));
		}

		[Test]
		public void ResettingASimulationClearsItsResultsDatabase()
		{
			int simulation = 0, standInit = 0;
			Assert.IsTrue(StandInitializationForm.AddRow(ref standInit, "Stands", "stands", 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, true, true));
			Assert.IsTrue(SimulationAssumptionForm.AddRow(ref simulation, "Sim", "sim", standInit, 1, "results.mdb", "/tmp", 1, 1, true, true));
			// The update passes null for the results name and path that the add had set, and both
			// fields then read as null: updating with nulls clears them.
			Assert.IsTrue(SimulationAssumptionForm.UpdateRow(simulation, "Sim", "sim", standInit, 1, null, null, 1, 1, true, true));

			SimulationAssumptionForm.DisposeFrm();
			SimulationAssumptionData.tblSimulationRow row = SimulationAssumptionForm.SelectRow(simulation);
			Assert.IsTrue(row.IsResultsDBNameNull());
			Assert.IsTrue(row.IsResultsDBPathNull());
			// An ID that was never added gives null rather than an exception, and the ID that was
			// added matches exactly one row.
			Assert.IsNull(SimulationAssumptionForm.SelectRow(simulation + 1));
			Assert.AreEqual(1, SimulationAssumptionForm.Table.Select(SimulationAssumptionForm.SimulationIDColumnName + " = " + simulation).Length);
		}

		[Test]
		public void TemplateHoldsTheTwoWildcardSpeciesThatTheWizardRenames()
		{
			// The template already holds species types 1 and 2, with forest types 1 and 2.
			Assert.AreEqual(1, SpeciesTypeForm.Table.FindBySpeciesTypeID(1).ForestTypeID);
			Assert.AreEqual(2, SpeciesTypeForm.Table.FindBySpeciesTypeID(2).ForestTypeID);
			Assert.IsTrue(SpeciesTypeForm.UpdateRow(1, "Softwood wildcard", 1, 0, 0, 0));
			SpeciesTypeForm.DisposeFrm();
			Assert.AreEqual(1, SpeciesTypeForm.GetSpeciesTypeIDByName("Softwood wildcard"));
			// A name matching no species gives Utilities.UN_DEFINED, not an exception.
			Assert.AreEqual(Utilities.UN_DEFINED, SpeciesTypeForm.GetSpeciesTypeIDByName("Larch"));
		}

		[Test]
		public void SpuGroupsListTheirSpusAndTransitionAssumptionsAreFoundByDisturbanceType()
		{
			short spuGroup = 0;
			int spu = 0, tr = 0;
			SPUGroupForm.AddRow(ref spuGroup, "Group", true, true);
			SPUForm.AddRow(ref spu, 1, 30, 1, -1, true, true, true);
			Assert.IsTrue(SPUGroupLookupForm.AddRow(spuGroup, spu, true, true));
			// Adding the same group and SPU pair a second time is refused, so the group lists the
			// SPU once.
			Assert.IsFalse(SPUGroupLookupForm.AddRow(spuGroup, spu, true, true));
			Assert.AreEqual(new object[] { spu }, SPUGroupLookupForm.GetSpuIdsBySpuGrpId(spuGroup).ToArray());

			SPUGroupTRScenarioForm.AddRow(ref tr, "TR", "tr", 4, spuGroup, true, true);
			Assert.AreEqual(tr, SPUGroupTRScenarioForm.GetSPUGrpTRIDByDistType(4));
			// Only disturbance type 4 has a transition assumption, so type 5 gives UN_DEFINED.
			Assert.AreEqual(Utilities.UN_DEFINED, SPUGroupTRScenarioForm.GetSPUGrpTRIDByDistType(5));
		}
	}
}
