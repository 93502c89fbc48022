using System.Windows.Forms;


namespace GeneratedDataSetWrapper
{
    /// <summary>
    /// Wraps GeneratedDataset GCAssociationData
    /// </summary>
    public class GCAssociationData : GeneratedDataset.GCAssociationData
    {
    }
}
