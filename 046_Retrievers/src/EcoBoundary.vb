''' <summary>
''' Holds one row of ecological boundary parameters as read-only numbers. The constructor copies
''' thirteen columns of a DataRow by position, and the properties only return those copies. Nothing
''' changes the fields after construction, so each instance is a fixed snapshot of its row.
''' </summary>
Public Class EcoBoundary
    Private _ID As Integer
    Private _SoftwoodFoliageFallRate As Double
    Private _HardwoodFoliageFallRate As Double
    Private _StemAnnualTurnOverRate As Double
    Private _SoftwoodBranchTurnOverRate As Double
    Private _HardwoodBranchTurnOverRate As Double
    Private _SoftwoodStemSnagToDOM As Double
    Private _HardwoodStemSnagToDOM As Double
    Private _SoftwoodBranchSnagToDOM As Double
    Private _HardwoodBranchSnagToDOM As Double
    Private _AvgDOM As Double
    Private _AvgAge As Double
    Private _DecayMult As Double

    ''' <summary>
    ''' Columns must come in this order, with 0 as the ID and 1 to 12 as the rates and averages.
    ''' Each cell is converted implicitly to Integer or Double, so a DBNull or non-numeric cell
    ''' throws and no instance is created. The row is only read, although it is passed ByRef.
    ''' </summary>
    Sub New(ByRef row As DataRow)
        _ID = row(0)
        _SoftwoodFoliageFallRate = row(1)
        _HardwoodFoliageFallRate = row(2)
        _StemAnnualTurnOverRate = row(3)
        _SoftwoodBranchTurnOverRate = row(4)
        _HardwoodBranchTurnOverRate = row(5)
        _SoftwoodStemSnagToDOM = row(6)
        _HardwoodStemSnagToDOM = row(7)
        _SoftwoodBranchSnagToDOM = row(8)
        _HardwoodBranchSnagToDOM = row(9)
        _AvgDOM = row(10)
        _AvgAge = row(11)
        _DecayMult = row(12)
    End Sub
    ReadOnly Property ID() As Integer
        Get
            Return _ID
        End Get
    End Property
    ReadOnly Property SoftwoodFoliageFallRate() As Double
        Get
            Return _SoftwoodFoliageFallRate
        End Get
    End Property
    ReadOnly Property HardwoodFoliageFallRate() As Double
        Get
            Return _HardwoodFoliageFallRate
        End Get
    End Property
    ReadOnly Property StemAnnualTurnOverRate() As Double
        Get
            Return _StemAnnualTurnOverRate
        End Get
    End Property
    ReadOnly Property SoftwoodBranchTurnOverRate() As Double
        Get
            Return _SoftwoodBranchTurnOverRate
        End Get
    End Property
    ReadOnly Property HardwoodBranchTurnOverRate() As Double
        Get
            Return _HardwoodBranchTurnOverRate
        End Get
    End Property
    ReadOnly Property SoftwoodStemSnagToDOM() As Double
        Get
            Return _SoftwoodStemSnagToDOM
        End Get
    End Property
    ReadOnly Property HardwoodStemSnagToDOM() As Double
        Get
            Return _HardwoodStemSnagToDOM
        End Get
    End Property
    ReadOnly Property SoftwoodBranchSnagToDOM() As Double
        Get
            Return _SoftwoodBranchSnagToDOM
        End Get
    End Property
    ReadOnly Property HardwoodBranchSnagToDOM() As Double
        Get
            Return _HardwoodBranchSnagToDOM
        End Get
    End Property
    ''' <summary>
    ''' This property and the next two have public names that differ from their backing fields, so
    ''' trace columns by field name.
    ''' </summary>
    ReadOnly Property AverageDOMPoolSize() As Double
        Get
            Return _AvgDOM
        End Get
    End Property
    ReadOnly Property AverageAge() As Double
        Get
            Return _AvgAge
        End Get
    End Property
    ReadOnly Property DecayMultiplier() As Double
        Get
            Return _DecayMult
        End Get
    End Property
End Class
