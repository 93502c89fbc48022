/*
 * A named group of attribute criteria sharing one assumption ID; Attributes starts empty and
 * MergeModel.Fill adds the shared criterion objects to it.
 */
using System;
using System.Collections.Generic;

namespace MergeComposer.ObjectModel
{
    public class MergingAttributeAssumption
    {
        public String Name;
        public Int32 MergingAttributeAssumptionID;
        public List<MergingAttribute> Attributes = new List<MergingAttribute>();
        public override string ToString()
        {
            return Name;
        }
    }
}
