''' <summary>
''' Three modes with explicit values 0, 1 and 2, in the order listed.
''' </summary>
Public Enum SmallAreaSVOMode
    SmallAreasRemain = 0
    ForceMerge = 1
    RemoveAndSummarize = 2
End Enum
