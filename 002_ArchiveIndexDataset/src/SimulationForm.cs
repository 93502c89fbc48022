// Data form of tblSimulation, the form of the Simulation controller.

namespace ArchiveIndexDataset
{
	public class SimulationForm : ArchiveDataForm<SimulationData>
	{
		public SimulationForm() : base(true) { }

		public SimulationData objSimulationData
		{
			get { return DataSet; }
		}
	}
}
