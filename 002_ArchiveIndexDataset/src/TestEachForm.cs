using System;
using System.Collections;
using System.Windows.Forms;

using Global;
using DbXmlUtilities;

namespace ArchiveIndexDataset
{
	/// <summary>
	/// Test driver that resets the simulation status for a set of municipalities.
	/// </summary>
	public class TestEachForm 
	{
		
        /// <summary>
        /// Main entry point for program.
        /// </summary>
        [STAThread]
		public	static	void	Main()
		{
			// If the single-code reset throws, the list reset never runs; either failure lands in
			// the handler below.
			try 
			{
                ArrayList municipalCodes = new ArrayList();
                municipalCodes.Add(1);
                municipalCodes.Add(2);
                municipalCodes.Add(3);

                Utilities.ResetSimulationStatus(1);
                Utilities.ResetSimulationStatus(municipalCodes);
			} 
			catch	(Exception exception)
			{
				// The error is reported before the box is shown, because MessageBox.Show blocks
				// until the user dismisses it.
				Utilities.ReportError(exception);
                MessageBox.Show(exception.ToString(), StringUtilities.GetStringResource("ArchiveIndexRuntimeError"));
			}
		}

	}
}
