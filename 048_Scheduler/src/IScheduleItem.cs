using System;

namespace Scheduler
{
	/// <summary>
	/// Interface to be used by the ScheduleItem objects. Since all ModelRunn objects
	/// must be run sequentially, this interface is used to return a common object type.
	/// </summary>
	public interface IScheduleItem
	{
		/// <summary>
		/// Runs the schedule item.
		/// </summary>
		/// <param name="archiveIndexSimulationId"><see cref="ArchiveIndexSimulation" /></param>
		/// <returns>Project results path/filename</returns>
		string Run(int archiveIndexSimulationId);
		/// <summary>
		/// Stages may change this during a run, so callers should read it again after Run rather
		/// than keep an earlier value.
		/// </summary>
		string WorkingDirectory { get; set; }
		int Id { get; }
		string Name  { get; }
		string Description { get; set; }
		string Author { get; }
		int Status { get; set; } 
		DateTime StartedAt { get; set; }
		DateTime CompletedAt { get; set; }
	}
}
