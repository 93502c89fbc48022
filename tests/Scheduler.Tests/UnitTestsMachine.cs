// The machine the 048 unit tests (Scheduler.UnitTests) were written on: the files at the fixed paths they name
// (C:\Program Files\CBM\..., C:\CVS\dev\Unified\DB\..., C:\TORLERO_Runs\Temp), built from the shipped DBs under a
// temporary current folder, where MONO_IOMAP finds the drive-letter paths.
using System;
using System.IO;
using NUnit.Framework;

namespace Scheduler.UnitTests
{
	[SetUpFixture]
	public class UnitTestsMachine
	{
		private readonly Scheduler.Tests.SchedulerFixture.Files project = new Scheduler.Tests.SchedulerFixture.Files();
		private string root, previousDirectory;

		[OneTimeSetUp]
		public void BuildMachine()
		{
			project.OpenProject();
			root = Path.Combine(project.dir, "machine");
			previousDirectory = Environment.CurrentDirectory;
			string db = Path.Combine(root, "C:", "CVS", "dev", "Unified", "DB");
			string output = Path.Combine(root, "C:", "Program Files", "CBM", "Temp", "CbmRun", "output");
			Directory.CreateDirectory(Path.Combine(db, "Templates"));
			Directory.CreateDirectory(output);
			File.Copy(project.projectDb, Path.Combine(db, "Templates", "InputDB_Template.mdb"));
			File.Copy(Path.Combine(Scheduler.Tests.SchedulerFixture.ProgramFolder, "Admin", "DBs", "ArchiveIndex_Beta_Install.mdb"), Path.Combine(db, "ArchiveIndex_Beta_Install.mdb"));
			Scheduler.Tests.SchedulerFixture.RegisterProject(Path.Combine(db, "ArchiveIndex_Beta_Install.mdb"), @"C:\CVS\dev\Unified\DB\Templates");
			Scheduler.Tests.SchedulerFixture.Execute(Path.Combine(db, "ArchiveIndex_Beta_Install.mdb"), "UPDATE tblInputDB SET Name = 'InputDB_Template.mdb'");
			File.WriteAllText(Path.Combine(output, "seed.txt"), "1 6 1106260253\n");
			Environment.CurrentDirectory = root;
		}

		[OneTimeTearDown]
		public void LeaveMachine()
		{
			Environment.CurrentDirectory = previousDirectory;
			project.CloseProject();
		}
	}
}
