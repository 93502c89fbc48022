// Data form of tblInputDB (the projects' input DBs), the form of the InputDb controller; its statics reach the controller's table.
using System;
using System.Diagnostics;

namespace ArchiveIndexDataset
{
	/// <summary>
	/// Its static members act on the InputDb controller's table and form, not on an instance of
	/// this form.
	/// </summary>
	public class InputDBForm : ArchiveDataForm<InputDBData>
	{
		public InputDBForm() : base(true) { }

		public InputDBData objInputDBData
		{
			get { return DataSet; }
		}

		public static InputDBData.tblInputDBDataTable Table
		{
			// Resolved through InputDbController, so writes change the controller's DataSet.
			get { return InputDbController.Table; }
		}

		public static bool AddRow(ref int InputDBID, string Name, string Description, string Path, int InputPermArchID)
		{
			bool returnValue = false;
			try
			{
				// The new ID is written to InputDBID before the row is added, so the caller sees
				// it even when the save fails.
				InputDBID = Utilities.GetNextIndex(Table);
				Table.AddtblInputDBRow(Description, InputDBID, InputPermArchID, Name, Path);
				// The controller form's UpdateDataSet runs through WrapDelegateInTransaction with
				// true; its result is the return value.
				returnValue = Utilities.WrapDelegateInTransaction(new Utilities.DelegateTransaction(InputDbController.theForm.UpdateDataSet), true);
			}
			catch (Exception exception)
			{
				Utilities.ReportError(exception);
				// Only this table's pending changes are rejected, which removes the added row; the
				// method then returns false.
				Table.RejectChanges();
				Trace.WriteLine(exception.ToString());
			}
			return returnValue;
		}

		public static bool UpdateRow(int InputDBID, string Name, string Description, string Path, int InputPermArchID)
		{
			bool returnValue = false;
			try
			{
				InputDBData.tblInputDBRow row = Table.FindByInputDBID(InputDBID);
				// A missing ID returns false without changing anything.
				if (row != null)
				{
					row.Name = Name;
					row.Description = Description;
					row.Path = Path;
					row.InputPermArchID = InputPermArchID;
					returnValue = Utilities.WrapDelegateInTransaction(new Utilities.DelegateTransaction(InputDbController.theForm.UpdateDataSet), true);
				}
			}
			catch (Exception exception)
			{
				Utilities.ReportError(exception);
				Table.RejectChanges();
				Trace.WriteLine(exception.ToString());
			}
			return returnValue;
		}

		public static bool DeleteRow(int InputDBID)
		{
			bool returnValue = false;
			try
			{
				InputDBData.tblInputDBRow row = Table.FindByInputDBID(InputDBID);
				if (row != null)
				{
					// The row is only marked deleted until UpdateDataSet writes it; RejectChanges
					// below restores it if that fails.
					row.Delete();
					returnValue = Utilities.WrapDelegateInTransaction(new Utilities.DelegateTransaction(InputDbController.theForm.UpdateDataSet), true);
				}
			}
			catch (Exception exception)
			{
				Utilities.ReportError(exception);
				Table.RejectChanges();
				Trace.WriteLine(exception.ToString());
			}
			return returnValue;
		}
	}
}
