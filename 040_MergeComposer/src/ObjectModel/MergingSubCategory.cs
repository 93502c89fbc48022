// A subdivision of a merging category; names stored as "unknown" are shown as "-".
using System;

namespace MergeComposer.ObjectModel
{
    public class MergingSubCategory
    {
        public Int32 SubCategoryID;
        public String Name;
        public override string ToString()
        {
            return Name;
        }
    }
}
