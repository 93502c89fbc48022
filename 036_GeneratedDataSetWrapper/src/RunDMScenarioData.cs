using System.Windows.Forms;


namespace GeneratedDataSetWrapper
{
    /// <summary>
    /// Wraps GeneratedDataset RunDMScenarioData
    /// </summary>
    public class RunDMScenarioData : GeneratedDataset.RunDMScenarioData
    {
    }
}
