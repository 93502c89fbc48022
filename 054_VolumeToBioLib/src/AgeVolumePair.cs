// One point of a species yield curve from tblYieldLookup.
namespace VolumeToBioLib
{
    public class AgeVolumePair
    {
        public int Age;
        public double Volume;
    }
}
