using System;
using System.Diagnostics;
using System.IO;
using System.Text;
using ArchiveIndexDataset;
using Global;
using Logger;
using LogIcons = Logger.EnumModule.LogIcons;

namespace Scheduler
{
	/// <summary>
	/// The ScheduleItem is used to hold all schedule item information,
	/// but is typically only used for strategies and writers. The subclasses
	/// should provide specific "Run" functionality, though. This base class
	/// doesn't do a whole lot, but it is useful to group together these two
	/// classes
	/// </summary>
	public abstract class ScheduleItem : IScheduleItem
	{
		private string workingDirectory;
		protected int rowId;

		#region Enums

		/// <summary>
		/// InvalidIndex and InvalidRowId share the value -1. DummyIndex (-999) is the sentinel
		/// Alert uses to mean "no id".
		/// </summary>
		public enum ScheduleId    { DummyIndex   = -999, InvalidIndex = -1,   InvalidRowId = -1, FirstValidRowId = 0,
			                        FirstValidColumnId = 0,
			                        FirstValidSimulationId = 1   }                                    // ids and indexes
		public enum TimeSpan  { OneMillisecond = 1, OneSecond = 1000, TenSeconds = 10000,
			                             OneMinute = 60000,  TenMinutes = 600000, TwentyMinutes = 1200000,
			                             ThirtyMinutes = 1800000    }                                      // amounts of time in msec
		public enum ScheduleStatus  { InvalidStatus = -1,
									  Done = 0, InProgress = 1, QueuedForProcessing = 2,
			                          InvalidScheduleItem = 3, CompletedWithWarnings = 4, AllSpusProcessed = 5,
                                      IsArchived = 6, IsInCombinedArchive = 7, Queued = QueuedForProcessing }                        // schedule and simulation status codes
		#endregion
		#region Operations

		protected abstract void RejectChanges();

		protected abstract void UpdateTransactional();

		/// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="workingDirectory">scheduled item working directory</param>
		public ScheduleItem(string workingDirectory)
		{
			try
			{
				if ( !Directory.Exists(workingDirectory) )
				{
					Directory.CreateDirectory(workingDirectory);
				}
				WorkingDirectory = workingDirectory;
			}
			catch ( Exception e )
			{
				Trace.WriteLine(e.ToString());
				throw e;
			}
		}

        public static void CollectGarbage()
        {
            GC.Collect();
            GC.WaitForPendingFinalizers();
        }

		protected void SetRunInProgress(bool isStarting)
		{
			// One timestamp is used for both the status and the time it records.
			DateTime timeMarker = new DateTime();
			timeMarker = DateTime.Now;

			if ( isStarting )
			{
				StartedAt = timeMarker;
				Status    = (int) ScheduleStatus.InProgress;
			}
			else
			{
				CompletedAt = timeMarker;
				Status      = (int) ScheduleStatus.Done;
			}
			TraceState();
			OnDataSetNeedsUpdate(new EventArgs());
		}

		/// <summary>
		/// Use this operation to verify that the row is ready to process.
		/// </summary>
		public virtual bool IsValid
		{
			get
			{
				// Any status other than InvalidScheduleItem counts as valid, including Done and
				// InProgress.
				bool isValid = Status != (int) ScheduleStatus.InvalidScheduleItem;
				return isValid;
			}
		}

		public void SetInvalid(string errorMessage)
		{
			// Pending edits are rejected before the invalid status is written, so only this status
			// and the description change reach the update.
			RejectChanges();
			Status = (int) ScheduleStatus.InvalidScheduleItem;
			// The new error is prepended, so the newest message comes first.
			Description = errorMessage + ". " + Description;
			OnDataSetNeedsUpdate(new EventArgs());
		}

		public void SetCompletedWithWarnings()
		{
			Status = (int) ScheduleStatus.CompletedWithWarnings;
			OnDataSetNeedsUpdate(new EventArgs());
		}

        protected void RequeueScheduleItem(bool requeueCompletedItems, bool doUpdate)
        {
            // Done items are left alone unless explicitly requeued. CompletedWithWarnings and
            // every other status are always requeued.
            if (!requeueCompletedItems && Status == (int)ScheduleStatus.Done)
            {
                return;
            }
            Status = (int)ScheduleStatus.QueuedForProcessing;
            // DateTime ticks of 0 mark "not started" and "not completed".
            StartedAt = new DateTime(0);
            CompletedAt = new DateTime(0);
            TraceState();
            if (doUpdate)
            {
                UpdateDataSet();
            }
        }

		/// <param name="itemName">item name</param>
        protected void LogStatus(bool isStarting, string itemName)
        {
			StringBuilder builder = new StringBuilder();
			if ( isStarting )
			{
				builder.Append("Started ");
			}
			else
			{
				builder.Append("Finished ");
			}
            builder.AppendFormat("{0:F} id: {1:G} ({2:F})", itemName, Id, Name);
			Log.WriteLine(builder.ToString(), LogIcons.Info);
		}

		public virtual void ResetRunStatus(bool doUpdate)
		{
		}

		#endregion
		#region accessors and mutators

		public virtual string WorkingDirectory
		{
			get { return workingDirectory; }
			set { workingDirectory = value; }
		}

		public virtual int Id
		{
			get { return CurrentRow.Id; }
		}

		public virtual string Name
		{
			get { return CurrentRow.Name; }
		}

		public virtual string Description
		{
			get { return CurrentRow.Description; }
			set { EditableRow.Description = value; }
		}

		public virtual string Author
		{
			get { return CurrentRow.Author; }
		}

		public virtual int Status
		{
			get { return CurrentRow.Status; }
			set { EditableRow.Status = value; }
		}

		public virtual DateTime StartedAt
		{
			get
			{
				return CurrentRow.StartedAt;
			}
			set
			{
				EditableRow.StartedAt = value;
			}
		}

		public virtual DateTime CompletedAt
		{
			get
			{
				return CurrentRow.CompletedAt;
			}
			set
			{
				EditableRow.CompletedAt = value;
			}
		}

		public virtual bool InProgress
		{
			get
			{
				return ( Status == (int) ScheduleStatus.InProgress );
			}
		}

		#endregion
		#region events
		public virtual void TraceState()
		{
		}

		public event DataSetNeedsUpdateEventHandler DataSetNeedsUpdate;

		public event DataSetNeedsReloadEventHandler DataSetNeedsReload;

		public virtual void OnDataSetNeedsUpdate(EventArgs e)
		{
			if ( DataSetNeedsUpdate != null )
			{
				DataSetNeedsUpdate(this, e);
			}
		}

		private void WaitForLockAndUpdate()
		{
			Utilities.WrapDelegateInTransaction(new Utilities.DelegateTransaction(UpdateTransactional), true);
		}

		public void UpdateDataSet()
		{
			// The archive index update lock is taken first, then the transaction; this order must
			// hold wherever both are used.
			Utilities.WaitForUpdateLockOnArchiveIndex(WaitForLockAndUpdate);
		}

		public virtual void OnDataSetNeedsReload(EventArgs e)
		{
			if ( DataSetNeedsReload != null )
			{
				DataSetNeedsReload(this, e);
			}
		}

		#endregion

		#region Alert and exit handling

		public static void ThrowException(Exception exception, string scheduleItemName)
		{
			ThrowException(exception, scheduleItemName, null);
		}

		public static void ThrowException(Exception exception, string scheduleItemName, object valueToFormat)
		{
			string exceptionMessage = Alert(exception.Message, scheduleItemName, valueToFormat);
			throw new ApplicationException(exceptionMessage, exception);
		}

		public static void ThrowException(Exception exception, int simulationId, string scheduleItemName, object valueToFormat)
		{
			string exceptionMessage = Alert(exception.Message, simulationId, scheduleItemName, valueToFormat);
			throw new ApplicationException(exceptionMessage, exception);
		}

		public static void ReportStatus(Exception exception, int simulationId, string scheduleItemName, object valueToFormat)
		{
			string exceptionMessage = Alert(exception.Message, simulationId, scheduleItemName, valueToFormat);
			Log.WriteLine(exceptionMessage, LogIcons.Warning);
		}

		public static void ReportStatus(Exception exception)
		{
			ReportStatus(exception, "", null);
		}

		public static void ReportStatus(Exception exception, string scheduleItemName, object valueToFormat)
		{
			string exceptionMessage = Alert(exception.Message, scheduleItemName, valueToFormat);
			Log.WriteLine(exceptionMessage, LogIcons.Warning);
		}

		#endregion
		#region Properties

		private class DummyRow : IScheduleItem
		{

			public string   Run(int archiveIndexSimulationId)  {return null;}

			public string   WorkingDirectory                   {get {return null;}    set{}}

			public int      Id                                 {get {return 0;}}
			public string   Name                               {get {return null;}}
			public string   Description                        {get {return null;}    set{}}
			public string   Author                             {get {return null;}}
			public int      Status                             {get {return 0;}       set{}}
			public DateTime StartedAt                          {get {return new DateTime(0);} set{}}
			public DateTime CompletedAt                        {get {return new DateTime(0);} set{}}
		}

		/// <summary>
		/// Each access returns a new DummyRow, so values set through EditableRow are discarded.
		/// Reads always give 0, null or tick 0.
		/// </summary>
		private IScheduleItem CurrentRow
		{
			get { return new DummyRow(); }
		}

		private IScheduleItem EditableRow
		{
			get { return new DummyRow(); }
		}

		private IScheduleItem ReadOnlyRow
		{
			get { return new DummyRow(); }
		}

		public virtual void CleanUp(bool exceptionOccurred, bool itemValid)
		{
			RejectChanges();
			// Only a valid item that hit an exception is requeued, and a Done item stays done
			// because requeueCompletedItems is false.
			if ( exceptionOccurred && ( itemValid ) )
			{
				RequeueScheduleItem(false, true);
			}
			return;
		}

        public int RowId
        {
            get { return rowId; }
            set { rowId = value; }
        }
		#endregion

		public abstract string Run(int archiveIndexSimulationId);

		public static string Alert(string stringTableKey, string scheduleItemName, object valueToFormat)
		{
			return Alert(stringTableKey, (int) ScheduleId.DummyIndex, scheduleItemName, valueToFormat);
		}

		// valueToFormat supports the exception handling in CBM: a message can bubble up through
		// the boundaries, so we need to catch it and show it. This routine has existing calls that can be used to
		// to report statuses as well as catch exceptions. For exception catching we want to show the exception running
		// through it. It does so with the valueToFormat parameter.
		public static string Alert(string stringTableKey, int id, string scheduleItemName, object valueToFormat)
		{
			string message = StringUtilities.GetStringResource(stringTableKey);     // load the exception string from the string table
			// The format arguments are chosen by which of id, name and value are present. The
			// string resource must have matching placeholders, or String.Format throws a
			// FormatException.
			if ( valueToFormat != null )
			{
				// A null scheduleItemName throws here; callers must pass an empty string instead.
				if ( scheduleItemName.Length > 0 )
				{
					if ( id != (int) ScheduleId.DummyIndex )
					{
						message = String.Format(message, id, scheduleItemName, valueToFormat);  // if there is a param, insert it in place
					}
					else
					{
						message = String.Format(message, scheduleItemName, valueToFormat);  // if there is a param, insert it in place
					}
				}
				else
				{
					if ( id != (int) ScheduleId.DummyIndex )
					{
						message = String.Format(message, id, valueToFormat);  // if there is a param, insert it in place
					}
					else
					{
						message = String.Format(message, valueToFormat);  // if there is a param, insert it in place
					}
				}
			}
			else
			{
				// With no value and no id, the resource text is used unformatted, so literal
				// braces are left as they are.
				if ( scheduleItemName.Length > 0 )
				{
					if ( id != (int) ScheduleId.DummyIndex )
					{
						message = String.Format(message, id, scheduleItemName);  // if there is a param, insert it in place
					}
				}
				else
				{
					if ( id != (int) ScheduleId.DummyIndex )
					{
						message = String.Format(message, id);  // if there is a param, insert it in place
					}
				}
			}
			message += "\n\n";
			Trace.WriteLine(message);
			return message;
		}
	}
}
