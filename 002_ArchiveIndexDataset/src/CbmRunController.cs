using System;
using System.Collections;
using System.Data;
using System.Diagnostics;
using System.Windows.Forms;


namespace ArchiveIndexDataset
{
	public class CbmRunController : Controller
	{
		// This class is derived from the Controller class
		// in a feeble effort to simplify and standardize the use of "Controllers".
		// It allows for easier creation of "Controllers",
		// providing shortcuts for common access to DataTables,
		// and Transaction creation.

		#region Private Data Members
		// there can be only one! instance of this, so only store on instance internally.
		static private Controller theController = null;
		#endregion

		#region Constructor, LoadDataSet, ResetDefaultConstraints
		// This is the constructor for the CBMRunController,
		// derived from the Controller class.
		// Most other Controllers will appear like this.
		internal CbmRunController(Form aForm) : base(aForm)
		{
		}

		public static void LoadDataSet()
		{
			theForm.LoadDataSet();
		}

		public override void LoadData()
		{
			LoadDataSet();
		}

		public static CBMRunData DataSet
		{
			get { return theForm.objCbmRunData; }
		}

		// This property is used to shortcut the following syntax:
		//           theForm.objDBInputData
		// to just:
		//           theForm
		private static CBMRunForm theForm
		{
			// Every static member reaches the form through the single shared instance, so
			// GetInstance must be able to create it before any of them are used.
			get { return (CBMRunForm) GetInstance.baseForm; }
		}

		// shortcut to this data type: xxxDataSet.tblxxxDataTable Data
		public static CBMRunData.tblCBMRunDataTable Table
		{
			get { return CbmRunController.DataSet.tblCBMRun; }
		}
		#endregion

		#region GetInstance() static
		// This property insures that only one object will
		// be instantiated by any other object.  If the object
		// does not yet exist, then it is initialized, but if
		// it already exists then this property just returns
		// the reference to that object.
		public static CbmRunController GetInstance
		{
			get { return (CbmRunController) Controller.GetInstance(ref theController, ControllerFactory.Id.CbmRun); }
		}


		protected override void SetConnection(ref System.Data.OleDb.OleDbConnection connection, Form baseForm)
		{
			CBMRunForm theForm = (CBMRunForm) baseForm;
			// Uses the form's own connection, so the controller's transactions run on the same
			// connection the form's data adapters use.
			connection = theForm.oleDbConnection1;
		}
		#endregion

		#region Main example
		// this shows an example of using this Controller.
		public static void Main()
		{
			Trace.WriteLine("count: ", Table.DefaultView.Count.ToString());
			theForm.ShowDialog();
		}
		#endregion

		#region Compatibility with legacy IndexViewerForm.cs
		public static void getProjectNonEditableRuns(int projectId, ref ArrayList runs)
		{
			// The caller's list is emptied first, so it ends up holding only this project's
			// matching runs and none of its earlier contents.
			runs.Clear();
			DataRowCollection rows = CbmRunController.Table.Rows;
			int status = -1;
			int inputDbId = -1;
			int runId = -1;
			foreach (CBMRunData.tblCBMRunRow row in rows)
			{
				inputDbId = row.InputDBID;
				status = row.Status;
				runId = row.CBMRunID;
				if (inputDbId == projectId)
				{
					// Only runs of this project with status 0, 1 or 4 are collected; every other
					// status is passed over.
					if (status == 0 || status == 1 || status == 4)
					{
						if (!runs.Contains(runId))
							runs.Add(new CompStatus(runId, status));
					}
				}
			}
		}
		#endregion

		#region AddRow, UpdateRow, DeleteRow,  ReCreateRows
		public static bool AddRow(ref int CBMRunID, string Name, string Description, string Author,
		                          int InputCBMRunID, int InputDBID, int Status, 
		                          int CBMVersionID, int ClientID, DateTime StartedAt, 
		                          DateTime CompletedAt)
		{
			// there are nulls that are not considered in the syntax below.

			bool returnValue = false;
			try
			{			
				//only line that differs when copying all these functions,
				CBMRunID = Utilities.GetNextIndex(Table);
				Table.AddtblCBMRunRow(CBMRunID, Author, CBMVersionID,
					ClientID, CompletedAt, Description, InputCBMRunID,
					InputDBID, Name, StartedAt, Status);

				// The new row exists only in memory until this saves it; a false result or an
				// exception means it may not have reached the database.
				returnValue = Utilities.WrapDelegateInTransaction( new Utilities.DelegateTransaction ( theForm.UpdateDataSet ), true);
			}
			catch(Exception exception)
			{
				Utilities.ReportError(exception);
				// Rolls back every pending change in the whole dataset, not only the new row, so
				// nothing left over from the failed add is saved later.
				DataSet.RejectChanges();
				Trace.WriteLine(exception.ToString());
			}
			return returnValue;
		}


		// only do this if the row is editable.
		// 1) this can be accomplished by first checking the status on the row.
		//      if status == NoStatusSet || status == StartRun || status == IdleRun || status == AbortWithChanges
		public static bool UpdateRow(int CBMRunID, string Name, string Description, string Author,
		                             int InputCBMRunID, int InputDBID, int Status, 
		                             int CBMVersionID, int ClientID, DateTime StartedAt, 
		                             DateTime CompletedAt)
		{
			// there are nulls that are not considered in the syntax below.

			bool returnValue = false;
			try
			{			
				CBMRunData.tblCBMRunRow row = Table.FindByCBMRunID(CBMRunID);
				// An unknown id changes nothing and returns false, the same as a failed save.
				if (row != null)
				{			
					//only line that differs when copying all these functions,			
					row.ClientID = ClientID;
					row.InputCBMRunID = InputCBMRunID;
					row.InputDBID = InputDBID;
					row.Name = Name;
					row.Description = Description;
					row.Author = Author;
					row.StartedAt = StartedAt;
					row.CompletedAt = CompletedAt;
					row.Status = Status;
					row.CBMVersionID = CBMVersionID;
					
					// All fields are assigned before this single save, so the row is written as
					// one change inside one transaction.
					returnValue = Utilities.WrapDelegateInTransaction( new Utilities.DelegateTransaction ( theForm.UpdateDataSet ), true);
				}
			}
			catch(Exception exception)
			{
				Utilities.ReportError(exception);
				// Puts the row back to its last saved values so the table does not keep
				// half-applied edits.
				DataSet.RejectChanges();
				Trace.WriteLine(exception.ToString());
			}
			return returnValue;
		}


		// only do this if the row is editable.
		// 1) this can be accomplished by first checking the status on the row.
		//      if status == NoStatusSet || status == StartRun || status == IdleRun || status == AbortWithChanges
		public static bool DeleteRow(int CBMRunID)
		{
			// there are nulls that are not considered in the syntax below.

			bool returnValue = false;
			try
			{			
				CBMRunData.tblCBMRunRow row = Table.FindByCBMRunID(CBMRunID);
				if (row != null)
				{
					// This only marks the row as deleted; it stays in the table until the save
					// removes it from the database.
					row.Delete();
					// below writes the information out to the database.
					returnValue = Utilities.WrapDelegateInTransaction( new Utilities.DelegateTransaction ( theForm.UpdateDataSet ), true);
				}
			}
			catch(Exception exception)
			{
				Utilities.ReportError(exception);
				// Undoes the pending delete so the row is visible again if the save fails.
				Table.RejectChanges();
				Trace.WriteLine(exception.ToString());
			}
			return returnValue;
		}

		#endregion
		#region UpdateDataSet
		public static void UpdateDataSet()
		{
			theForm.UpdateDataSet();
		}
		#endregion
	}
}
