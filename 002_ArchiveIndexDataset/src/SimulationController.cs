namespace ArchiveIndexDataset
{
	using System;
	using System.Collections;
	using System.Data;
	using System.Data.OleDb;
	using System.Diagnostics;
	using System.Windows.Forms;

	/// <summary>
	///		Manages the records of tblSimulation
	/// </summary>
	public
		class SimulationController : Controller
	{
		// singleton instance of the controller
		private static Controller theController;

		/// <summary>
		/// internal constructor should never be called directly.
		/// </summary>
		/// <param name="aForm">form that is associated with this controller</param>
		internal SimulationController( System.Windows.Forms.Form aForm): base(aForm)
		{}

		public override void LoadData()
		{
			LoadDataSet();
		}

		/// <summary>
		/// a convenience method allowing access to the data set
		/// </summary>
		public static SimulationData DataSet
		{
			get
			{
				return theForm.objSimulationData;
			}
		}

		public static SimulationForm theForm
		{
			get
			{
				// The base form must be a SimulationForm, otherwise this cast throws
				// InvalidCastException.
				return (SimulationForm) GetInstance.baseForm;
			}
		}
 
		public static SimulationData.tblSimulationDataTable Table
		{
			get
			{
				return DataSet.tblSimulation;
			}
		}

		public static SimulationController GetInstance
		{
			get
			{
				// The instance is created through the factory on first use and kept in
				// theController, so every static member shares one controller and one form.
				return (SimulationController) Controller.GetInstance(ref theController,ControllerFactory.Id.Simulation);
			}
		}

		protected override void SetConnection(ref OleDbConnection connection, Form baseForm)
		{
			SimulationForm form = (SimulationForm) baseForm;
			// The connection comes from the form itself, so the controller and the form's data
			// access use the same connection.
			connection = form.oleDbConnection1;
		}


		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		public static void Main()
		{
			// ShowDialog blocks until the user closes the form.
			theForm.ShowDialog();
		}
 
		/// <summary>
		/// This method adds a row into the data set, and inserts a record in the database.
		/// The correct values should be assigned to the columns of the new row. Any related 
		/// rows, either child or parent, should be created first. 
		/// If errors occur on either, the transaction should not be completed. This is the
		/// case if adding or updating a record. 
		/// </summary>
		/// <returns>true for success</returns>
		public static bool AddRow(
			ref int SimulationID,
			string Name, 
			string Description, 
			string Author, 
			int StandInitializationID, 
			int CBMRunID, 
			int InputDBID, 
			int InputSimulationID, 
			string CBMInputFilesPath, 
			string CBMOutputFilesPath, 
			string ResultsDBName, 
			string ResultsDBPath, 
			int ResultsPermArchID, 
			int RulesVersionID, 
			bool AllSPUsProcessed, 
			bool IsArchived, 
			bool IsInCombinedArchive, 
			DateTime CompletedAt, 
			DateTime StartedAt, 
			int Status,
			int YearsInTimestep)
		{
			// This stays false when an exception is caught, so false covers both a failed save and
			// an error.
			bool bretVal = false; //return value, set it to true if the transaction was successful
			try
			{
				// add the row to the data set

				SimulationID = Utilities.GetNextIndex(Table);

				// The ref parameter already holds the new ID here, so the caller still sees that
				// ID when this method returns false.
				Table.AddtblSimulationRow(
					AllSPUsProcessed, 
					Author, 
					CBMInputFilesPath, 
					CBMOutputFilesPath, 
					CBMRunID, 
					CompletedAt, 
					Description, 
					InputDBID, 
					InputSimulationID, 
					IsArchived, 
					IsInCombinedArchive, 
					Name, 
					ResultsDBName, 
					ResultsDBPath, 
					ResultsPermArchID, 
					RulesVersionID, 
					StandInitializationID, 
					SimulationID, 
					StartedAt, 
					Status,
					YearsInTimestep);

				// attempt to update the dataset.
				// if it works, then return true, otherwise, make sure that
				// the user knows something is wrong.
				bretVal = Utilities.WrapDelegateInTransaction(new Utilities.DelegateTransaction(theForm.UpdateDataSet), true);
			}
			// Rollback everything and wrap up
			catch(Exception ex)
			{ 
				Utilities.ReportError(ex);
				// RejectChanges undoes every uncommitted change in the whole table, not only the
				// row added here, so any pending edits to other simulation rows are lost as well.
				Table.RejectChanges();
				Trace.WriteLine(ex.ToString());
			};
			return bretVal;
		}

		/// <summary>
		/// Loads the DataSet.
		/// </summary>
		public static void LoadDataSet()
		{
			theForm.LoadDataSet();
		}

		public static void UpdateDataSet()
		{
			theForm.UpdateDataSet();
		}

		/// <summary>
		/// Return a list of simulations with a non-editable status
		/// </summary>
		public static void getNonEditableSimulations(int projectId, ref ArrayList simulationIds)
		{
			// The caller's list is emptied first, so its previous contents never survive a call.
			simulationIds.Clear();
			DataRowCollection simRows = SimulationController.Table.Rows;
			
			int simStatus = -1;
			int simId = -1;
			int simIndex = -1;
			// Rows with any status other than these three are left out, as are rows whose
			// InputDBID is a different project.
			foreach (SimulationData.tblSimulationRow simRow in simRows)
			{
				// Simulations are matched to the project through InputDBID, so a simulation
				// belongs to projectId only when these two values are equal.
				simIndex = simRow.InputDBID;
				simStatus = simRow.Status;
				if( simIndex == projectId)
				{
					// If simulation is either running, queued for run, or completed
					if( simStatus == (int)Simulation.SimulationStatus.Running ||
						simStatus == (int)Simulation.SimulationStatus.QueuedForRun ||
						simStatus == (int)Simulation.SimulationStatus.Completed)
					{
						// add simulationId to the non-editable simulation list
						simId = simRow.SimulationID;
						if (!simulationIds.Contains(simId))
						{
							simulationIds.Add(new CompStatus(simId, simStatus));
						}
					}
				}
			}
		}

		/// <summary>
		/// This method updates the schema and the data source
		/// </summary>
		public static bool UpdateRow(
			int SimulationID,
			string Name, 
			string Description, 
			string Author, 
			int StandInitializationID, 
			int CBMRunID, 
			int InputDBID, 
			int InputSimulationID, 
			string CBMInputFilesPath, 
			string CBMOutputFilesPath, 
			string ResultsDBName, 
			string ResultsDBPath, 
			int ResultsPermArchID, 
			int RulesVersionID, 
			bool AllSPUsProcessed, 
			bool IsArchived, 
			bool IsInCombinedArchive, 
			DateTime CompletedAt, 
			DateTime StartedAt, 
			int Status,
			int YearsInTimestep)
		{
			bool bretVal = false; //return value, set it to true if the transaction was successful
			try
			{
				SimulationData.tblSimulationRow Row = Table.FindBySimulationID(SimulationID);
				// When no row has this ID, nothing is reported and the method returns false, the
				// same result as a failed transaction.
				if (Row != null)
				{
					Row.AllSPUsProcessed = AllSPUsProcessed;
					Row.Author = Author;
					Row.CBMInputFilesPath = CBMInputFilesPath;
					Row.CBMOutputFilesPath = CBMOutputFilesPath;
					Row.CBMRunID = CBMRunID;
					Row.CompletedAt = CompletedAt;
					Row.Description = Description;
					Row.InputDBID = InputDBID;
					Row.InputSimulationID = InputSimulationID;
					Row.IsArchived = IsArchived;
					Row.IsInCombinedArchive = IsInCombinedArchive;
					Row.Name = Name;
					Row.ResultsDBName = ResultsDBName;
					Row.ResultsDBPath = ResultsDBPath;
					Row.ResultsPermArchID = ResultsPermArchID;
					Row.RulesVersionID = RulesVersionID;

					Row.SimulationID = SimulationID;
					Row.StandInitializationID = StandInitializationID;
					Row.StartedAt = StartedAt;
					Row.Status = Status;
					Row.YearsInTimestep = YearsInTimestep;

					// If it succeeds, then return true, otherwise, make sure that
					// the user knows something is wrong.
					bretVal = Utilities.WrapDelegateInTransaction(new Utilities.DelegateTransaction(UpdateDataSet), true);
				}
			}
			// Rollback everything and wrap up
			catch(Exception ex)
			{ 
				Utilities.ReportError(ex);
				// The field assignments above stay pending on the row until this point, so
				// rejecting changes restores its values from before the edit.
				Table.RejectChanges();
				Trace.WriteLine(ex.ToString());
			}; 
			return bretVal;
		}

		public static bool DeleteRow(
			int simulationID)
		{
			bool bretVal = false; //return value, set it to true if the transaction was successful
			try
			{
				// make sure that there is a matching row, and fill in the dataset with it
				SimulationData.tblSimulationRow Row = Table.FindBySimulationID(simulationID);
				// An unknown ID returns false without an error report, so callers cannot tell it
				// apart from a failed delete.
				if (Row != null)
				{
					//if there is a matching row, delete it. 
					Row.Delete();

					//if it succeeds, then return true, otherwise, make sure that
					// the user knows something is wrong
					bretVal = Utilities.WrapDelegateInTransaction(new Utilities.DelegateTransaction(UpdateDataSet), true);
				}
			}
			// Rollback everything and wrap up
			catch(Exception ex)
			{ 
				Utilities.ReportError(ex);
				// This undoes the pending Delete and brings the row back to its state before the
				// call.
				Table.RejectChanges();
				Trace.WriteLine(ex.ToString());
			}; 
			return bretVal;
		}
	}
}
