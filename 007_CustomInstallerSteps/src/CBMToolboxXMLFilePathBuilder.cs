/*
 * Writes one set of database, views and temporary-folder paths, all built under the given folder,
 * into two option files in that folder: CBMToolbox.xml and Global.cbmproj. For each file it gets
 * an Options object from Options.getInstance, overwrites the same seven path properties, and calls
 * save to store them.
 */
using System.IO;
using System.Xml.Serialization;
using Global;

namespace CustomInstallerSteps
{
    class CBMToolboxXMLFilePathBuilder
    {

        public void SetPaths(string AppDataPath)
        {
            // For example, an AppDataPath of C:\App gives C:\App\CBMToolbox.xml.
            string CBMToolboxXMLFilePath = Path.Combine(AppDataPath, @"CBMToolbox.xml");


            Options CBMToolboxXML = Options.getInstance(CBMToolboxXMLFilePath, true);


            // Directory values keep a trailing backslash because the literal ends with one, so
            // C:\App becomes C:\App\Admin\DBs\.
            CBMToolboxXML.AiDbPath = Path.Combine(AppDataPath, @"Admin\DBs\");
            CBMToolboxXML.RunResultsTemplateDbPath = Path.Combine((Path.Combine(AppDataPath, @"Admin\DBs\")), "RRDB_TemplateV4.mdb");
            // The loader template points at the same RRDB_TemplateV4.mdb file as the run results
            // template.
            CBMToolboxXML.LoaderTemplateDbPath = Path.Combine((Path.Combine(AppDataPath, @"Admin\DBs\")), "RRDB_TemplateV4.mdb");
            CBMToolboxXML.InputDbTemplatePath = Path.Combine(AppDataPath,@"Admin\DBs\");
            CBMToolboxXML.BVERulesDbPath = Path.Combine((Path.Combine(AppDataPath, @"Admin\DBs\")), "BVERules.mdb");
            CBMToolboxXML.PreMadeViewsNameAndPath = Path.Combine((Path.Combine(AppDataPath, @"Views\")), "iview.dat");
            CBMToolboxXML.SimulationSchedulerWorkingDirectory = Path.Combine(AppDataPath, @"Temp\");

            CBMToolboxXML.save();

            string GlobalFilePath = Path.Combine(AppDataPath, @"Global.cbmproj");



            // The second file gets exactly the values of the first, so any path change must be
            // made in both blocks.
            Options Global = Options.getInstance(GlobalFilePath, true);

            Global.AiDbPath = Path.Combine(AppDataPath, @"Admin\DBs\");
            Global.RunResultsTemplateDbPath = Path.Combine(Path.Combine(AppDataPath, @"Admin\DBs\"), "RRDB_TemplateV4.mdb");
            Global.LoaderTemplateDbPath = Path.Combine(Path.Combine(AppDataPath, @"Admin\DBs\"), "RRDB_TemplateV4.mdb");
            Global.InputDbTemplatePath = Path.Combine(AppDataPath, @"Admin\DBs\");
            Global.BVERulesDbPath = Path.Combine(Path.Combine(AppDataPath, @"Admin\DBs\"), "BVERules.mdb");
            Global.PreMadeViewsNameAndPath = Path.Combine(Path.Combine(AppDataPath, @"Views\"), "iview.dat");
            Global.SimulationSchedulerWorkingDirectory = Path.Combine(AppDataPath, @"Temp\");
            Global.save();
        }

    }
}
