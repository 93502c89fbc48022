// J: a project-table form loads from and saves to the project input DB (the stand-level creator's path).
using NUnit.Framework;

namespace GeneratedDataset.Tests
{
	[TestFixture]
	public class ProjectTableFormTests : InputDbFixture
	{
		[Test]
		public void AdminBoundaryRowIsSavedUpdatedAndDeletedInTheProjectDb()
		{
			// The 99 passed in is overwritten: in a fresh copy the first admin boundary gets ID 1.
			short id = 99;
			Assert.IsTrue(AdminBoundaryForm.AddRow(ref id, "Ontario", 35));
			Assert.AreEqual(1, id);
			Assert.IsTrue(AdminBoundaryForm.UpdateRow(id, "Quebec", 24));

			// Disposing before the lookup means the updated name and default ID are read back
			// through a new form.
			AdminBoundaryForm.DisposeFrm();
			AdminBoundaryData.tblAdminBoundaryRow row = AdminBoundaryForm.Table.FindByAdminBoundaryID(id);
			Assert.AreEqual("Quebec", row.AdminBoundaryName);
			Assert.AreEqual(24, row.DefaultAdminBoundaryID);

			Assert.IsTrue(AdminBoundaryForm.DeleteRow(id));
			AdminBoundaryForm.DisposeFrm();
			Assert.IsNull(AdminBoundaryForm.Table.FindByAdminBoundaryID(id));
		}

		[Test]
		public void AgeClassesAddedWithoutUpdateAreSavedByTheNextUpdate()
		{
			// Both rows are only staged here; the count of 2 shows they are in the table before
			// UpdateDataSet saves them.
			Assert.IsTrue(AgeClassForm.AddRowWithoutUpdate(1, 0, 0, "Age class 0", 0, 0));
			Assert.IsTrue(AgeClassForm.AddRowWithoutUpdate(2, 1, 20, "Age class 1", 1, 20));
			Assert.AreEqual(2, AgeClassForm.Table.Rows.Count);
			AgeClassForm.GetInstance.UpdateDataSet();

			// After reloading, age class 2 ends at 20, which is also the column's largest
			// EndingAge (0 and 20).
			AgeClassForm.DisposeFrm();
			Assert.AreEqual(20, AgeClassForm.Table.FindByAgeClassID(2).EndingAge);
			Assert.AreEqual(20, Utilities.GetColumnMaxValue(AgeClassForm.Table, "EndingAge"));
		}

		[Test]
		public void TemplateDefaultRowsLoadIntoTheTypedTables()
		{
			// ID -1 rows come with the template, so they can be found and updated without being
			// added first.
			Assert.IsNotNull(GCForm.Table.FindByGCID(-1));
			Assert.IsTrue(GCForm.UpdateRow(-1, "empty", -1, 1, false, 0));
			Assert.IsTrue(ClassifierSetsForm.UpdateRow(-1, true, "?"));
		}

		[Test]
		public void AddClassifierSetStoresOneValuePerClassifierAndReusesTheName()
		{
			short classifier = 0;
			ClassifiersForm.AddRow(ref classifier, "Stand", 1, 1, 1);
			// Value ID 1 is "?" and value ID 2 is "S1", so the stored value ID of 2 shows the set
			// was matched to "S1".
			ClassifierValuesForm.AddRow(classifier, 1, "?", "any");
			ClassifierValuesForm.AddRow(classifier, 2, "S1", "stand 1");

			int set = ClassifierSetsForm.AddClassifierSet("S1", false);
			// Called again with true, AddClassifierSet returns the ID of the existing set named
			// "S1".
			Assert.AreEqual(set, ClassifierSetsForm.AddClassifierSet("S1", true));
			ClassifierSetValueForm.DisposeFrm();
			Assert.AreEqual(2, ClassifierSetValueForm.Table.FindByClassifierIDClassifierSetID(classifier, set).ClassifierValueID);
			// A name that no set has gives Utilities.UN_DEFINED.
			Assert.AreEqual(Utilities.UN_DEFINED, ClassifierSetsForm.GetClassiferSetID("S2"));
		}

		[Test]
		public void DuplicateKeyIsRejectedAndLeavesNoPendingRow()
		{
			Assert.IsTrue(InventoryGroupLookupForm.AddRow(1, 5));
			// The second add of key (1, 5) fails, and GetChanges being null shows the rejected row
			// was not left pending.
			Assert.IsFalse(InventoryGroupLookupForm.AddRow(1, 5));
			Assert.IsNull(InventoryGroupLookupForm.Table.GetChanges());
			Assert.AreEqual(1, InventoryGroupLookupForm.Table.Rows.Count);
		}

		[Test]
		public void StemwoodDefaultsAreReadFromTheArchiveIndex()
		{
			BioTotalStemwoodSpeciesTypeDefaultForm.DisposeFrm();
			// This form's data source is the archive index database, not the project copy.
			StringAssert.Contains("ArchiveIndex", BioTotalStemwoodSpeciesTypeDefaultForm.Connection.DataSource);
			Assert.IsNotNull(BioTotalStemwoodSpeciesTypeDefaultForm.Table.Columns["high_foliage_prop"]);
		}

		[Test]
		public void AssociationMovesToAnotherMatrix()
		{
			// The association is added under DMID 3 (first argument), and UpdateAssociationDMID
			// then moves it from 3 to the new DMID 4.
			Assert.IsTrue(DMAssociationForm.AddRow(3, 1, 1, 1, "fire", "fire", true, false));
			Assert.IsTrue(DMAssociationForm.UpdateAssociationDMID(4, 3, 1, 1, 1, "fire", "fire", true, false));

			DMAssociationForm.DisposeFrm();
			// The key order is distribution type, DMID, scenario, so (1, 3, 1) is the old key and
			// (1, 4, 1) the new one.
			Assert.IsNull(DMAssociationForm.Table.FindByDistTypeIDDMIDSPUGroupDMScenarioID(1, 3, 1));
			Assert.IsNotNull(DMAssociationForm.Table.FindByDistTypeIDDMIDSPUGroupDMScenarioID(1, 4, 1));
		}

		[Test]
		public void InventoryIsSpatialOnlyWithPolygonIds()
		{
			int id = 0;
			// The sixth argument is -1 in the first row and 7 in the second, and only after the
			// second does IsSpatial return true.
			InventoryForm.AddRow(ref id, 1, 1, 10, 1.5f, -1, 0, 0);
			Assert.IsFalse(InventoryForm.IsSpatial());
			InventoryForm.AddRow(ref id, 1, 1, 10, 1.5f, 7, 0, 0);
			Assert.IsTrue(InventoryForm.IsSpatial());
		}
	}
}
