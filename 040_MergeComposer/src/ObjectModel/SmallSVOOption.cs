// How small area SVOs are handled; the values are the codes written to suitcase.lst.
namespace MergeComposer.ObjectModel
{
    public enum SmallSVOOption
    {
        SmallAreasRemain = 0,
        ForceMerge = 1,
        RemoveAndSummarize = 2
    }
}
