' Lists seven chart styles, each pinned to an explicit integer from zero to six.
Option Strict On
Option Explicit On 

Imports Welvevik.VB.Comments
Imports StringUtilities


Namespace ChartTypes
Public Enum ChartType
    Barchart = 0
    Area = 1
    Line = 2
    Bump = 3
    StackedGraph = 4
    StackedPercentage = 5
    Radar = 6
End Enum

End Namespace
