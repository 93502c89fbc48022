/*
 * Tests for RandomSeedLoader. One checks that a line built from three known numbers parses back
 * into the same three fields; the other loads a seed file from a fixed path and checks that the
 * table row for the parsed run id holds the parsed seed.
 */
using NUnit.Framework;
using Global;
using GeneratedDataset;
using Logger;
using System.Windows.Forms;

namespace Scheduler.UnitTests
{
    [TestFixture]
    public class RandomLoaderFixture
    {
        private RandomSeedLoader loader;

        public RandomLoaderFixture()
        {
        }

        [TestFixtureSetUp]
        public void CreateLoader()
        {
            string seedFilePath = @"C:\Program Files\CBM\Temp\CbmRun\output\seed.txt";
            loader = new RandomSeedLoader(seedFilePath);
            Options.getInstance().InputDbPath = @"C:\CVS\dev\Unified\DB\Templates\";
            Options.getInstance().InputDbFileName = "InputDB_Template.mdb";
        }

        [Test]
        public void TokenizeLine()
            {
                int monteCarloAssumptionId = 1;
                int runId = 6;
                int randomSeed = 1106260253;

                string dataLine = string.Format("{0} {1} {2}",
                        monteCarloAssumptionId, runId, randomSeed);
                // Setting the line directly lets parsing run without the seed file.
                loader.DataLine = dataLine;
                loader.TokenizeLine();
                Assert.AreEqual(monteCarloAssumptionId, loader.MonteCarloAssumptionID);
                Assert.AreEqual(runId, loader.CbmRunId);
                Assert.AreEqual(randomSeed, loader.RandomSeed);
            }

        [Test]
        public void LoadRandomSeedFile()
        {
            loader.Load();
            // FindByCBMRunID returns null when no row exists, so the next line then throws instead
            // of failing the assertion.
            RandomSeedData.tblRandomSeedRow results = RandomSeedForm.Table.FindByCBMRunID(loader.CbmRunId);
            Assert.AreEqual(loader.RandomSeed, results.RandomSeed);
        }
    }
}
