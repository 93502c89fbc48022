namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for BioTotalStemwoodForestTypeDefaultForm.
	/// </summary>
	public class BioTotalStemwoodForestTypeDefaultForm : GeneratedDataset.BioTotalStemwoodForestTypeDefaultForm 
	{
    //Note: This is a table that is filled only once off an ocmplete sampling from biomasscomproot. Therefore is
    //      doesn't have an undo/redo framework with it like the other tables

    #region For Contructing - to satisfy schema change requirements
    public BioTotalStemwoodForestTypeDefaultForm()
    {
    }
    #endregion
  }
}
