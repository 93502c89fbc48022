/*
 * Holds one run's merge settings and its attribute and tolerance assumptions. MergeModel.Fill
 * builds it from a run row, SaveSuitCase writes it back, and GetSuitCaseFile renders it as text.
 */
using System;

namespace MergeComposer.ObjectModel
{
    public class MergeSuitcase
    {
        public Int32 RunID;
        public String RunAssumptionName;

        public Boolean MergingOn;
        public Boolean BiasedMerging;
        public Boolean PreInsertion;
        public Boolean DeleteZeroAreas;
        public Boolean NegativeDiffMerging;
        public SmallSVOOption SmallSVOOption;
        public int MaxNumberOfMergeCandidates;
        public Single SmallSVOCriteria;

        public MergingAttributeAssumption AttributeAssumption;
        public MergingToleranceAssumption ToleranceAssumption;

        public override string ToString()
        {
            return "RunID: " + RunID + ", " + RunAssumptionName;
        }
    }
}
