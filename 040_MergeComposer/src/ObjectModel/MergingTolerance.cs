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
        /// SaveSuitCase deletes the row of a tolerance marked deleted, and does not insert a new
        /// one.
        /// </summary>
        public Boolean IsDeleted;
        public override string ToString()
        {
            return "" + Category + ", " + SubCategory + ", " + Field + 
                ", Lower: " + LowerBound + ", Upper: " + UpperBound;
        }
    }
}
