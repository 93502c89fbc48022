/*
 * Static facade over one SimulationJoinForm and its qrySimulationJoin table, where every static
 * member reaches the form through GetInstance. That call creates the controller and loads data on
 * first use or after DisposeFrm. The getters expose the table's column names, and GetInputDb reads
 * a single InputDB value.
 */
using System.Data;
using System.Data.OleDb;
using Logger;
using System.Windows.Forms;

namespace ArchiveIndexDataset {
    public class SimulationJoinController : Controller {
        /// <summary>
        /// Passed by ref to Controller.GetInstance, which replaces it when it is null or its form
        /// has been cleared.
        /// </summary>
        private static Controller theController;

        internal SimulationJoinController(Form aForm)
            : base(aForm) {

        }

        /// <summary>
        /// Runs inside Controller.GetInstance after theController has been assigned through the ref
        /// parameter, so the nested GetInstance lookup inside theForm finds it instead of creating
        /// another controller.
        /// </summary>
        public override void LoadData() {
            LoadDataSet();
        }

        public static SimulationJoinData.qrySimulationJoinDataTable Table {
            get { 
                return DataSet.qrySimulationJoin;
            }
        }

        public static SimulationJoinData DataSet {
            get { return theForm.objSimulationJoinData; }
            set { theForm.objSimulationJoinData = value; }
        }

        /// <summary>
        /// The cast throws InvalidCastException if the base form is not a SimulationJoinForm;
        /// SetConnection makes the same cast.
        /// </summary>
        private static SimulationJoinForm theForm {
            get { return (SimulationJoinForm)GetInstance.baseForm; }
        }

        public static void LoadDataSet() {
            theForm.LoadDataSet();
        }

        public static SimulationJoinController GetInstance {
            get {
                return (SimulationJoinController)Controller.GetInstance(ref theController, ControllerFactory.Id.SimulationJoin);
            }
        }

        /// <summary>
        /// Runs from the base constructor before this class's constructor body, supplying the
        /// connection the base then hands to the archive index helper.
        /// </summary>
        protected override void SetConnection(ref System.Data.OleDb.OleDbConnection connection, Form baseForm) {
            SimulationJoinForm theForm = (SimulationJoinForm)baseForm;
            connection = theForm.oleDbConnection1;
        }

        /// <summary>
        /// Shows the form modally, creating and loading the controller first if needed.
        /// </summary>
        public static void Main() {
            theForm.ShowDialog();
        }


/// <summary>Returns the value of the InputDB column.</summary>
        public static string GetInputDb(int simulationStageId, string simulationStageColumnName) {
            // Passes the table, the InputDB ordinal, the stage id and the stage column name to
            // Utilities.GetFieldValue, then casts the result to string.
            return (string)Utilities.GetFieldValue(Table, Table.InputDBColumn.Ordinal, simulationStageId, simulationStageColumnName);
        }
        /// <summary>
        /// These getters read names from the live table, so each one goes through GetInstance.
        /// </summary>
        public static string CbmRunIDColumnName {
            get { return Table.CBMRunIDColumn.ColumnName; }
        }

        public static string SimulationIDColumnName {
            get { return Table.SimulationIDColumn.ColumnName; }
        }

        public static string StandInitializationIDColumnName {
            get { return Table.StandInitializationIDColumn.ColumnName; }
        }

        public static string NameColumnName {
            get { return Table.NameColumn.ColumnName; }
        }

        public static string AuthorColumnName {
            get { return Table.AuthorColumn.ColumnName; }
        }

        public static string StatusColumnName {
            get { return Table.StatusColumn.ColumnName; }
        }

        public static string DescriptionColumnName {
            get { return Table.DescriptionColumn.ColumnName; }
        }

        public static string StartedAtColumnName {
            get { return Table.StartedAtColumn.ColumnName; }
        }

        public static string CompletedAtColumnName {
            get { return Table.CompletedAtColumn.ColumnName; }
        }

        public static string StandInitializationNameColumnName {
            get { return Table.StandInitializationNameColumn.ColumnName; }
        }

        public static string CbmRunNameColumnName {
            get { return Table.CBMRunNameColumn.ColumnName; }
        }

        public static string InputDBColumnName {
            get { return Table.InputDBColumn.ColumnName; }
        }

        public static string CBMOutputFilesPathColumnName {
            get { return Table.CBMOutputFilesPathColumn.ColumnName; }
        }

        public static string ResultsPermArchColumnName {
            get { return Table.ResultsPermArchColumn.ColumnName; }
        }

        public static string RulesVersionNameColumnName {
            get { return Table.RulesVersionNameColumn.ColumnName; }
        }

        public static string AllSPUsProcessedColumnName {
            get { return Table.AllSPUsProcessedColumn.ColumnName; }
        }

        public static string IsArchivedColumnName {
            get { return Table.IsArchivedColumn.ColumnName; }
        }

        public static string IsInCombinedArchiveColumnName {
            get { return Table.IsInCombinedArchiveColumn.ColumnName; }
        }
    }
}
