/*
 * Gives static access to one controller and its form for the stand initialization join query.
 * Every static accessor resolves the form through GetInstance, which calls Controller.GetInstance
 * with the theController field passed by reference. The dataset, table and column-name members
 * therefore all read the typed dataset held on that form, and LoadDataSet and Main pass their work
 * on to the form.
 */
using System.Data;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Windows.Forms;

namespace ArchiveIndexDataset {
  public class StandInitJoinController : Controller {

    private static Controller theController;

    internal StandInitJoinController(Form aForm) : base(aForm) {
    }

    public override void LoadData() {
      LoadDataSet();
    }

    public static StandInitJoinData DataSet {
      get {
        return theForm.objStandInitializationJoinData;
      }

      set {
        theForm.objStandInitializationJoinData = value;
      }
    }

    /// <summary>
    /// The cast throws InvalidCastException if the controller's base form is not a
    /// StandInitJoinForm.
    /// </summary>
    private static StandInitJoinForm theForm {
      get {
        return (StandInitJoinForm)GetInstance.baseForm;
      }
    }

    public static void LoadDataSet() {
      theForm.LoadDataSet();
    }

    public static StandInitJoinData.qryStandInitializationJoinDataTable Table {
      get {
        return DataSet.qryStandInitializationJoin;
      }
    }

    public static StandInitJoinController GetInstance {
      get {
        return (StandInitJoinController)Controller.GetInstance(ref theController, ControllerFactory.Id.StandInitJoin);
      }
    }

    /// <summary>
    /// Reuses the form's own oleDbConnection1 instead of opening a new connection, so the baseForm
    /// passed in must be a StandInitJoinForm.
    /// </summary>
    protected override void SetConnection(ref OleDbConnection connection, Form baseForm) {
      StandInitJoinForm f = (StandInitJoinForm)baseForm;
      connection = f.oleDbConnection1;
    }

    /// <summary>
    /// ShowDialog opens the form modally and blocks until it closes.
    /// </summary>
    public static void Main() {
      theForm.ShowDialog();
    }

    /// <summary>
    /// Hands Utilities.GetFieldValue the MakelistExecutable column's ordinal, the id and the ID
    /// column's name, then casts the result to string.
    /// </summary>
    public static string GetMakelist(int id) {
      return (string)Utilities.GetFieldValue(Table, Table.MakelistExecutableColumn.Ordinal, id, Table.StandInitializationIDColumn.ColumnName);
    }

    /// <summary>
    /// These read the names from the typed table, so callers need no hard-coded column strings.
    /// </summary>
    public static string StandInitializationIDColumnName { get { return Table.StandInitializationIDColumn.ColumnName; } }
    public static string NameColumnName { get { return Table.NameColumn.ColumnName; } }
    public static string AuthorColumnName { get { return Table.AuthorColumn.ColumnName; } }
    public static string StatusColumnName { get { return Table.StatusColumn.ColumnName; } }
    public static string DescriptionColumnName { get { return Table.DescriptionColumn.ColumnName; } }
    public static string StartedAtColumnName { get { return Table.StartedAtColumn.ColumnName; } }
    public static string CompletedAtColumnName { get { return Table.CompletedAtColumn.ColumnName; } }
    public static string InputDBColumnName { get { return Table.InputDBColumn.ColumnName; } }
    public static string InputDBIDColumnName { get { return Table.InputDBIDColumn.ColumnName; } }
    public static string MakelistExecutableColumnName { get { return Table.MakelistExecutableColumn.ColumnName; } }
    public static string ClientNameColumnName { get { return Table.ClientNameColumn.ColumnName; } }
  }
}
