// The Woodstock import offered as a new-project template: the toolbox lists it under this name and runs it on the new project.
using System.Windows.Forms;
using Interfaces;

namespace WoodStockImportTool
{
    [DBCAttribute("Woodstock Import Tool", "1.00", null)]
    public class WoodStockInterface : IDBCreate
    {
        public bool Run(string DBPath, string AIPath, ref ILog log, params string[] Parameters)
        {
            WoodStock woodStock = new WoodStock(DBPath);
            return woodStock.ShowDialog() == DialogResult.OK;
        }
    }
}
