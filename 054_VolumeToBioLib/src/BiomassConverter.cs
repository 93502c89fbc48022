/*
 * Converts merchantable volume yield curves read from a project database into per-year hardwood
 * and softwood carbon curves for foliage, merch and other pools. VolumeToBiomass loads the yield,
 * the stump parameters and the equation parameters for each leading species. For each year it
 * combines hardwood and softwood volume into one total and records each type's share of it.
 * GetBoudewynPools runs the Boudewyn volume-to-biomass chain year by year on that total.
 * ConvertBoudewynToCBM then moves stump and top from merch into other, halves biomass to carbon,
 * and passes each type's curves to the shared Smoother, raising SmoothingPerformed.
 * VolumeToBiomass sets the stumpParameter field before it calls ConvertBoudewynToCBM, which reads
 * it.
 */
using System.Collections.Generic;
using System.Data.OleDb;
using System;
using System.Text;

namespace VolumeToBioLib
{
    public class BiomassConverter
    {
        /// <summary>
        /// Biomass is multiplied by this to give carbon, so 10 tonnes of biomass become 5 of
        /// carbon.
        /// </summary>
        public const double BiomassToCarbon = 0.5d;

        /// <summary>
        /// Loaded from the database for the yield's spuID inside VolumeToBiomass;
        /// ConvertBoudewynToCBM reads its top and stump percentages, so it must be set before that
        /// method runs.
        /// </summary>
        private StumpParameter stumpParameter;

        /// <summary>
        /// Produces one carbon value per input year for each of the three pools. A null pools array
        /// for a forest type leaves that type's three lists null in the result.
        /// </summary>
        private CBMCurveSet ConvertBoudewynToCBM(int Interval,
                                                 BoudewynPools[] HWBoudewyn, int HWSubstitutionPoint,
                                                 BoudewynPools[] SWBoudewyn, int SWSubstitutionPoint,
                                                 bool Smooth)
        {
            var ret = new CBMCurveSet();

            if (HWBoudewyn != null)
            {
                var HWFoliageCurve = new List<double>();
                var HWMerchCurve = new List<double>();
                var HWOtherCurve = new List<double>();
                for (int i = 0; i < HWBoudewyn.Length; i++)
                {
                    HWFoliageCurve.Add(HWBoudewyn[i].Foliage * BiomassToCarbon);

                    // Both are subtracted from merch and added to other. Proportions are
                    // percentages: 10 gives 0.1.
                    var hwMerchTop = HWBoudewyn[i].MerchStemwood * stumpParameter.HardwoodTopProportion * 0.01;
                    var hwStump = HWBoudewyn[i].MerchStemwood * stumpParameter.HardwoodStumpProportion * 0.01;
                    double hwBark = 0;
                    if (HWBoudewyn[i].TotalStemWood > 0)
                    {
                        // Bark is scaled to the merch share of total stemwood, then reduced by the
                        // top and stump share. With Bark 10, MerchStemwood 40, TotalStemWood 80,
                        // top 10 and stump 5 this gives 10 * 40/80 * (1 - 0.15) = 4.25. When total
                        // stemwood is zero, bark stays 0 and no division happens.
                        hwBark = HWBoudewyn[i].Bark * HWBoudewyn[i].MerchStemwood / HWBoudewyn[i].TotalStemWood * (1 - ((stumpParameter.HardwoodTopProportion * 0.01) + (stumpParameter.HardwoodStumpProportion * 0.01)));
                    }

                    // Merch carbon is (merch stemwood + its bark - stump - top) * 0.5. With
                    // MerchStemwood 40, bark 4.25, stump 2 and top 4 this is 38.25 * 0.5 = 19.125.
                    var hwMerch = (HWBoudewyn[i].MerchStemwood + hwBark - hwStump - hwMerchTop) * BiomassToCarbon;

                    HWMerchCurve.Add(hwMerch);                                        

                    // Other holds everything outside foliage and merch: the total less foliage,
                    // merch stemwood and merch bark, plus the stump and top taken from merch.
                    // Foliage + merch + other therefore always equals Total * 0.5.
                    var hwOther = (HWBoudewyn[i].Total - HWBoudewyn[i].Foliage - HWBoudewyn[i].MerchStemwood - hwBark + hwStump + hwMerchTop) * BiomassToCarbon;
                    HWOtherCurve.Add(hwOther);
                }

                // Smoothing runs only after all years are filled, because the smoother and the
                // event subscribers work on whole curves.
                PerformSmoothing(ForestType.Hardwood, Interval, HWSubstitutionPoint, ref HWFoliageCurve, ref HWMerchCurve, ref HWOtherCurve, Smooth);

                ret.HWFoliage = HWFoliageCurve;
                ret.HWMerch = HWMerchCurve;
                ret.HWOther = HWOtherCurve;
            }


            if (SWBoudewyn != null)
            {
                var SWFoliageCurve = new List<double>();
                var SWMerchCurve = new List<double>();
                var SWOtherCurve = new List<double>();
                for (int i = 0; i < SWBoudewyn.Length; i++)
                {
                    SWFoliageCurve.Add(SWBoudewyn[i].Foliage * BiomassToCarbon);

                    // Same as the hardwood case above.
                    var merchTop = SWBoudewyn[i].MerchStemwood * stumpParameter.SoftwoodTopProportion * 0.01;
                    var stump = SWBoudewyn[i].MerchStemwood * stumpParameter.SoftwoodStumpProportion * 0.01;
                    double bark = 0;
                    if (SWBoudewyn[i].TotalStemWood > 0)
                    {
                        // Mirrors the hardwood bark step, using the softwood top and stump
                        // percentages.
                        bark = SWBoudewyn[i].Bark * SWBoudewyn[i].MerchStemwood / SWBoudewyn[i].TotalStemWood * (1 - ((stumpParameter.SoftwoodTopProportion * 0.01) + (stumpParameter.SoftwoodStumpProportion * 0.01)));
                    }
                    var sw_merch = (SWBoudewyn[i].MerchStemwood + bark - stump - merchTop) * BiomassToCarbon;
                    SWMerchCurve.Add(sw_merch);
                    // As for hardwood, this keeps foliage + merch + other equal to half of Total.
                    var other = (SWBoudewyn[i].Total - SWBoudewyn[i].Foliage - SWBoudewyn[i].MerchStemwood - bark + stump + merchTop) * BiomassToCarbon;
                    SWOtherCurve.Add(other);
                }

                PerformSmoothing(ForestType.Softwood, Interval, SWSubstitutionPoint, ref SWFoliageCurve, ref SWMerchCurve, ref SWOtherCurve, Smooth);

                ret.SWFoliage = SWFoliageCurve;
                ret.SWMerch = SWMerchCurve;
                ret.SWOther = SWOtherCurve;
            }

            return ret;
        }
        /// <summary>
        /// Carbon curves indexed by year. Each hardwood or softwood trio stays null when that type
        /// had no positive volume.
        /// </summary>
        public class CBMCurveSet
        {
            public List<double> SWMerch;
            public List<double> SWOther;
            public List<double> SWFoliage;

            public List<double> HWMerch;
            public List<double> HWOther;
            public List<double> HWFoliage;
        }

        /// <summary>
        /// Biomass pools for one year, already multiplied by the forest type's share of the
        /// combined volume.
        /// </summary>
        private struct BoudewynPools
        {
            public double TotalStemWood;
            public double MerchStemwood;
            public double Bark;
            public double Branch;
            public double Foliage;

            public double Total
            {
                // Merch stemwood is part of TotalStemWood, so it is not added again here.
                get { return TotalStemWood + Bark + Branch + Foliage; }
            }

            public override string ToString()
            {
                // Tab-separated for output; TotalStemWood is not printed.
                return MerchStemwood + "\t" + Bark + "\t" + Branch + "\t" + Foliage + "\t" + Total;
            }
        }

        /// <summary>
        /// Raised from PerformSmoothing once for each forest type that is converted, but only when
        /// at least one handler is attached.
        /// </summary>
        public event SmoothingPerformedEventHandler SmoothingPerformed;
        public delegate void SmoothingPerformedEventHandler(object sender, SmoothingPerformedEventArgs e);
        public class SmoothingPerformedEventArgs : EventArgs
        {
            public Smoother.SmoothingInfo Info;
            public ForestType forestType;
            public List<double> FoliageCurve;
            public List<double> MerchCurve;
            public List<double> OtherCurve;

            public SmoothingPerformedEventArgs(ForestType ForestType, Smoother.SmoothingInfo Info, List<double> FoliageCurve, List<double> MerchCurve, List<double> OtherCurve)
            {
                this.forestType = ForestType;
                this.Info = Info;
                this.FoliageCurve = FoliageCurve;
                this.MerchCurve = MerchCurve;
                this.OtherCurve = OtherCurve;
            }

            public override string ToString()
            {
                var sb = new System.Text.StringBuilder();
                // Only the smoothing info is written; the three curves are left out.
                sb.AppendLine(Info.ToString());
                return sb.ToString();
            }
        }

        /// <summary>
        /// Shared by the substitution-point lookups in VolumeToBiomass and the smoothing calls in
        /// PerformSmoothing.
        /// </summary>
        Smoother smoother = new Smoother();

        private void PerformSmoothing(ForestType forestType, int Interval,int SubstitutionPoint, ref List<double> FoliageCurve, ref List<double> MerchCurve, ref List<double> OtherCurve, bool Enabled)
        {
            // The smoother receives the merch curve first, then foliage and other, which is a
            // different order from this method's parameters.
            Smoother.SmoothingInfo info = smoother.Smooth(SubstitutionPoint, Interval, MerchCurve, FoliageCurve, OtherCurve);

            if (SmoothingPerformed != null)
            {
                // Handlers get the same list objects that ConvertBoudewynToCBM stores in its
                // result, not copies.
                SmoothingPerformed(this, new SmoothingPerformedEventArgs(forestType, info, FoliageCurve, MerchCurve, OtherCurve));
            }
        }        

        

        /// <summary>
        /// Runs the Boudewyn chain on each year's combined merchantable volume V and scales every
        /// pool by Proportions[year]. Proportions must be at least as long as MerchVolumeByYear.
        /// </summary>
        private BoudewynPools[] GetBoudewynPools(List<double> MerchVolumeByYear, double[] Proportions, BioTotalStemwood parameters)
        {
            var pools = new BoudewynPools[MerchVolumeByYear.Count];

            for (int year = 0; year < MerchVolumeByYear.Count; year++)
            {
                pools[year] = new BoudewynPools();
                double V = MerchVolumeByYear[year];

                //Boudewyn equations
                double A = parameters.A * (Math.Pow(V, parameters.B));
                //nonmerch carbon 
                double nonmerch_cf = parameters.k_nonmerch + (parameters.a_nonmerch * Math.Pow(A, parameters.b_nonmerch));

                // The non-merch factor is clamped to the range [1, cap_nonmerch], so non-merch
                // stemwood is never negative and never exceeds (cap - 1) * A.
                if (nonmerch_cf < 1)
                {
                    nonmerch_cf = 1;
                }

                if (nonmerch_cf > parameters.cap_nonmerch)
                {
                    nonmerch_cf = parameters.cap_nonmerch;
                }

                // A factor of 1.2 with A = 50 gives 10 of non-merch stemwood.
                double stemwood_nonmerch = (nonmerch_cf - 1) * A;

                //sapling carbon
                double sapling_cf = parameters.k_sap + (parameters.a_sap * Math.Pow(A + stemwood_nonmerch, parameters.b_sap));

                // The sapling factor is clamped the same way, to the range [1, cap_sap].
                if (sapling_cf < 1)
                {
                    sapling_cf = 1;
                }

                if (sapling_cf > parameters.cap_sap)
                {
                    sapling_cf = parameters.cap_sap;
                }

                // Sapling stemwood grows from merch plus non-merch stemwood. A factor of 1.1 on 60
                // gives 6, so total_biomass is 50 + 10 + 6 = 66.
                double stemwood_sap = (sapling_cf - 1) * (stemwood_nonmerch + A);

                double total_biomass = A + stemwood_nonmerch + stemwood_sap;

                //merch proportions
                double stemwood_merch_prop;
                double bark_prop;
                double branches_prop;
                double foliage_prop;

                // Negative volume ends the whole conversion with an exception; no pools are
                // returned.
                if (V < 0)
                {
                    throw new InvalidOperationException("Merch volume must be greater than or equal to 0");
                }

                // Outside [min_volume, max_volume] the fixed low or high proportions are used, and
                // foliage takes the remainder so that the four proportions sum to 1.
                if (V < parameters.min_volume)
                {
                    stemwood_merch_prop = parameters.low_stemwood_prop;
                    bark_prop = parameters.low_stembark_prop;
                    branches_prop = parameters.low_branches_prop;
                    foliage_prop = 1 - stemwood_merch_prop - bark_prop - branches_prop;
                }
                else if (V > parameters.max_volume)
                {
                    stemwood_merch_prop = parameters.high_stemwood_prop;
                    bark_prop = parameters.high_stembark_prop;
                    branches_prop = parameters.high_branches_prop;
                    foliage_prop = 1 - stemwood_merch_prop - bark_prop - branches_prop;
                }
                else
                {
                    // Between the bounds a multinomial logit is used. Stemwood's share is 1 / (1 +
                    // e^a + e^b + e^c), and bark, branches and foliage each take their own
                    // exponential over the same denominator, so the four shares sum to 1. Each
                    // exponent combines a linear term in V with a term in ln(5 + V).
                    stemwood_merch_prop
                     = 1 / (1 + Math.Exp(parameters.a1 + (parameters.a2 * V) + (parameters.a3 * Math.Log(5 + V)))
                     + Math.Exp(parameters.b1 + (parameters.b2 * V) + (parameters.b3 * Math.Log(5 + V)))
                     + Math.Exp(parameters.c1 + (parameters.c2 * V) + (parameters.c3 * Math.Log(5 + V))));

                    bark_prop
                        = Math.Exp(parameters.a1 + (parameters.a2 * V) + (parameters.a3 * Math.Log(5 + V)))
                        / (1 + Math.Exp(parameters.a1 + (parameters.a2 * V) + (parameters.a3 * Math.Log(5 + V)))
                        + Math.Exp(parameters.b1 + (parameters.b2 * V) + (parameters.b3 * Math.Log(5 + V)))
                        + Math.Exp(parameters.c1 + (parameters.c2 * V) + (parameters.c3 * Math.Log(5 + V))));

                    branches_prop =
                        Math.Exp(parameters.b1 + (parameters.b2 * V) + (parameters.b3 * Math.Log(5 + V)))
                        / (1 + Math.Exp(parameters.a1 + (parameters.a2 * V) + (parameters.a3 * Math.Log(5 + V)))
                        + Math.Exp(parameters.b1 + (parameters.b2 * V) + (parameters.b3 * Math.Log(5 + V)))
                        + Math.Exp(parameters.c1 + (parameters.c2 * V) + (parameters.c3 * Math.Log(5 + V))));

                    foliage_prop = Math.Exp(parameters.c1 + (parameters.c2 * V) + (parameters.c3 * Math.Log(5 + V)))
                        / (1 + Math.Exp(parameters.a1 + (parameters.a2 * V) + (parameters.a3 * Math.Log(5 + V)))
                        + Math.Exp(parameters.b1 + (parameters.b2 * V) + (parameters.b3 * Math.Log(5 + V)))
                        + Math.Exp(parameters.c1 + (parameters.c2 * V) + (parameters.c3 * Math.Log(5 + V))));
                }

                // Treats total_biomass as the stemwood share and scales it up to the whole tree. A
                // total of 66 with a stemwood share of 0.6 gives 110, so bark at a share of 0.1
                // becomes 11.
                var overallProp = total_biomass / stemwood_merch_prop;

                // The share splits the combined-volume result by type: with a share of 0.25, a
                // stemwood total of 66 becomes 16.5.
                pools[year].TotalStemWood = total_biomass * Proportions[year];
                pools[year].MerchStemwood = A * Proportions[year];
                pools[year].Bark = overallProp * bark_prop * Proportions[year];
                pools[year].Branch = overallProp * branches_prop * Proportions[year];
                pools[year].Foliage = overallProp * foliage_prop * Proportions[year];

            }

            return pools;
        }

        /// <summary>
        /// Returns null when GCID has no yield. Otherwise it builds pools only for forest types
        /// whose interpolated curve has a positive sum. A type it skips keeps a null pools array
        /// and a substitution point of -1, which ConvertBoudewynToCBM turns into null curves.
        /// </summary>
        public CBMCurveSet VolumeToBiomass(string ProjectDBPath, int GCID, int RunBiomassConversionScenarioID, bool Smooth)
        {
            var dbo = new DBObject(ProjectDBPath);

            var yield = VolumeToBioData.GetYield(GCID, dbo);
            if (yield == null)
            {
                return null;
            }
            int hwSpeciesID = yield.HWSpecies;
            int swSpeciesID = yield.SWSpecies;
            var hw = yield.GetInterpolatedHWCurve();
            var sw = yield.GetInterpolatedSWCurve();
            int spuID = VolumeToBioData.GetSPUID(GCID, dbo);
            // Must be assigned before the ConvertBoudewynToCBM call at the end of this method.
            stumpParameter = VolumeToBioData.GetStumpParameter(spuID, dbo);

            BoudewynPools[] swBoudewyn = null;
            BoudewynPools[] hwBoudewyn = null;
            int swSustPoint = -1;
            int hwSustPoint = -1;

            if (hw.Count > 0 &&  GetSum(hw) > 0)
            {
                var parameters = VolumeToBioData.GetBioTotalStemwood(spuID, hwSpeciesID, RunBiomassConversionScenarioID, dbo);
                double[] allvolume = new double[hw.Count];
                double[] proportions = new double[hw.Count];
                // Each year's volume is hardwood plus softwood, where the softwood curve reaches
                // that year. The proportion holds hardwood's share: hw 30 and sw 90 give a total
                // of 120 and a share of 0.25.
                for (int i = 0; i < hw.Count; i++)
                {
                    if (sw.Count > 0 && i < sw.Count)
                    {
                        allvolume[i] = sw[i];
                    }
                    allvolume[i] += hw[i];

                    // The equality test gives share 1 when softwood adds nothing. It also gives
                    // share 1 when both volumes are zero, so 0/0 is never computed.
                    if (allvolume[i] == hw[i]) { proportions[i] = 1; }
                    else { proportions[i] = hw[i] / allvolume[i]; }
                }

                // Pools and substitution point both use the combined volume with the hardwood
                // parameters; the share then reduces the result to hardwood's part.
                hwBoudewyn = GetBoudewynPools(ToList(allvolume), proportions, parameters);
                hwSustPoint = smoother.GetSubstitutionRegionPoint(ToList(allvolume), proportions, parameters);
            }

            if (sw.Count > 0 && GetSum(sw) > 0)
            {
                var parameters = VolumeToBioData.GetBioTotalStemwood(spuID, swSpeciesID, RunBiomassConversionScenarioID, dbo);
                double[] allvolume = new double[sw.Count];
                double[] proportions = new double[sw.Count];
                // Mirrors the hardwood loop over sw.Count years, with the proportion holding
                // softwood's share.
                for (int i = 0; i < sw.Count; i++)
                {
                    if (hw.Count > 0 && i < hw.Count)
                    {
                        allvolume[i] = hw[i];
                    }
                    allvolume[i] += sw[i];
                    if (allvolume[i] == sw[i]) { proportions[i] = 1; }
                    else { proportions[i] = sw[i] / allvolume[i]; }
                }
                swBoudewyn = GetBoudewynPools(ToList(allvolume), proportions, parameters);
                swSustPoint = smoother.GetSubstitutionRegionPoint(ToList(allvolume), proportions, parameters);
            }

            return ConvertBoudewynToCBM(1, hwBoudewyn, hwSustPoint, swBoudewyn, swSustPoint, Smooth);
        }

        /// <summary>
        /// An empty sequence gives 0, which VolumeToBiomass treats as no volume.
        /// </summary>
        private double GetSum(IEnumerable<double> Doubles)
        {
            double sum = 0;

            foreach (var d in Doubles)
            {
                sum+= d;
            }

            return sum;
        }

        /// <summary>
        /// Copies any sequence into a new list; used to hand the arrays built above to methods that
        /// take List&lt;double&gt;.
        /// </summary>
        private List<double> ToList(IEnumerable<double> Doubles)
        {
            var doubleList = new List<double>();

            foreach (var d in Doubles)
            {
                doubleList.Add(d);
            }

            return doubleList;
        }
    }
}
