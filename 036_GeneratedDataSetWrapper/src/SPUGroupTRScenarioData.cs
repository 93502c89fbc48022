using System.Windows.Forms;


namespace GeneratedDataSetWrapper
{
    /// <summary>
    /// Wraps GeneratedDataset SPUGroupTRScenarioData
    /// </summary>
    public class SPUGroupTRScenarioData : GeneratedDataset.SPUGroupTRScenarioData
    {
    }
}
