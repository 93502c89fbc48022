namespace Scheduler
{
	/// <summary>Run status codes of a simulation stage, in the archive index status values.</summary>
	public enum RunStatusCode
	{
		Success = ScheduleItem.ScheduleStatus.Done,
		PreviouslyCompleted = ScheduleItem.ScheduleStatus.Done,
		Created = ScheduleItem.ScheduleStatus.QueuedForProcessing
	}
}
