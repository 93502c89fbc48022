// The Woodstock import on a small wsum database made here, then the rounding, action and yield rules it rests on.
using System;
using System.Data;
using System.Data.OleDb;
using System.IO;
using NUnit.Framework;
using WoodStockImportTool;

namespace WoodStockImportTool.Tests
{
    [TestFixture]
    public class WoodStockImportTests
    {
        private string wsum;

        [SetUp]
        public void MakeWsumDB()
        {
            wsum = Path.Combine(Path.GetTempPath(), "wsum_" + Guid.NewGuid().ToString("N") + ".mdb");
            File.WriteAllBytes(wsum, new byte[0]);
            // Each yield row gives two theme values, a yield name, a curve number and volumes V1
            // to V4. Curves 1 and 2 both belong to stand U1/PJ, one softwood and one hardwood, and
            // curve 3 belongs to U2/SB.
            Exec("CREATE TABLE Yields (TH1 VARCHAR(50), TH2 VARCHAR(50), Yield VARCHAR(50), YieldType VARCHAR(50), Unit VARCHAR(50), Curve INTEGER, V1 DOUBLE, V2 DOUBLE, V3 DOUBLE, V4 DOUBLE)");
            Exec("INSERT INTO Yields VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", "U1", "PJ", "SWVOL", "", "", 1, 0.0, 20.0, 60.0, 90.0);
            Exec("INSERT INTO Yields VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", "U1", "PJ", "HWVOL", "", "", 2, 0.0, 5.0, 10.0, 15.0);
            Exec("INSERT INTO Yields VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", "U2", "SB", "SWVOL", "", "", 3, 0.0, 10.0, 30.0, 50.0);
            Exec("CREATE TABLE Areas (TH1 VARCHAR(50), TH2 VARCHAR(50), AgeClass INTEGER, Area DOUBLE)");
            // U1/PJ has 100 area units in age class 3.
            Exec("INSERT INTO Areas VALUES (?, ?, ?, ?)", "U1", "PJ", 3, 100.0);
            Exec("CREATE TABLE Actions (Action VARCHAR(50), Operable VARCHAR(50), Description VARCHAR(50))");
            // CC is operable and FIRE is not.
            Exec("INSERT INTO Actions VALUES (?, ?, ?)", "CC", "Y", "Clearcut");
            Exec("INSERT INTO Actions VALUES (?, ?, ?)", "FIRE", "N", "Wild Fire");
            Exec("CREATE TABLE Schedule (TH1 VARCHAR(50), TH2 VARCHAR(50), AgeClass INTEGER, Area DOUBLE, Action VARCHAR(50), Period INTEGER)");
            // 40 area units of U1/PJ in age class 3 are cut by CC in period 2.
            Exec("INSERT INTO Schedule VALUES (?, ?, ?, ?, ?, ?)", "U1", "PJ", 3, 40.0, "CC", 2);
            Exec("CREATE TABLE Transitions (Kind VARCHAR(50), Action VARCHAR(50), TH1 VARCHAR(50), TH2 VARCHAR(50), AgeClass INTEGER, Proportion DOUBLE)");
            // The source row gives no age class, and the CC target moves stands to U1/SB at age
            // class 3 with proportion 100.
            Exec("INSERT INTO Transitions VALUES (?, ?, ?, ?, ?, ?)", "SOURCE", "CC", "U1", "PJ", DBNull.Value, DBNull.Value);
            Exec("INSERT INTO Transitions VALUES (?, ?, ?, ?, ?, ?)", "TARGET", "CC", "U1", "SB", 3, 100.0);
            Exec("CREATE TABLE Themes (Theme INTEGER, Aggregate VARCHAR(50), ThemeValue VARCHAR(50), Description VARCHAR(50))");
            // For each theme, the row with an empty ThemeValue describes the theme itself, and the
            // other rows describe its values.
            foreach (var row in new[] { new object[] { 1, "", "", "Unit" }, new object[] { 1, "", "U1", "Unit one" }, new object[] { 1, "", "U2", "Unit two" },
                                        new object[] { 2, "", "", "Species" }, new object[] { 2, "", "PJ", "Jack pine" }, new object[] { 2, "", "SB", "Black spruce" } })
            {
                Exec("INSERT INTO Themes VALUES (?, ?, ?, ?)", row);
            }
        }

        [TearDown]
        public void DropWsumDB()
        {
            File.Delete(wsum);
        }

        /// <summary>
        /// A new connection is opened for each call. OleDb binds the ? markers by position, so
        /// values must follow their order in the SQL.
        /// </summary>
        private void Exec(string sql, params object[] values)
        {
            using (var cn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + wsum + ";"))
            {
                cn.Open();
                var cmd = new OleDbCommand(sql, cn);
                foreach (var v in values)
                {
                    cmd.Parameters.Add(new OleDbParameter("?", v));
                }
                cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Fill opens and closes the connection itself, and the table name is put in brackets.
        /// </summary>
        private DataTable Read(string table)
        {
            using (var cn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + wsum + ";"))
            {
                var dt = new DataTable();
                new OleDbDataAdapter("SELECT * FROM [" + table + "]", cn).Fill(dt);
                return dt;
            }
        }

        /// <summary>
        /// The import reads from and writes to the same wsum file, so the tests read the SIT_
        /// tables back from it. The using block disposes the form afterwards.
        /// </summary>
        private void Import(int years, WoodStock.RoundingOption rounding)
        {
            using (var form = new WoodStock(wsum))
            {
                form.Import(wsum, 2, years, 1, rounding);
            }
        }

        [Test]
        public void WoodstockModelBecomesStandardImportTables()
        {
            // With 10-year periods and midpoints rounded down, age class 3 spans 20 to 30, so the
            // inventory age is 25.
            Import(10, WoodStock.RoundingOption.MidPointRoundedDown);

            Assert.That(Read("SIT_AgeClasses").Rows.Count, Is.EqualTo(5));
            var yields = Read("SIT_Yields");
            Assert.That(yields.Rows.Count, Is.EqualTo(3));
            Assert.That(yields.Select("Classifier1 = 'U1' AND Species = 'PJ'")[0]["Vol3"], Is.EqualTo(60));
            // The HWVOL curve of U1/PJ becomes a yield row with species GenericHardwood.
            Assert.That(yields.Select("Classifier1 = 'U1' AND Species = 'GenericHardwood'")[0]["Vol4"], Is.EqualTo(15));
            var inventory = Read("SIT_Inventory").Rows[0];
            Assert.That(inventory["Age"], Is.EqualTo(25));
            Assert.That(inventory["Area"], Is.EqualTo(100));
            var types = Read("SIT_DisturbanceTypes");
            Assert.That(types.Rows.Count, Is.EqualTo(2));
            // Of the two disturbance types, CC gets ID 2.
            Assert.That(types.Select("Name = 'CC'")[0]["ID"], Is.EqualTo(2));
            var events = Read("SIT_DisturbanceEvents");
            // Period 2 becomes years 11 to 20, one event per year. Its 40 area units split into 4
            // per year, as Target shows at year 20.
            Assert.That(events.Rows.Count, Is.EqualTo(10));
            Assert.That(events.Select("DistYear = 11")[0]["DistType"], Is.EqualTo("2"));
            Assert.That(events.Select("DistYear = 20")[0]["Target"], Is.EqualTo(4));
            // The event's age window runs from 25 to 35, one period wide.
            Assert.That(events.Rows[0]["HWMinAge"], Is.EqualTo(25));
            Assert.That(events.Rows[0]["HWMaxAge"], Is.EqualTo(35));
            var transition = Read("SIT_Transitions").Rows[0];
            Assert.That(transition["DistType"], Is.EqualTo("2"));
            Assert.That(transition["TargetClassifier2"], Is.EqualTo("SB"));
            // ResetAge 21 matches the lower bound that age class 3 gets when split by period
            // width.
            Assert.That(transition["ResetAge"], Is.EqualTo(21));
            Assert.That(transition["Proportion"], Is.EqualTo(100));
            var classifiers = Read("SIT_Classifiers");
            // One _CLASSIFIER row is written per theme. GenericHardwood is added to classifier 2,
            // and each value's description comes from Themes.
            Assert.That(classifiers.Select("Name = '_CLASSIFIER'").Length, Is.EqualTo(2));
            Assert.That(classifiers.Select("ClassifierNumber = 2 AND Name = 'GenericHardwood'").Length, Is.EqualTo(1));
            Assert.That(classifiers.Select("Name = 'U2'")[0]["Description"], Is.EqualTo("Unit two"));
        }

        [Test]
        public void MidPointRoundedUpRoundsHalfYearsUp()
        {
            // With 5-year periods, age class 3 spans 10 to 15. Its midpoint 12.5 rounds up to 13,
            // the window runs 13 to 18, and period 2 starts at year 6.
            Import(5, WoodStock.RoundingOption.MidPointRoundedUp);
            Assert.That(Read("SIT_Inventory").Rows[0]["Age"], Is.EqualTo(13));
            var events = Read("SIT_DisturbanceEvents");
            Assert.That(events.Rows[0]["HWMinAge"], Is.EqualTo(13));
            Assert.That(events.Rows[0]["HWMaxAge"], Is.EqualTo(18));
            Assert.That(events.Select("DistYear = 6").Length, Is.EqualTo(1));
        }

        [Test]
        public void SplitByPeriodWidthKeepsAgeClassesAndSpansThePeriod()
        {
            // Splitting by period width keeps the age class as Age, with PeriodReference 1, and
            // events cover ages 21 to 30.
            Import(10, WoodStock.RoundingOption.SplitByPeriodWidth);
            var inventory = Read("SIT_Inventory").Rows[0];
            Assert.That(inventory["PeriodReference"], Is.EqualTo(1));
            Assert.That(inventory["Age"], Is.EqualTo(3));
            var events = Read("SIT_DisturbanceEvents");
            Assert.That(events.Rows[0]["HWMinAge"], Is.EqualTo(21));
            Assert.That(events.Rows[0]["HWMaxAge"], Is.EqualTo(30));
        }

        [Test]
        public void WildFireIsNoDisturbanceTypeAndItsEventsAreMarkedNotFound()
        {
            Exec("UPDATE Schedule SET Action = ?", "FIRE");
            Exec("DELETE FROM Transitions");
            Import(10, WoodStock.RoundingOption.MidPointRoundedDown);
            // FIRE is not operable, so it gets no disturbance type, and its events carry DistType
            // "Not Found" and are not dropped.
            Assert.That(Read("SIT_DisturbanceTypes").Select("Name = 'FIRE'"), Is.Empty);
            Assert.That(Read("SIT_DisturbanceEvents").Rows[0]["DistType"], Is.EqualTo("Not Found"));
        }

        [Test]
        public void AMissingWoodstockTableIsLeftOutAndTheRestImported()
        {
            // With Transitions gone, SIT_Transitions is still written with no rows, and the events
            // are imported as before.
            Exec("DROP TABLE Transitions");
            Import(10, WoodStock.RoundingOption.MidPointRoundedDown);
            Assert.That(Read("SIT_Transitions").Rows.Count, Is.EqualTo(0));
            Assert.That(Read("SIT_DisturbanceEvents").Rows.Count, Is.EqualTo(10));
        }

        [Test]
        public void SecondYieldOfAStandMustBeHardwoodOrSoftwoodVolume()
        {
            Exec("UPDATE Yields SET Yield = ? WHERE Curve = 2", "MIXVOL");
            // Assert.Throws needs the exact type Exception, and its message must name the yield
            // that is neither HWVOL nor SWVOL.
            var ex = Assert.Throws<Exception>(() => Import(10, WoodStock.RoundingOption.MidPointRoundedDown));
            Assert.That(ex.Message, Does.Contain("MIXVOL"));
        }

        [Test]
        public void WildFireTransitionIsImportedWithItsTypeNotFound()
        {
            // A transition whose action has no disturbance type is kept, with DistType "Not
            // Found".
            Exec("UPDATE Transitions SET Action = ?", "FIRE");
            Import(10, WoodStock.RoundingOption.MidPointRoundedDown);
            Assert.That(Read("SIT_Transitions").Rows[0]["DistType"], Is.EqualTo("Not Found"));
        }

        [Test]
        public void SourceAgeClassSetsTheTransitionAges()
        {
            // Source age class 3 at 10-year periods gives transition ages 21 to 30.
            Exec("UPDATE Transitions SET AgeClass = ? WHERE Kind = ?", 3, "SOURCE");
            Import(10, WoodStock.RoundingOption.MidPointRoundedDown);
            var transitions = Read("SIT_Transitions");
            Assert.That(transitions.Rows[0]["SWMinAge"], Is.EqualTo(21));
            Assert.That(transitions.Rows[0]["SWMaxAge"], Is.EqualTo(30));
        }
    }
}
