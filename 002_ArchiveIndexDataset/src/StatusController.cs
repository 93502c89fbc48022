namespace ArchiveIndexDataset
{
/// <summary>
/// Get an instance of this class using Controller.GetInstance
/// </summary>
public class StatusController : Controller
{
/// <summary>
/// Passed by ref to Controller.GetInstance, which fills it on first use so later calls return the
/// same controller.
/// </summary>
static private Controller theController = null;

/// <summary>
/// Called by the GetInstance method
/// </summary>
    internal StatusController(System.Windows.Forms.Form aForm) : base(aForm)
    {
    }

    /// <summary>
    /// Load the Status DataSet
    /// </summary>
    static public void LoadDataSet()
    {
        // Locks on the shared form, so concurrent loads through any caller are serialized on the
        // same object.
        lock(theForm)
        {
            theForm.LoadDataSet();
        }
    }

    override public void LoadData()
    {
        // Takes the instance lock and then the form lock inside LoadDataSet, always in that order.
        lock (this)
        {
            LoadDataSet();
        }
    }

    /// <summary>
    /// Gets the DataSet associated with the Form used by
    /// this Controller implementation.
    /// </summary>
    static public StatusData DataSet
    {
        get
        {
            return theForm.objStatusData;
        }
    }
    
    static public StatusForm theForm
    {
        // It's ok for this property to not be locked because it calls GetInstance, which is locked
        // and objStatusData is read-only.
        get
        {
            // Every static accessor goes through GetInstance, so first use creates the controller
            // and its form.
            return (StatusForm)GetInstance.baseForm;       
        }
    }
    
    /// <summary>
    /// Gets the Status table of the DataSet
    /// </summary>
    static public StatusData.tblStatusDataTable Table
    {
        // It's ok for this property to not be locked because it calls GetInstance, which is locked
        // and objStatusData is read-only.
        get
        {
            return DataSet.tblStatus;
        }
    }

    
    /// <summary>
    /// This method gets the StatusController via the base class's GetInstance method, but the baseForm must be set to the Form that can
    /// contain a StatusController.
    /// </summary>
    static public StatusController GetInstance
    {
        get
        {
            // This method is locked in the Controller class when called
            return (StatusController) Controller.GetInstance(ref theController, ControllerFactory.Id.Status);
        }
    }

    override protected void SetConnection(ref System.Data.OleDb.OleDbConnection connection, System.Windows.Forms.Form baseForm)
    {
        StatusForm castForm = (StatusForm)baseForm;
        // The controller reuses the form's own OleDb connection rather than opening a new one, so
        // the connection's lifetime follows that form.
        connection = castForm.oleDbConnection1;
    }


    static public void Main()
    {
        // Opens the status window modally; the call returns only after the window closes.
        theForm.ShowDialog();
    }
    

    // Generated Class Extension Methods
    static public string NameColumnName
    {
        get
        {
            return Table.NameColumn.ColumnName;
        }
    }
    
    
    // Generated Class Extension Methods
    static public string StatusIDColumnName
    {
        get
        {
            return Table.StatusIDColumn.ColumnName;
        }
    }
    
}
}
