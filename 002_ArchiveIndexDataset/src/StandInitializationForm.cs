// Data form of tblStandInitialization, the form of the StandInit controller.

namespace ArchiveIndexDataset
{
	public class StandInitializationForm : ArchiveDataForm<StandInitializationData>
	{
		public StandInitializationForm() : base(true) { }

		public StandInitializationData objStandInitializationData
		{
			get { return DataSet; }
		}
	}
}
