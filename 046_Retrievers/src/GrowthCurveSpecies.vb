''' <summary>
''' Holds one growth-curve species record taken from a DataRow and exposes its four integer IDs as
''' read-only properties. The values are set only in the constructor and never change afterward. An
''' instance built without a row keeps all four at zero.
''' </summary>
Public Class GrowthCurveSpecies
#Region "class level declarations"
    Private _gcSpeciesID As Integer
    Private _SpeciesID As Integer
    Private _MerchantabilityID As Integer
    Private _GCType As Integer
#End Region
#Region "Constructor"
    Public Sub New(Optional ByVal row As DataRow = Nothing)
        Try
            If Not row Is Nothing Then
                ' Columns are read by position, so the row's source must keep these IDs at indexes
                ' 0, 2, 4 and 5, while indexes 1 and 3 are skipped. Each cell is converted
                ' implicitly from Object to Integer.
                _gcSpeciesID = row.Item(0)
                _SpeciesID = row.Item(2)
                _MerchantabilityID = row.Item(4)
                _GCType = row.Item(5)
            End If
        Catch ex As Exception
            ' A cell that cannot convert, such as DBNull, ends up here, where the failure is
            ' traced and then rethrown to the caller.
            Trace.WriteLine("Error creating growth curve species object! ")
            Throw ex
        End Try
    End Sub
#End Region
#Region "class properties"
    ''' <summary>
    ''' Each getter returns the field set by the constructor.
    ''' </summary>
    Public ReadOnly Property GCSpeciesID() As Integer
        Get
            Try
                Return _gcSpeciesID
            Catch ex As Exception
                Trace.WriteLine("Error in the Property GCSpeciesID of the growth curve species object! ")
                Throw ex
            End Try
        End Get
    End Property
    Public ReadOnly Property SpeciesID() As Integer
        Get
            Try
                Return _SpeciesID
            Catch ex As Exception
                Trace.WriteLine("Error in the Property SpeciesID of the growth curve species object! ")
                Throw ex
            End Try
        End Get
    End Property
    Public ReadOnly Property MerchantabilityID() As Integer
        Get
            Try
                Return _MerchantabilityID
            Catch ex As Exception
                Trace.WriteLine("Error in the Property MerchantabilityID of the growth curve species object! ")
                Throw ex
            End Try
        End Get
    End Property
    Public ReadOnly Property GCType() As Integer
        Get
            Try
                Return _GCType
            Catch ex As Exception
                Trace.WriteLine("Error in the Property GCType of the growth curve species object! ")
                Throw ex
            End Try
        End Get
    End Property

#End Region

End Class
