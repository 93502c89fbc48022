using System;
using System.Collections;
using System.Windows.Forms;
using System.Data;
using System.Data.OleDb;
using System.Diagnostics;
using Global;

namespace ArchiveIndexDataset
{
	/// <summary>
	/// Summary description for StandInitController.
	/// </summary>
	public class StandInitController : Controller
	{
		/// <summary>
		/// Shared instance slot, passed by reference to Controller.GetInstance together with the
		/// StandInit factory id.
		/// </summary>
		static private Controller theController;

		// To prevent direct creation.
		internal StandInitController(Form aForm) : base(aForm) { }

		override public void LoadData()
		{
			LoadDataSet();
		}

		static public StandInitializationData DataSet
		{
			get { return theForm.objStandInitializationData; }
		}
		
		static public StandInitializationForm theForm
		{
			get { return (StandInitializationForm)GetInstance.baseForm; }
		}

		static public StandInitializationData.tblStandInitializationDataTable Table
		{
			get { return DataSet.tblStandInitialization; }
		}

		static public StandInitController GetInstance
		{
			get 
			{ 
				// The cast throws InvalidCastException if the slot holds a controller of another
				// type.
				return (StandInitController)Controller.GetInstance(
					ref theController,ControllerFactory.Id.StandInit); 
			}
		}

		override protected void SetConnection(
			ref OleDbConnection connection, System.Windows.Forms.Form baseForm)
		{
			StandInitializationForm aForm = (StandInitializationForm)baseForm;
			// Uses the form's own connection; the controller creates none.
			connection = aForm.oleDbConnection1;
		}

		/// <summary>
		/// Shows the form modally and blocks until it closes.
		/// </summary>
		static public void Main() { theForm.ShowDialog(); }
		
		/// <summary>
		/// Retrieves non-editable stand initializations for a particular InputDBId.
		/// </summary>
		/// <param name="projectId"></param>
		/// <param name="stands"></param>
		static public void getProjectNonEditableStanInits(
			int projectId, ref ArrayList stands)
		{
			// Cleared first, so the list holds only this call's results.
			stands.Clear();

			DataRowCollection rows = Table.Rows;
			int status = -1, inputdbId = -1, standInitID = -1;

			foreach(StandInitializationData.tblStandInitializationRow row in rows)
			{
				inputdbId = row.InputDBID;
				status= row.Status;
				standInitID = row.StandInitializationID;
				// Rows are matched on InputDBID. For example, with projectId 5, a row with
				// InputDBID 5 and a Completed status is added as CompStatus(id, status), while the
				// same row with any other status is skipped.
				if (inputdbId == projectId)
				{
					if(
						status == (int)CompStatus.Editable.Completed ||
						status == (int)CompStatus.Editable.Partial ||
						status == (int)CompStatus.Editable.Referenced )
					{
						if(!stands.Contains(standInitID))
							stands.Add(new CompStatus(standInitID,status));
					}
				}
			}
		}

		static public bool AddRow(ref int StandInitializationID, 
			string Name, string Description, string Author
			, int Status, DateTime StartedAt, DateTime CompletedAt
			, int ClientID, int InputDBID, int InputStandInitializationID
			, int MakelistVersionID)
		{
			bool success = false;
			try
			{
				// The new id is written to the ref parameter before the row is added, so the
				// caller still sees it even if the save later fails and the row is rejected.
				StandInitializationID = Utilities.GetNextIndex(Table);
				Table.AddtblStandInitializationRow(
					Author, CompletedAt, ClientID, Description, InputDBID, 
					InputStandInitializationID, MakelistVersionID, Name, 
					StandInitializationID, StartedAt, (int)Status);

				// withou clause need to load adapters to make sure includes 
				// new values from db schema.
				success = Utilities.WrapDelegateInTransaction(
					new Utilities.DelegateTransaction(theForm.UpdateDataSet), true);
			}
			catch (Exception exce)
			{
				Utilities.ReportError(exce);
				// RejectChanges works on the whole DataSet, so it drops every pending change, not
				// just this row.
				DataSet.RejectChanges();
				Trace.WriteLine(exce.ToString());
			}
			return success;
		}

		static public bool UpdateRow(int StandInitializationID, 
			string Name, string Description, string Author
			, int Status, DateTime StartedAt, DateTime CompletedAt
			, int ClientID, int InputDBID, int InputStandInitializationID
			, int MakelistVersionID)
		{
			bool success = false;
			try
			{
				// find row
				StandInitializationData.tblStandInitializationRow row 
					= Table.FindByStandInitializationID(StandInitializationID);

				// update row
				if (row != null)
				{
					row.Author = Author;
					row.ClientID = ClientID;
					row.CompletedAt = CompletedAt;
					row.Description = Description;
					row.InputDBID = InputDBID;
					row.InputStandInitializationID = InputStandInitializationID;
					row.MakelistVersionID = MakelistVersionID;
					row.Name = Name;
					row.StartedAt = StartedAt;
					row.Status = Status;
					success = Utilities.WrapDelegateInTransaction(
						new Utilities.DelegateTransaction(theForm.UpdateDataSet), true);
				}
			}
			catch (Exception exce)
			{
				Utilities.ReportError(exce);
				DataSet.RejectChanges();
				Trace.WriteLine(exce.ToString());
			}
			return success;
		}

		static public bool DeleteRow(int StandInitializationID)
		{
			bool success = false;
			try
			{
				// find row
				StandInitializationData.tblStandInitializationRow row 
					= Table.FindByStandInitializationID(StandInitializationID);
				if (row != null)
				{
					// Delete only marks the row; the update that follows sends the removal to the
					// database.
					row.Delete();
					success = Utilities.WrapDelegateInTransaction(
						new Utilities.DelegateTransaction(theForm.UpdateDataSet), true);
				}
			}
			catch (Exception exce)
			{
				Utilities.ReportError(exce);
				DataSet.RejectChanges();
				Trace.WriteLine(exce.ToString());
			}
			return success;
		}

		/// <summary>
		/// Both helpers hand the work to the form, which owns the adapters.
		/// </summary>
		static public void LoadDataSet() { theForm.LoadDataSet(); }

		static public void UpdateDataSet() { theForm.UpdateDataSet(); }
	}
}
