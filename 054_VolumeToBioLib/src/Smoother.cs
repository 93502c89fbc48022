// Replaces the years before the substitution point of each carbon curve with a fitted curve that starts at 0 and meets the curve there.
using System;
using System.Collections.Generic;
using System.Text;

namespace VolumeToBioLib
{
    public class Smoother
    {
        public class SmoothingInfo
        {
            public int SubstitutionPoint;
            public int Interval;
            public double[] MerchParameters;
            public double[] FoliageParameters;
            public double[] OtherParameters;
            public LMMinInfo MerchInfo = LMMinInfo.Undefined;
            public LMMinInfo FoliageInfo = LMMinInfo.Undefined;
            public LMMinInfo OtherInfo = LMMinInfo.Undefined;

            public override string ToString()
            {
                var sb = new StringBuilder();
                sb.AppendLine("Substitution point: " + SubstitutionPoint + ", interval: " + Interval);
                sb.AppendLine("Merch: " + Describe(MerchParameters, MerchInfo));
                sb.AppendLine("Foliage: " + Describe(FoliageParameters, FoliageInfo));
                sb.Append("Other: " + Describe(OtherParameters, OtherInfo));
                return sb.ToString();
            }

            private static string Describe(double[] parameters, LMMinInfo info)
            {
                if (parameters == null)
                {
                    return "not smoothed (" + info + ")";
                }
                return "a=" + parameters[0] + " b=" + parameters[1] + " c=" + parameters[2] + " (" + info + ")";
            }
        }

        private class FitData
        {
            public double[] Ages;
            public double[] Values;
        }

        public int GetSubstitutionRegionPoint(List<double> Volumes, double[] Proportions, BioTotalStemwood Parameters)
        {
            for (int i = 0; i < Volumes.Count; i++)
            {
                if (Volumes[i] > 0 && Proportions[i] > 0 && Volumes[i] >= Parameters.min_volume)
                {
                    return i;
                }
            }
            return -1;
        }

        public SmoothingInfo Smooth(int SubstitutionPoint, int Interval, List<double> MerchCurve, List<double> FoliageCurve, List<double> OtherCurve)
        {
            var info = new SmoothingInfo() { SubstitutionPoint = SubstitutionPoint, Interval = Interval };
            info.MerchParameters = SmoothCurve(SubstitutionPoint, Interval, MerchCurve, out info.MerchInfo);
            info.FoliageParameters = SmoothCurve(SubstitutionPoint, Interval, FoliageCurve, out info.FoliageInfo);
            info.OtherParameters = SmoothCurve(SubstitutionPoint, Interval, OtherCurve, out info.OtherInfo);
            return info;
        }

        private double[] SmoothCurve(int SubstitutionPoint, int Interval, List<double> Curve, out LMMinInfo Info)
        {
            Info = LMMinInfo.Undefined;
            if (Curve == null || SubstitutionPoint < 1 || SubstitutionPoint >= Curve.Count)
            {
                return null;
            }

            int peak = SubstitutionPoint;
            for (int i = SubstitutionPoint; i < Curve.Count; i++)
            {
                if (Curve[i] > Curve[peak])
                {
                    peak = i;
                }
            }
            int m = peak - SubstitutionPoint + 1;
            if (m < 3 || Curve[peak] <= 0)
            {
                return null;
            }

            var data = new FitData() { Ages = new double[m], Values = new double[m] };
            for (int i = 0; i < m; i++)
            {
                data.Ages[i] = (SubstitutionPoint + i) * Interval;
                data.Values[i] = Curve[SubstitutionPoint + i];
            }

            double[] par = new double[] { Curve[peak], 3.0 / (peak * Interval), 2 };
            var lm = new LMMin<FitData>();
            var control = new LMMin<FitData>.lm_control_type();
            lm.lm_initialize_control(ref control);
            lm.lmMinimize(m, par.Length, par, Evaluate, Print, data, control);
            Info = control.info;
            if (Info == LMMinInfo.InproperInput || Info == LMMinInfo.UserBreak)
            {
                return null;
            }

            double atSubstitution = Model(par, SubstitutionPoint * Interval);
            if (double.IsNaN(atSubstitution) || double.IsInfinity(atSubstitution) || atSubstitution <= 0)
            {
                return null;
            }
            double scale = Curve[SubstitutionPoint] / atSubstitution;
            for (int i = 0; i < SubstitutionPoint; i++)
            {
                Curve[i] = Model(par, i * Interval) * scale;
            }
            return par;
        }

        private static double Model(double[] par, double age)
        {
            return par[0] * Math.Pow(1 - Math.Exp(-Math.Abs(par[1]) * age), Math.Abs(par[2]));
        }

        private static void Evaluate(double[] par, int m_dat, double[] fvec, FitData data, ref LMMinInfo info)
        {
            for (int i = 0; i < m_dat; i++)
            {
                fvec[i] = Model(par, data.Ages[i]) - data.Values[i];
            }
        }

        private static void Print(int n_par, double[] par, int m_dat, double[] fvec, FitData data, int iflag, int iter, int nfev)
        {
        }
    }
}
