using System.IO;
using System.Windows.Forms;
using System.Threading; 

using Logger;
using ArchiveIndexDataset;
using Global;

namespace Scheduler
{
	/// <summary>
	/// This is not a true SimulationStage.
	/// It has been set up to give us a template for the
	/// Constructor, Setup, and Execution of the Pre-processing task
	/// which currently consists entirely of java so 
	/// logging varies slightly.
	/// </summary>
	public abstract class PreprocessingStage : SimulationStage
	{
		protected PreprocessingStage(string path) : base(path) {}
		public override void SetupProcessToExecute()
		{
			base.SetupProcessToExecute();
			// This replaces whatever executable the base setup chose, so every preprocessing stage
			// runs this fixed file from pathToExecutable.
			executableName = "CBM_BCRelease_JuneDemo.exe";
			processToExecute.StartInfo.FileName = Path.Combine(pathToExecutable ,executableName);
			// The process runs on its own named thread through RunThread instead of being started
			// directly.
			processEntryPoint = new ThreadStart(RunThread);
			processThread = new Thread(processEntryPoint);
			processThread.Name = "Run Scheduler Thread";
		}
		public override int ClientId
		{
			//Database Null Values are converted to C# 0 in the controller
			get { return 0; }
			set { }
		}
	}
}
