/*
 * A category ID and its display name; ToString returns the name.
 */
using System;

namespace MergeComposer.ObjectModel
{
    public class MergingCategory
    {
        public Int32 CategoryID;
        public String Name;
        public override string ToString()
        {
            return Name; 
        }
    }
}
