using System.Windows.Forms;


namespace GeneratedDataSetWrapper
{
    /// <summary>
    /// Wraps GeneratedDataset RefreshAll
    /// </summary>
    public class RefreshAll : GeneratedDataset.RefreshAll
    {
    }
}
