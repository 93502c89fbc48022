using System;
using System.Diagnostics;
using System.Windows.Forms;
using System.Data;
using System.Data.OleDb;

namespace ArchiveIndexDataset
{
	///	<summary>Controller for the ClientForm</summary>
	public class ClientController: Controller
	{
		/// <summary>
		/// Cached singleton slot, filled on first access by Controller.GetInstance through the
		/// ControllerFactory with Id.Client.
		/// </summary>
		private static Controller theController;

		/// <summary>Constructor.</summary>
		internal ClientController(System.Windows.Forms.Form aForm):base(aForm){}

		/// <summary>Loads the data for the form.</summary>
		public static void LoadDataSet()
		{
			// Every static member here reaches the form through GetInstance, so the first call
			// creates the controller and its ClientForm.
			theForm.LoadDataSet();
		}

		/// <summary>Loads the data for the form.</summary>
		public override void LoadData()
		{
			LoadDataSet();
   }

		///	<summary>Gets the shared DataSet instance.</summary>
		public static ClientData DataSet
		{
			get
			{
				return ClientController.theForm.objClientData;
			}
		}

		///	<summary>Gets the View Form for the Controller.</summary>
		public static ClientForm theForm
		{
			get
			{
				return (ClientForm) GetInstance.baseForm;
			}
		}

		///	<summary>Gets the shared DataTable instance.</summary>
		public static ClientData.tblClientDataTable Table
		{
			get
			{
				return DataSet.tblClient;
			}
		}

		///	<summary>Gets the shared reference for the ControllerFactory.</summary>
		public static ClientController GetInstance
		{
			get{return (ClientController) Controller.GetInstance(ref ClientController.theController,
				 ControllerFactory.Id.Client);}
		}
		
		protected override void SetConnection(ref OleDbConnection connection, Form baseForm)
		{
			ClientForm form = (ClientForm)baseForm;
			// The controller shares the form's own connection, so transactions run on the same
			// connection the form's adapters use.
			connection = form.oleDbConnection1;
		}
		public static void Main()
		{
			ClientController.theForm.ShowDialog();
		}

		static public string MachineNameColumnName
		{
			get{return Table.MachineNameColumn.ColumnName;}
		}

		/// <summary>
		/// Updates the Row specified by the parameter values to the common Data Set, overwriting the respective row's elements.
		/// </summary>
		///	<returns>True if the db was updated in a transaction.</returns>
		public static bool UpdateRow(
			bool CanScheduleManually,
			int ClientID,
			string Description,
			DateTime EndTime,
			bool IsAlwaysAvailable,
			string MachineName,
			string Name,
			int ServiceStatus,
			DateTime StartTime,
			int TotalServiceHours,
			string WorkingDirectory,
			double PhysicalRam,
			double ProcessorSpeed,
			string ProcessorInfo
			)
		{
			bool returnValue = false;
			try
			{
				// When no row has this ClientID, nothing is changed, yet the transaction below
				// still runs and may return true.
				ClientData.tblClientRow theRow = Table.FindByClientID(ClientID);
				if (theRow != null)
				{
     	  // PhysicalRam, ProcessorSpeed and ProcessorInfo are accepted but never written to the
     	  // row.
     	  theRow.CanScheduleManually = CanScheduleManually;
     	  // Assigning the key it was just found by leaves the row key unchanged.
     	  theRow.ClientID = ClientID;
     	  theRow.Description = Description;
     	  theRow.EndTime = EndTime;
     	  theRow.IsAlwaysAvailable = IsAlwaysAvailable;
     	  theRow.MachineName = MachineName;
     	  theRow.Name = Name;
     	  theRow.ServiceStatus = ServiceStatus;
     	  theRow.StartTime = StartTime;
     	  theRow.TotalServiceHours = TotalServiceHours;
     	  theRow.WorkingDirectory = WorkingDirectory;
				}

    // Saves all pending changes in the shared DataSet, not only this row.
    returnValue =  Utilities.WrapDelegateInTransaction(new Utilities.DelegateTransaction(theForm.UpdateDataSet), /* syncConnection = */ true);
			}
			catch(System.Exception e)
    {
    		Utilities.ReportError(e);
				// Rolls back every uncommitted change in the shared DataSet, including edits made
				// elsewhere on the form.
				DataSet.RejectChanges();
    		Trace.WriteLine(e.ToString());
    }
			return returnValue;
		}

		/// <summary>
		/// Adds aRow, given by the parameter values, to the common Data Set.
		/// </summary>
		///	<returns>True if the db was updated in a transaction.</returns>
		public static bool AddRow(
			bool CanScheduleManually,
			int ClientID,
			string Description,
			DateTime EndTime,
			bool IsAlwaysAvailable,
			string MachineName,
			string Name,
			int ServiceStatus,
			DateTime StartTime,
			int TotalServiceHours,
			string WorkingDirectory,
			double PhysicalRam,
			double ProcessorSpeed,
			string ProcessorInfo
			)
		{
			bool returnValue = false;
			try
			{
				// Argument order follows the typed table's column order, not the parameter order
				// of this method; a duplicate ClientID throws here and is handled by the catch.
				Table.AddtblClientRow(
					ClientID,
					Name,
					Description,
					ServiceStatus,
					CanScheduleManually,
					IsAlwaysAvailable,
					MachineName,
					TotalServiceHours,
					WorkingDirectory,
					StartTime,
					EndTime
					);
				// The returned value is whatever the transaction wrapper reports; an exception
				// leaves it false.
				returnValue = Utilities.WrapDelegateInTransaction(new Utilities.DelegateTransaction(theForm.UpdateDataSet), /* syncConnection = */ true);
			}
			catch(Exception e)
			{
				Utilities.ReportError(e);
				DataSet.RejectChanges();
				Trace.WriteLine(e.ToString());
			}
			return returnValue;
		}
	}
}
