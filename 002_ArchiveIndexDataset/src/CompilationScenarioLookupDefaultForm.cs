// Data form of tblCompilationScenarioLookupDefault.

namespace ArchiveIndexDataset
{
	public class CompilationScenarioLookupDefaultForm : ArchiveDefaultForm<CompilationScenarioLookupDefaultForm, CompilationScenarioLookupDefaultData>
	{
		protected CompilationScenarioLookupDefaultForm() { }

		/// <summary>
		/// Reading this table goes through GetInstance, so the first read creates the single form
		/// and loads its DataSet.
		/// </summary>
		public static CompilationScenarioLookupDefaultData.tblCompilationScenarioLookupDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblCompilationScenarioLookupDefault; }
		}
	}
}
