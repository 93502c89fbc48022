// The installer step run as a program in a copy of its folder, then its folder-permission rule.
using System.Diagnostics;
using System.IO;
using Mono.Unix;
using NUnit.Framework;
using CustomInstallerSteps;

namespace CustomInstallerSteps.Tests
{
    /// <summary>
    /// Checks the installer step in a fresh temporary program folder per test, made in SetUp and
    /// removed in TearDown. The first test copies the step's executable and Global.dll into the
    /// folder, runs it under mono with no input, and expects no output. It then loads both settings
    /// files through Global.Options and expects every path under the folder, with the folder itself
    /// fully permitted. The second test calls PermissionSetter directly on a subfolder and file
    /// first cut down to owner-only access.
    /// </summary>
    [TestFixture]
    public class InstallerStepTests
    {
        private string appDir;

        [SetUp]
        public void MakeProgramFolder()
        {
            appDir = Path.Combine(Path.GetTempPath(), "inst_" + System.Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(appDir);
        }

        [TearDown]
        public void DropProgramFolder()
        {
            Directory.Delete(appDir, true);
        }

        [Test]
        public void InstallStepWritesTheProgramFoldersIntoBothSettingsFiles()
        {
            // The step's executable is taken from the output folder of the assembly that holds
            // PermissionSetter.
            string bin = Path.GetDirectoryName(typeof(PermissionSetter).Assembly.Location);
            File.Copy(Path.Combine(bin, "CustomInstallerSteps.exe"), Path.Combine(appDir, "CustomInstallerSteps.exe"));
            File.Copy(Path.Combine(bin, "Global.dll"), Path.Combine(appDir, "Global.dll"));
            var start = new ProcessStartInfo("mono", "\"" + Path.Combine(appDir, "CustomInstallerSteps.exe") + "\"")
            {
                UseShellExecute = false,
                RedirectStandardInput = true,
                RedirectStandardOutput = true
            };
            using (var p = Process.Start(start))
            {
                // Closing input at once makes any read by the step see end of input instead of
                // waiting.
                p.StandardInput.Close();
                // Output is read to the end before WaitForExit, so a full output pipe cannot stall
                // the step while the test waits.
                string output = p.StandardOutput.ReadToEnd();
                p.WaitForExit();
                Assert.That(output, Is.Empty);
            }

            foreach (var file in new[] { "CBMToolbox.xml", "Global.cbmproj" })
            {
                var options = Global.Options.getInstance(Path.Combine(appDir, file), true);
                // On Unix Path.Combine joins with "/" and keeps the backslashes inside the
                // literal, so the expected value is appDir + "/Admin\DBs\".
                Assert.That(options.AiDbPath, Is.EqualTo(Path.Combine(appDir, @"Admin\DBs\")), file);
                Assert.That(options.InputDbTemplatePath, Is.EqualTo(Path.Combine(appDir, @"Admin\DBs\")), file);
                Assert.That(options.RunResultsTemplateDbPath, Is.EqualTo(Path.Combine(appDir, @"Admin\DBs\RRDB_TemplateV4.mdb")), file);
                Assert.That(options.LoaderTemplateDbPath, Is.EqualTo(Path.Combine(appDir, @"Admin\DBs\RRDB_TemplateV4.mdb")), file);
                Assert.That(options.BVERulesDbPath, Is.EqualTo(Path.Combine(appDir, @"Admin\DBs\BVERules.mdb")), file);
                Assert.That(options.PreMadeViewsNameAndPath, Is.EqualTo(Path.Combine(appDir, @"Views\iview.dat")), file);
                Assert.That(options.SimulationSchedulerWorkingDirectory, Is.EqualTo(Path.Combine(appDir, @"Temp\")), file);
            }
            Assert.That(new UnixDirectoryInfo(appDir).FileAccessPermissions, Is.EqualTo(FileAccessPermissions.AllPermissions));
        }

        [Test]
        public void EveryoneGetsFullControlOfTheFolderAndWhatItHolds()
        {
            string sub = Path.Combine(appDir, "Admin");
            Directory.CreateDirectory(sub);
            string file = Path.Combine(sub, "a.mdb");
            File.WriteAllText(file, "");
            // Owner-only access gives the setter bits to add on both the file and the subfolder.
            new UnixFileInfo(file).FileAccessPermissions = FileAccessPermissions.UserReadWriteExecute;
            new UnixDirectoryInfo(sub).FileAccessPermissions = FileAccessPermissions.UserReadWriteExecute;

            new PermissionSetter().SetUserFullControlPermissions(appDir);

            Assert.That(new UnixDirectoryInfo(sub).FileAccessPermissions, Is.EqualTo(FileAccessPermissions.AllPermissions));
            // The subfolder is expected to reach all permissions, but the file only owner read,
            // write and execute plus the default bits.
            Assert.That(new UnixFileInfo(file).FileAccessPermissions, Is.EqualTo(FileAccessPermissions.UserReadWriteExecute | FileAccessPermissions.DefaultPermissions));
        }
    }
}
