// Points the program's options at a fresh copy of the shipped project input DB template for each test.
using System.IO;
using NUnit.Framework;

namespace GeneratedDataset.Tests
{
	public abstract class InputDbFixture
	{
		protected string dbDir;

		[SetUp]
		public void CopyTemplate()
		{
			// The shared options give the template location, and the input DB path is then pointed
			// at this test's own copy.
			Global.Options options = Global.Options.getInstance("", true);
			string template = Path.Combine(options.InputDbTemplatePath, options.InputDbTemplateFileName);
			// A GUID in "N" form (32 hex digits) gives each test a folder of its own under the
			// temp path.
			dbDir = Path.Combine(Path.GetTempPath(), "gdtest" + System.Guid.NewGuid().ToString("N"));
			Directory.CreateDirectory(dbDir);
			File.Copy(template, Path.Combine(dbDir, "Project.mdb"));
			options.InputDbPath = dbDir;
			options.InputDbFileName = "Project.mdb";
			// Forms left from a previous test are disposed, so the next Table read is made against
			// the new copy.
			DisposeForms();
		}

		private static void DisposeForms()
		{
			AdminBoundaryForm.DisposeFrm();
			AgeClassForm.DisposeFrm();
			DMAssociationForm.DisposeFrm();
			GCForm.DisposeFrm();
			ClassifiersForm.DisposeFrm();
			ClassifierSetsForm.DisposeFrm();
			ClassifierSetValueForm.DisposeFrm();
			ClassifierValuesForm.DisposeFrm();
			InventoryForm.DisposeFrm();
			InventoryGroupLookupForm.DisposeFrm();
		}

		[TearDown]
		public void DropCopy()
		{
			// The transaction is rolled back and the forms are disposed before the folder holding
			// the copy is deleted.
			Utilities.RollbackTransaction();
			DisposeForms();
			Directory.Delete(dbDir, true);
		}
	}
}
