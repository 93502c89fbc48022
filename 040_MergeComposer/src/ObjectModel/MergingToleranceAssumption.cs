/*
 * A named group of tolerance criteria sharing one assumption ID; Tolerances starts empty and is
 * filled by MergeModel.Fill.
 */
using System;
using System.Collections.Generic;

namespace MergeComposer.ObjectModel
{
    public class MergingToleranceAssumption
    {
        public String Name;

        public Int32 MergingToleranceAssumptionID;
        public List<MergingTolerance> Tolerances = new List<MergingTolerance>();
        public override string ToString()
        {
            return Name;
        }
    }
}
