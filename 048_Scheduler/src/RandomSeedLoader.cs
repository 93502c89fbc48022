/*
 * Reads the first line of a seed file as three space-separated integers and stores the run's
 * random seed in the random seed table. Load rolls back any open input database transaction,
 * starts a new one, parses the line through TokenizeLine, then adds a row for the run id or
 * updates the existing one, and commits. Any failure, whether the file is missing or the line is
 * malformed, is logged as a file-not-found warning and rolled back rather than thrown.
 */
using System;
using System.IO;
using Logger;
using Global;
using GeneratedDataset;
using SVL_Loader;
using System.Diagnostics;

namespace Scheduler
{
    /// <summary>
    /// Simple class to manage loading the seed.txt file.
    /// </summary>
    public class RandomSeedLoader
    {
        /// <summary>
        /// Positions of the three fields in the seed line, plus how many fields there are.
        /// </summary>
        public enum Numeric
        {
            SeedTxtFieldCount = 3,
            MonteCarloAssumptionIDFieldIndex = 0,
            CbmRunIDFieldIndex = 1,
            RandomSeedFieldIndex = 2
        }

        private string seedTxtFileName;
        private int monteCarloAssumptionID;
        private int cbmRunId;
        private int randomSeed;
        private string dataLine;
        private string[] tokens;

        public RandomSeedLoader(string fileName)
        {
            this.seedTxtFileName = fileName;
        }

        #region Properties

        /// <summary>
        /// Internal so tests can set the line directly and call TokenizeLine without reading a
        /// file.
        /// </summary>
        internal string DataLine
        {
            get { return dataLine; }
            set { dataLine = value; }
        }

        public int MonteCarloAssumptionID
        {
            get { return monteCarloAssumptionID; }
        }
        
        public int CbmRunId
        {
            get { return cbmRunId; }
        }

        public int RandomSeed
        {
            get { return randomSeed; }
        }

        #endregion Properties

        /// <summary>
        /// Method to load the seed.txt file.
        /// </summary>
        public void Load()
        {
            // An open transaction is rolled back so the seed write never joins its pending
            // changes.
            if (Utilities.InputDbTransaction != null)
            {
                Utilities.RollbackTransaction();
            }
            Utilities.BeginInputDbTransaction();
            try
            {
                using (StreamReader sr = new StreamReader(seedTxtFileName))
                {
                    // Only the first line is read; an empty file gives a null line, so the Split
                    // in TokenizeLine throws and the catch below handles it.
                    dataLine = sr.ReadLine();
                    TokenizeLine();
                }

                // The filter is built from the parsed integer, so at most the rows for this run id
                // match.
                RandomSeedData.tblRandomSeedRow[] rows = (RandomSeedData.tblRandomSeedRow[])RandomSeedForm.Table.Select("CBMRunID = " + cbmRunId);

                // No row exists for this run yet, so one is added with the seed read from the
                // file.
                if (rows.Length == 0)
                {
                    RandomSeedForm.AddRow(cbmRunId, randomSeed, false);
                }
                else
                {
                    RandomSeedForm.UpdateRow(cbmRunId, rows[0].RandomSeed, rows[0].OnOffSwitch, false, false);
                }
                Utilities.CommitTransaction();
            }
            catch (Exception e)
            {
                Trace.WriteLine(e.Message);
                // Every exception lands here with the same warning.
                Log.WriteLine(string.Format(
                    StringUtilities.GetStringResource("FileNotFound"), seedTxtFileName),
                    EnumModule.LogIcons.Warning);
                Utilities.RollbackTransaction();
            }
        }

        internal void TokenizeLine()
        {
            string delimiterString = " ";
            char[] delimiterChars = delimiterString.ToCharArray();
            // Splits into at most three parts, so text after the third space stays in the last
            // token: "1 6 42 x" gives "1", "6", "42 x", and that last conversion throws. A line
            // with fewer than three fields makes the indexing below throw.
            tokens = dataLine.Split(delimiterChars, (int)Numeric.RandomSeedFieldIndex + 1);

            monteCarloAssumptionID = Convert.ToInt32(
                tokens[(int)Numeric.MonteCarloAssumptionIDFieldIndex]);
            cbmRunId = Convert.ToInt32(tokens[(int)Numeric.CbmRunIDFieldIndex]);
            randomSeed = Convert.ToInt32(tokens[(int)Numeric.RandomSeedFieldIndex]);
        }
    }
}
