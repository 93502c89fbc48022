using System.Windows.Forms;
using Global;
using Logger;
using System.Data.OleDb;
using System.Data.SqlClient;
using Retrievers;
using SVL_Loader;
using ArchiveIndexDataset;
using GeneratedDataset;
using System.IO;
using System.Threading;

namespace Scheduler
{
    /// <summary>
    /// This class is the basis for all Post-processing schedule items
    /// </summary>
    public abstract class PostprocessingStage : SimulationStage
    {
        protected PostprocessingStage(string path):base(path)
        {
        }

        public override void SetupProcessToExecute()
        {
            base.SetupProcessToExecute();

            // The executable name is fixed here rather than read from options, so every
            // post-processing stage starts the same program from pathToExecutable.
            executableName = "CBM_BCRelease_JuneDemo.exe";
            processToExecute.StartInfo.FileName = Path.Combine(pathToExecutable, executableName);
            // The thread is only created, not started; RunThread runs when the caller starts
            // processThread.
            processEntryPoint = new ThreadStart(RunThread);
            processThread = new Thread(processEntryPoint);
            processThread.Name = "Run Scheduler Thread";
        }

        /// <summary>
        /// Always reports 0 and ignores writes, so callers cannot record a client against a
        /// post-processing stage.
        /// </summary>
        public override int ClientId
        {
            get
            {
                //this field not present in this version of the archiveindex. This value will always be 0.
                return 0;
            }
            set
            {
                //this field not present in this version of the archiveindex
            }
        }
    }
}
