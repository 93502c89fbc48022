// Stump and top proportions (percentages of merchantable stemwood) of one SPU, from tblRunGrowthTopStumpProportion.
namespace VolumeToBioLib
{
    public class StumpParameter
    {
        public double HardwoodStumpProportion;
        public double HardwoodTopProportion;
        public double SoftwoodStumpProportion;
        public double SoftwoodTopProportion;
    }
}
