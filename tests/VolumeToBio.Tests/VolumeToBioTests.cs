// Volume-to-biomass conversion on a small project DB made here, then the rules it rests on.
using System;
using System.Collections.Generic;
using System.IO;
using NUnit.Framework;
using VolumeToBioLib;

namespace VolumeToBio.Tests
{
    [TestFixture]
    public class VolumeToBioTests
    {
        private string dbPath;
        private DBObject db;

        [SetUp]
        public void MakeProjectDB()
        {
            // Each test gets its own uniquely named temporary database file, deleted in
            // DropProjectDB.
            dbPath = Path.Combine(Path.GetTempPath(), "v2b_" + Guid.NewGuid().ToString("N") + ".mdb");
            File.WriteAllBytes(dbPath, new byte[0]);
            db = new DBObject(dbPath);
            // Age class 0 has size 0, and classes 1 and 2 have size 10. Species 5 ends up in the
            // SW curves and species 6 in the HW curves. GCs 1 and 2 are both linked to classifier
            // set 1 in SPU 1.
            foreach (var sql in new[] {
                "CREATE TABLE tblAgeClass (AgeClassID INTEGER, AgeClassSize INTEGER)",
                "INSERT INTO tblAgeClass VALUES (0, 0), (1, 10), (2, 10)",
                "CREATE TABLE tblSpeciesType (SpeciesTypeID INTEGER, ForestTypeID INTEGER)",
                "INSERT INTO tblSpeciesType VALUES (5, 1), (6, 2)",
                "CREATE TABLE tblGCSpecies (GCSpeciesID INTEGER, GCID INTEGER, SpeciesTypeID INTEGER)",
                "CREATE TABLE tblYieldLookup (GCSpeciesID INTEGER, Age INTEGER, Volume DOUBLE)",
                "CREATE TABLE tblSPU (SPUID INTEGER, DefaultSPUID INTEGER)",
                "INSERT INTO tblSPU VALUES (1, 1)",
                "CREATE TABLE tblInventory (ClassifierSetID INTEGER, SPUID INTEGER)",
                "INSERT INTO tblInventory VALUES (1, 1)",
                "CREATE TABLE tblGCAssociation (GCID INTEGER, ClassifierSetID INTEGER)",
                "INSERT INTO tblGCAssociation VALUES (1, 1), (2, 1)",
                "CREATE TABLE tblRunGrowthTopStumpProportion (SPUID INTEGER, HardwoodStumpProportion DOUBLE, HardwoodTopProportion DOUBLE, SoftwoodStumpProportion DOUBLE, SoftwoodTopProportion DOUBLE)",
                "INSERT INTO tblRunGrowthTopStumpProportion VALUES (1, 10, 5, 10, 5)",
                "CREATE TABLE tblBioTotalStemwood (SPUID INTEGER, SpeciesTypeID INTEGER, RunBiomassConversionScenarioID INTEGER, A DOUBLE, B DOUBLE, a_nonmerch DOUBLE, b_nonmerch DOUBLE, k_nonmerch DOUBLE, cap_nonmerch DOUBLE, a_sap DOUBLE, b_sap DOUBLE, k_sap DOUBLE, cap_sap DOUBLE, a1 DOUBLE, a2 DOUBLE, a3 DOUBLE, b1 DOUBLE, b2 DOUBLE, b3 DOUBLE, c1 DOUBLE, c2 DOUBLE, c3 DOUBLE, min_volume DOUBLE, max_volume DOUBLE, low_stemwood_prop DOUBLE, high_stemwood_prop DOUBLE, low_stembark_prop DOUBLE, high_stembark_prop DOUBLE, low_branches_prop DOUBLE, high_branches_prop DOUBLE, low_foliage_prop DOUBLE, high_foliage_prop DOUBLE)",
            })
            {
                db.ExecuteSQLNonQuery(sql);
            }
            // Both species share one row of conversion parameters, all under scenario 1, so asking
            // for scenario 2 finds no parameters. min_volume is 30 and max_volume is 500.
            foreach (var species in new[] { 5, 6 })
            {
                db.ExecuteSQLNonQuery("INSERT INTO tblBioTotalStemwood VALUES (1, " + species + ", 1, 0.5, 1, 0, 1, 1.2, 2, 0, 1, 1.1, 2, 0, 0, 0, 0, 0, 0, 0, 0, 0, 30, 500, 0.5, 0.5, 0.1, 0.1, 0.2, 0.2, 0.2, 0.2)");
            }
        }

        [TearDown]
        public void DropProjectDB()
        {
            File.Delete(dbPath);
        }

        /// <summary>
        /// Volumes go in at ages 0, 10, 20 and so on. For example, 11 volumes cover ages 0 to 100.
        /// </summary>
        private void AddCurve(int gcSpeciesID, int gcid, int speciesTypeID, params double[] volumesByTen)
        {
            db.ExecuteSQLNonQuery("INSERT INTO tblGCSpecies VALUES (" + gcSpeciesID + ", " + gcid + ", " + speciesTypeID + ")");
            for (int i = 0; i < volumesByTen.Length; i++)
            {
                db.ExecuteSQLNonQuery("INSERT INTO tblYieldLookup VALUES (" + gcSpeciesID + ", " + (i * 10) + ", " + volumesByTen[i] + ")");
            }
        }

        [Test]
        public void VolumeCurveBecomesSmoothedCarbonCurves()
        {
            // Eleven volumes span ages 0 to 100, so each curve has 101 yearly values. Only
            // softwood species 5 is present, so HWMerch is null.
            AddCurve(1, 1, 5, 0, 0, 10, 40, 80, 120, 150, 170, 180, 185, 188);
            var converter = new BiomassConverter();
            var smoothed = new List<BiomassConverter.SmoothingPerformedEventArgs>();
            converter.SmoothingPerformed += (s, e) => smoothed.Add(e);

            var curves = converter.VolumeToBiomass(dbPath, 1, 1, true);

            Assert.That(curves.HWMerch, Is.Null);
            Assert.That(curves.SWMerch.Count, Is.EqualTo(101));
            // Year 50: volume 120 gives merch 51, foliage 39.6 and other 67.8 tonnes of carbon.
            Assert.That(curves.SWMerch[50], Is.EqualTo(51).Within(1e-9));
            Assert.That(curves.SWFoliage[50], Is.EqualTo(39.6).Within(1e-9));
            Assert.That(curves.SWOther[50], Is.EqualTo(67.8).Within(1e-9));
            // Smoothing runs once, for softwood, with substitution point 27. The event carries the
            // very list that is returned as SWMerch.
            Assert.That(smoothed.Count, Is.EqualTo(1));
            Assert.That(smoothed[0].forestType, Is.EqualTo(ForestType.Softwood));
            Assert.That(smoothed[0].Info.SubstitutionPoint, Is.EqualTo(27));
            Assert.That(smoothed[0].MerchCurve, Is.SameAs(curves.SWMerch));
            Assert.That(curves.SWMerch[0], Is.EqualTo(0));
            // Up to the substitution point, merch and other carbon rise every year from 0 at year
            // 0.
            for (int i = 1; i <= 27; i++)
            {
                Assert.That(curves.SWMerch[i], Is.GreaterThan(curves.SWMerch[i - 1]), "year " + i);
                Assert.That(curves.SWOther[i], Is.GreaterThan(curves.SWOther[i - 1]), "year " + i);
            }
        }

        [Test]
        public void CarbonPoolsSumToHalfTheTotalBiomassEachYear()
        {
            AddCurve(1, 1, 5, 0, 0, 10, 40, 80, 120, 150, 170, 180, 185, 188);
            var curves = new BiomassConverter().VolumeToBiomass(dbPath, 1, 1, true);
            // Year 100: volume 188, so total biomass is 4 * (94 + 18.8 + 11.28) = 496.32.
            double sum = curves.SWMerch[100] + curves.SWFoliage[100] + curves.SWOther[100];
            // The three pools at year 100 must sum to the total biomass times BiomassToCarbon.
            Assert.That(sum, Is.EqualTo(496.32 * BiomassConverter.BiomassToCarbon).Within(1e-9));
        }

        [Test]
        public void MixedStandUsesStandVolumeAndSpeciesShare()
        {
            // At age 50, GC 1 has volume 240. GC 2 has two species of 120 each, so its stand
            // volume is also 240 and each species has half. Both species use the same parameters,
            // so each mixed species gets half of the pure curve's carbon.
            AddCurve(1, 1, 5, 0, 0, 20, 80, 160, 240);
            AddCurve(2, 2, 5, 0, 0, 10, 40, 80, 120);
            AddCurve(3, 2, 6, 0, 0, 10, 40, 80, 120);
            var pure = new BiomassConverter().VolumeToBiomass(dbPath, 1, 1, true);
            var mixed = new BiomassConverter().VolumeToBiomass(dbPath, 2, 1, true);

            Assert.That(mixed.HWMerch[50], Is.EqualTo(pure.SWMerch[50] / 2).Within(1e-9));
            Assert.That(mixed.SWFoliage[40], Is.EqualTo(pure.SWFoliage[40] / 2).Within(1e-9));
        }

        [Test]
        public void CurveEndsAtTheFirstZeroAfterMerchantableVolume()
        {
            // The zero at age 40 comes after merchantable volume, so the curve keeps only years 0
            // to 30, which is 31 values.
            AddCurve(1, 1, 5, 0, 0, 50, 90, 0, 0);
            var curves = new BiomassConverter().VolumeToBiomass(dbPath, 1, 1, true);
            Assert.That(curves.SWMerch.Count, Is.EqualTo(31));
        }

        [Test]
        public void VolumeAfterTheCurveHasEndedIsRejected()
        {
            // Volume ends with the zero at age 20, so the volume of 20 at age 30 makes the
            // conversion throw.
            AddCurve(1, 1, 5, 0, 50, 0, 20);
            Assert.That(() => new BiomassConverter().VolumeToBiomass(dbPath, 1, 1, true), Throws.Exception);
        }

        [Test]
        public void CurveWithoutSpeciesGivesNoCurves()
        {
            // GC 9 has no tblGCSpecies rows, so the conversion returns null and does not throw.
            Assert.That(new BiomassConverter().VolumeToBiomass(dbPath, 9, 1, true), Is.Null);
        }

        [Test]
        public void MissingConversionParametersThrow()
        {
            AddCurve(1, 1, 5, 0, 0, 10, 40);
            // Scenario 2 has no tblBioTotalStemwood rows, so the conversion throws.
            Assert.That(() => new BiomassConverter().VolumeToBiomass(dbPath, 1, 2, true), Throws.Exception);
        }

        [Test]
        public void LeadingSpeciesHasTheLargestVolumeAndVolumesAddByAge()
        {
            var yield = new Yield(1, 10);
            yield.AddAgeVolumePairs(new List<AgeVolumePair> { new AgeVolumePair { Age = 0, Volume = 0 }, new AgeVolumePair { Age = 10, Volume = 20 } }, 5, 1);
            // Species 7 reaches a volume of 30 by age 10, more than species 5 reaches, so it
            // becomes SWSpecies.
            yield.AddAgeVolumePairs(new List<AgeVolumePair> { new AgeVolumePair { Age = 0, Volume = 0 }, new AgeVolumePair { Age = 10, Volume = 30 } }, 7, 1);
            var curve = yield.GetInterpolatedSWCurve();
            Assert.That(yield.SWSpecies, Is.EqualTo(7));
            // The interpolated curve holds one value for each year from 0 to 10, with the two
            // species' volumes added. At year 4 this gives 0.4 × (20 + 30) = 20. No hardwood
            // volumes were added, so the HW curve is empty.
            Assert.That(curve.Count, Is.EqualTo(11));
            Assert.That(curve[4], Is.EqualTo(20).Within(1e-9));
            Assert.That(yield.GetInterpolatedHWCurve(), Is.Empty);
        }

        [Test]
        public void SmoothingLeavesCurvesWithTooFewPointsToFit()
        {
            var merch = new List<double> { 5, 6, 7, 8 };
            var foliage = new List<double> { 1, 2, 3, 4, 5 };
            // With four points, the merch curve is too short to fit, so it stays unchanged and
            // MerchParameters is null. The five-point foliage curve is fitted in place: its first
            // value becomes 0, and its value at index 2 stays 3.
            var info = new Smoother().Smooth(2, 1, merch, foliage, new List<double> { 9, 8, 7, 6 });
            Assert.That(merch, Is.EqualTo(new List<double> { 5, 6, 7, 8 }));
            Assert.That(info.MerchParameters, Is.Null);
            Assert.That(info.FoliageParameters, Is.Not.Null);
            Assert.That(foliage[0], Is.EqualTo(0));
            Assert.That(foliage[2], Is.EqualTo(3));
        }

        [Test]
        public void NoSubstitutionPointWhileVolumeStaysBelowTheFittedRange()
        {
            var parameters = new BioTotalStemwood { min_volume = 30 };
            var smoother = new Smoother();
            // A volume list that stays below min_volume gives -1. In the second call, volume first
            // reaches 30 at index 1, but the point returned is 2.
            Assert.That(smoother.GetSubstitutionRegionPoint(new List<double> { 0, 10, 29 }, new double[] { 1, 1, 1 }, parameters), Is.EqualTo(-1));
            Assert.That(smoother.GetSubstitutionRegionPoint(new List<double> { 0, 30, 40 }, new double[] { 1, 0, 0.5 }, parameters), Is.EqualTo(2));
        }

        [Test]
        public void MinimiserRejectsFewerPointsThanParameters()
        {
            var lm = new LMMin<object>();
            var control = new LMMin<object>.lm_control_type();
            lm.lm_initialize_control(ref control);
            // One residual against two parameters is rejected, and the result is reported through
            // control.info.
            lm.lmMinimize(1, 2, new double[] { 1, 1 }, (double[] p, int m, double[] f, object d, ref LMMinInfo i) => { f[0] = p[0]; }, (n, p, m, f, d, fl, it, nf) => { }, null, control);
            Assert.That(control.info, Is.EqualTo(LMMinInfo.InproperInput));
        }

        [Test]
        public void CurveWhoseSpeciesHaveNoVolumesGivesNoCurves()
        {
            // A species row with no yield rows gives null, just as a curve with no species does.
            AddCurve(1, 1, 5);
            Assert.That(new BiomassConverter().VolumeToBiomass(dbPath, 1, 1, true), Is.Null);
        }
    }
}
