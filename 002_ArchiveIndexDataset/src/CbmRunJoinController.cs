// Controller of the saved query qryCBMRunJoin (model runs with their input DB and CBM executable), read by the scheduler.
using System.Data.OleDb;
using System.Windows.Forms;

namespace ArchiveIndexDataset {
  /// <summary>
  /// Static members all go through GetInstance, so the first use of any of them gets the controller
  /// from Controller.GetInstance under ControllerFactory.Id.CbmRunJoin.
  /// </summary>
  public class CbmRunJoinController : Controller {

    /// <summary>
    /// A cache passed by ref to Controller.GetInstance.
    /// </summary>
    private static Controller theController;

    internal CbmRunJoinController(Form aForm) : base(aForm) {
    }

    public override void LoadData() {
      LoadDataSet();
    }

    public static CbmRunJoinData DataSet {
      get {
        return theForm.objCbmRunJoinData;
      }
    }

    /// <summary>
    /// The controller's base form is cast to CbmRunJoinForm, which throws if it holds another kind
    /// of form.
    /// </summary>
    private static CbmRunJoinForm theForm {
      get {
        return (CbmRunJoinForm)GetInstance.baseForm;
      }
    }

    public static void LoadDataSet() {
      theForm.LoadDataSet();
    }

    public static CbmRunJoinData.qryCBMRunJoinDataTable Table {
      get {
        return DataSet.qryCBMRunJoin;
      }
    }

    public static CbmRunJoinController GetInstance {
      get {
        return (CbmRunJoinController)Controller.GetInstance(ref theController, ControllerFactory.Id.CbmRunJoin);
      }
    }

    /// <summary>
    /// Hands out the form's own connection through the ref parameter.
    /// </summary>
    protected override void SetConnection(ref OleDbConnection connection, Form baseForm) {
      CbmRunJoinForm f = (CbmRunJoinForm)baseForm;
      connection = f.oleDbConnection1;
    }

    /// <summary>
    /// Asks Utilities.GetFieldValue for the CBMExecutable value of the row whose CBMRunID equals
    /// id, then casts the result to string.
    /// </summary>
    public static string GetCbm(int id) {
      return (string)Utilities.GetFieldValue(Table, Table.CBMExecutableColumn.Ordinal, id, Table.CBMRunIDColumn.ColumnName);
    }

    public static string StatusColumnName { get { return Table.StatusColumn.ColumnName; } }
  }
}
