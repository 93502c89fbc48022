using System;
using System.Data;

namespace MergeComposer.ObjectModel
{
    /// <summary>
    /// One tolerance check on a field. SaveSuitCase stores both bounds as Single, so precision
    /// beyond float is lost.
    /// </summary>
    public class MergingTolerance
    {
        public Int32 MergingToleranceAssumptionID;
        public Int32 MergingToleranceLookupID;
        public MergingCategory Category;
        public MergingSubCategory SubCategory;
        public MergingField Field;
        public double LowerBound;
        public double UpperBound;
        public DataRow RowOrigin;

        /// <summary>
        /// Only used for rows that already exist; a new tolerance marked deleted is still inserted
        /// by SaveSuitCase.
        /// </summary>
        public Boolean IsDeleted;
        public override string ToString()
        {
            return "" + Category + ", " + SubCategory + ", " + Field + 
                ", Lower: " + LowerBound + ", Upper: " + UpperBound;
        }
    }
}
