using System.Collections.Generic;
using System.Data.OleDb;
using System.Data.Common;

namespace VolumeToBioLib
{
    public class Yield
    {
        /// <summary>
        /// MinValue lets the first curve always become the leading species, even when its sum is 0.
        /// </summary>
        private double LeadingHWSum = double.MinValue;
        private double LeadingSWSum = double.MinValue;
        public int IncrementInterval;

        /// <summary>
        /// Adds a list of age/volume pairs for a species and forest type to this yield
        /// </summary>
        /// <param name="Curve"></param>
        /// <param name="SpeciesID"></param>
        /// <param name="ForestTypeID"></param>
        public void AddAgeVolumePairs(List<AgeVolumePair> Curve, int SpeciesID,int ForestTypeID)
        {

            // The interval is taken from the first two ages of the first multi-point curve. The
            // ages are assumed to be evenly spaced at that step.
            if (IncrementInterval == 0 && Curve.Count > 1)
            {
                IncrementInterval = Curve[1].Age - Curve[0].Age; 
            }

            if (ForestTypeID == (int)ForestType.Softwood)
            {
                var sum = 0.0d;
                foreach (var v in Curve)
                {
                    sum += v.Volume;
                }
                // The leading species is the one with the largest total volume. On a tie the
                // earlier one stays. Volumes from all species are summed by age.
                if (sum > LeadingSWSum)
                {
                    LeadingSWSum = sum;
                    SWSpecies = SpeciesID;
                }

                foreach (var v in Curve)
                {
                    if (SWValueData.ContainsKey(v.Age))
                    {
                        SWValueData[v.Age] += v.Volume;
                    }
                    else
                    {
                        SWValueData.Add(v.Age, v.Volume);
                    }

                }
            }
            else
            {
                var sum = 0.0d;
                foreach (var v in Curve)
                {
                    sum += v.Volume;
                }
                if (sum > LeadingHWSum)
                {
                    LeadingHWSum = sum;
                    HWSpecies = SpeciesID;
                }

                foreach (var v in Curve)
                {
                    if (HWValueData.ContainsKey(v.Age))
                    {
                        HWValueData[v.Age] += v.Volume;
                    }
                    else
                    {
                        HWValueData.Add(v.Age, v.Volume);
                    }
                }
            }

        }

        public Yield(int GCID,int IncrementInterval)
        {
            this.GCID = GCID;
            HWValueData = new SortedDictionary<int, double>();
            SWValueData = new SortedDictionary<int, double>();
            this.IncrementInterval = IncrementInterval;
        }

        /// <summary>
        /// Will return the points in the Hardwood curve, and interpolate based on the age increment
        /// </summary>
        /// <returns></returns>
        public List<double> GetInterpolatedHWCurve()
        {
            return GetInterpolatedCurve(HWValueData);
        }

        /// <summary>
        /// Will return the points in the softwood curve, and interpolate based on the age increment
        /// </summary>
        /// <returns></returns>
        public List<double> GetInterpolatedSWCurve()
        {
            return GetInterpolatedCurve(SWValueData);
        }

        /// <summary>
        /// This emits IncrementInterval points per span and then the last point. For example, ages
        /// 0, 10, 20 with interval 10 give 21 yearly values. Uneven age gaps would misalign the
        /// years.
        /// </summary>
        private List<double> GetInterpolatedCurve(SortedDictionary<int,double> Values)
        {
            var ret = new List<double>();
                        
            double[] x_data = new double[Values.Count];
            double[] volumes = new double[Values.Count];
            int index = 0;
            foreach (var kv in Values)
            {
                x_data[index] = kv.Key;
                volumes[index] = kv.Value;
                index++;
            }

            //create all the years in the yield curve
            for (int i = 0; i < x_data.Length - 1; i++)
            {
                //find the slope between this year and the next year
                var slope = (volumes[i + 1] - volumes[i]) / (x_data[i + 1] - x_data[i]);
                // crossing point for this line
                var yInt = -slope * x_data[i] + volumes[i];
                // Points x_data[i] through x_data[i] + IncrementInterval - 1 are emitted. The next
                // span starts at x_data[i + 1].
                for (int j = 0; j < IncrementInterval; j++)
                {
                    //actual volume at this year
                    var v = slope * (j + x_data[i]) + yInt;
                    ret.Add(v);
                }
            }

            //account for the actual end point (can't interpolate)
            if (volumes.Length > 0)
            {
                // An empty dictionary gives an empty list, and a single age gives just that value.
                ret.Add(volumes[volumes.Length - 1]);
            }

            return ret;
        }

        public int GCID { get; private set; }
        public int HWSpecies { get; private set; }
        public int SWSpecies { get; private set; }
        public SortedDictionary<int, double> HWValueData { get; private set; }
        public SortedDictionary<int, double> SWValueData { get; private set;}
    }
}
