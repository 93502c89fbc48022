/*
 * Loads simulation results from the command line: it takes an archive index simulation id and,
 * optionally, an output database path, and passes the paths it builds to ResultsLoader2.Loader.
 * Main follows the simulation row to its CBM run row and then to the input database row. From that
 * row it derives the project file path and fills in the shared Options instance, then reads the
 * archive index and template database paths back from Options. The paths are kept in static fields
 * that Main fills in before it calls Initialize and then doLoad.
 */
namespace LoaderCL
{
    using Global;
    using System.IO;
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System;
    using System.Runtime.CompilerServices;
    using ResultsLoader2;
    using System.Collections.Generic;
    using ArchiveIndexDataset;

    public sealed class Loader
    {
        /// <summary>
        /// Static path fields set in Main and passed to ResultsLoader2.Loader.Initialize in a fixed
        /// order.
        /// </summary>
        private static string inputDBNameAndPath;
        private static string AiDBPathandName;
        private static string RRDBTemplateNameAndPath;
        private static string RRDBNameAndPath;
        private static string OutPutFilesPath;
        private static string conversionRulesDBNameAndPath;
        private static int ai_SimulationID;

        /// <summary>
        /// Stays null unless a second argument is given; while it is null, Main builds the default
        /// output path instead.
        /// </summary>
        private static string user_output_path = null;

        [STAThread]
        public static int Main(string[] CmdArgs)
        {
            if ((CmdArgs.Length > 0))
            {
                //the first argument is the archive index SimulationID to load
                ai_SimulationID = Conversions.ToInteger(CmdArgs[0]);
                if ((CmdArgs.Length > 1))
                {
                    user_output_path = CmdArgs[1];
                    //the 2nd argument is the path to which the user wants the outputs loaded
                    string dir = Path.GetDirectoryName(user_output_path);
                    // The output path is checked by creating its folder if needed and opening the
                    // file itself, so a bad path fails here with exit code 1 instead of failing
                    // during the load.
                    try
                    {
                        //test to make sure the user provided path is accessible
                        if (!System.IO.Directory.Exists(dir))
                            System.IO.Directory.CreateDirectory(dir);
                        // The file is opened with FileOptions.DeleteOnClose, so disposing it at
                        // once only proves it can be written and leaves no file behind.
                        using (File.Create(user_output_path, 1, FileOptions.DeleteOnClose)) { }
                    }
                    catch (Exception ex)
                    {
                        Console.WriteLine(string.Format("Error with file path argument '{0}'.  Exception {1}", dir, ex.Message));
                        return 1;
                    }
                }
            }
            else
            {
                //tell the user they need to provide at least one argument
                Console.WriteLine("Argument 0: Archive index simulation id for the simulation to load. Optional Argument 1: the path into which the results will be loaded. If this is ommited the path will be projectpath\\#\\#.mdb where # is the project simulation id associated with the given archive index id.");
                return 1;
            }
            // With no arguments the usage text is printed and the program exits before reaching
            // this point.
            SimulationData.tblSimulationRow sim = ArchiveIndexDataset.SimulationController.Table.FindBySimulationID(ai_SimulationID);
            // An id with no archive index row is reported and ends the program with exit code 1.
            if (sim == null)
            {
                Console.WriteLine(string.Format("No simulation found with archive index simulation id {0}.", ai_SimulationID));
                return 1;
            }
            // The lookups form a chain: simulation row, then its CBM run row, then that run's
            // input database row.
            CBMRunData.tblCBMRunRow cbmrun = ArchiveIndexDataset.CbmRunController.Table.FindByCBMRunID(sim.CBMRunID);

            InputDBData.tblInputDBRow input_db = ArchiveIndexDataset.InputDbController.Table.FindByInputDBID(cbmrun.InputDBID);

            FileInfo inputDB_file = new FileInfo(Path.Combine(input_db.Path, input_db.Name));

            // The last four characters of the input database file name are cut off and replaced
            // with ".cbmproj"; for example, "Proj.mdb" in "C:\P" gives "C:\P\Proj.cbmproj".
            string projectPath = string.Format("{0}\\{1}.cbmproj", input_db.Path, inputDB_file.Name.Remove(inputDB_file.Name.Length - 4, 4));

            // The output files folder is read from Options before the instance is requested with
            // the project path.
            OutPutFilesPath = string.Format("{0}\\CBMRun\\output", Options.getInstance("", true).SimulationSchedulerWorkingDirectory);

            Options.getInstance("", true).InputDbFileName = inputDB_file.Name;
            Options.getInstance("", true).InputDbPath = input_db.Path;

            // The input database name and path are set on Options before this call with the
            // project path; the returned instance is not kept.
            Options.getInstance(projectPath, true);
            
            inputDBNameAndPath = System.IO.Path.Combine(input_db.Path, input_db.Name);
            Options opt = Options.getInstance("", true);
            AiDBPathandName = System.IO.Path.Combine(opt.AiDbPath, opt.AiDbFileName);
            RRDBTemplateNameAndPath = opt.RunResultsTemplateDbPath;

            // The same archive index database file is passed both as the archive index and as the
            // conversion rules database.
            conversionRulesDBNameAndPath = AiDBPathandName;
            opt = null;

            //construct the path and name of the output file, if the user did not specify a specific path and file name
            if (string.IsNullOrEmpty(user_output_path))
            {
                // For input path "C:\P" and project simulation id 7, folder "C:\P\7" is created if
                // it is missing, and the output becomes "C:\P\7\7.mdb".
                if (!Directory.Exists(string.Format("{0}\\{1}", input_db.Path, sim.InputSimulationID)))
                {
                    Directory.CreateDirectory(string.Format("{0}\\{1}", input_db.Path, sim.InputSimulationID));
                }
                RRDBNameAndPath = string.Format("{0}\\{1}\\{2}.mdb", input_db.Path, sim.InputSimulationID, sim.InputSimulationID);
            }
            else
	        {
                // A user-given path is used unchanged; it was already checked when the arguments
                // were read.
                RRDBNameAndPath = user_output_path;
	        }

            ResultsLoader2.Loader fl = new ResultsLoader2.Loader();
            // Both ids are passed: the project-side InputSimulationID and the archive index
            // simulation id.
            fl.Initialize(RRDBNameAndPath, RRDBTemplateNameAndPath, inputDBNameAndPath, AiDBPathandName, conversionRulesDBNameAndPath, OutPutFilesPath, sim.InputSimulationID, ai_SimulationID);
            fl.doLoad();
            // Exit code 0 is returned whenever doLoad returns; missing arguments, an unknown
            // simulation id or a bad output path return 1.
            return 0;
        }

        /// <summary>
        /// uses hard coded parameter values for direct code testing.
        /// </summary>
        private static void SetTestParameters()
        {
            // Puts fixed values into every static path field and sets the simulation id to 1.
            AiDBPathandName = "C:\\Program Files\\Operational-Scale CBM-CFS3\\Admin\\DBs\\ArchiveIndex_Beta_Install.mdb";
            inputDBNameAndPath = "C:\\Program Files\\Operational-Scale CBM-CFS3\\Projects\\Laurentians_NIR2009_UC\\Laurentians_NIR2009_UC.mdb";
            RRDBTemplateNameAndPath = "C:\\Program Files\\Operational-Scale CBM-CFS3\\Admin\\DBs\\RRDB_TemplateV4.mdb";
            RRDBNameAndPath = "C:\\Program Files\\Operational-Scale CBM-CFS3\\Temp\\CBMRun\\Run Results DBs\\Test.mdb";
            conversionRulesDBNameAndPath = "C:\\Program Files\\Operational-Scale CBM-CFS3\\Admin\\DBs\\ArchiveIndex_Beta_Install.mdb";
            OutPutFilesPath = "C:\\Program Files\\Operational-Scale CBM-CFS3\\Temp\\CBMRun\\output";
            ai_SimulationID = 1;
        }
    }
}
