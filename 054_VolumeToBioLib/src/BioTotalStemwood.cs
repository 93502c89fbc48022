/*
 * Holds one set of stemwood-to-biomass conversion parameters as public double fields.
 * VolumeToBioData.GetBioTotalStemwood fills every field from the same-named column of one
 * tblBioTotalStemwood row.
 */
namespace VolumeToBioLib
{
    public class BioTotalStemwood
    {
        public double A;
        public double B;
        public double a_nonmerch;
        public double b_nonmerch;
        public double k_nonmerch;
        public double cap_nonmerch;
        public double a_sap;
        public double b_sap;
        public double k_sap;
        public double cap_sap;
        public double a1;
        public double a2;
        public double a3;
        public double b1;
        public double b2;
        public double b3;
        public double c1;
        public double c2;
        public double c3;
        /// <summary>
        /// The volume bounds and the low/high proportion pairs below are copied as stored, with no
        /// range or ordering check here.
        /// </summary>
        public double min_volume;
        public double max_volume;
        public double low_stemwood_prop;
        public double high_stemwood_prop;
        public double low_stembark_prop;
        public double high_stembark_prop;
        public double low_branches_prop;
        public double high_branches_prop;
        public double low_foliage_prop;
        public double high_foliage_prop;
    }
}
