/*
 * Gives static access to one shared input-database controller, its form, dataset and table,
 * creating the controller on first use through the base factory.
 */
using System.Data.SqlClient;
using System.Data.OleDb;
using System.Windows.Forms;


namespace ArchiveIndexDataset
{
	public class InputDbController : Controller
	{
		private static Controller theController;

		internal InputDbController(Form aForm) : base(aForm) 
		{

		}

		public static new void LoadDataSet()
		{
			theForm.LoadDataSet();
		}

		public override void LoadData ()
		{
			LoadDataSet();
		}

		public static InputDBData DataSet
		{
			get {
				return theForm.objInputDBData;
			}
		}

		public static InputDBForm theForm
		{
			// Each static accessor passes through here, so the first call triggers GetInstance.
			get { return (InputDBForm) GetInstance.baseForm; }
		}

		public static InputDBData.tblInputDBDataTable Table
		{
			get {
				return DataSet.tblInputDB;
			}
		}

		public static InputDbController GetInstance
		{
			get { return (InputDbController) Controller.GetInstance(ref theController, ControllerFactory.Id.InputDb);}
		}

		/// <summary>
		/// Uses the form's own OLE DB connection; the cast throws if the form is not an
		/// InputDBForm.
		/// </summary>
		protected override void SetConnection(ref OleDbConnection connection, Form baseForm)
		{
			InputDBForm frmInputDBForm = (InputDBForm) baseForm;

			connection = frmInputDBForm.oleDbConnection1;
		}

		public static void Main()
		{
			// Blocks until the dialog closes.
			theForm.ShowDialog();
		}
	}
}
