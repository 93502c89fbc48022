// Stand-in for the standard import tool, an outside import program that is not part of this build.
// It is offered under the name the toolbox lists for Project > Add Data and the new-project
// templates; it imports nothing itself, and lets the toolbox go on to its default records when the
// user confirms.
using System.Windows.Forms;
using Interfaces;

namespace StandardImportTool
{
    [DBCAttribute("CBM Standard Import Tool", "1.00", null)]
    public class StandardImportTool : IDBCreate
    {
        public bool Run(string DBPath, string AIPath, ref ILog log, params string[] Parameters)
        {
            return MessageBox.Show("The standard import tool is not part of this build (stand-in).\n" + DBPath
                + "\nContinue without importing data?", "Standard Import Tool", MessageBoxButtons.OKCancel) == DialogResult.OK;
        }
    }
}
