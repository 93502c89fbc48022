// Archive index simulation statuses, as stored in tblSimulation.Status.

namespace ArchiveIndexDataset
{
	public class Simulation
	{
		public enum SimulationStatus
		{
			Completed = Utilities.ScheduleStatus.Done,
			Running = Utilities.ScheduleStatus.InProgress,
			QueuedForRun = Utilities.ScheduleStatus.QueuedForProcessing
		}
	}
}
