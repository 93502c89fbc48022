// The parameter updater as the toolbox's Check for Updates menu calls it: every project file under the projects folder goes through DPU.
using System.Collections;
using System.IO;
using Global;

namespace ParameterUpdater
{
    public class Updater
    {
        public void ScanForAnyUpdates()
        {
            Options options = Options.getInstance();
            ArrayList projects = new ArrayList();
            if (Directory.Exists(Options.ProjectsPath))
            {
                projects.AddRange(Directory.GetFiles(Options.ProjectsPath, "*.cbmproj", SearchOption.AllDirectories));
            }
            new DefaultParameterUpdater.DPU(Options.DefaultProjectFilePath, Path.Combine(options.AiDbPath, options.AiDbFileName),
                Path.Combine(options.InputDbTemplatePath, options.InputDbTemplateFileName), projects).RunUpdates();
        }
    }
}
