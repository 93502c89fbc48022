' Supplies the column mapping and aggregation SQL that the base Aggregator uses to load
' distribution-indicator records. The base Load runs each file record through MappingRules into a
' temp DataTable, saves that table, then runs SQLforAggregation to collapse the temp rows into
' tblDistIndicators. It deletes the temp rows only after that, so the aggregation must run before
' the clear or there is nothing left to sum.
Option Strict Off
Imports GeneralDataUtilities
Imports FlatDBInterface
Public Class AggregateDistIndicators
    Inherits Aggregator

    Public Sub New()
        MyBase.New()


    End Sub

    ''' <summary>
    ''' Keys are indexes into the record read from the file, and values are destination column
    ''' indexes in the DataTable; for example, key 3 copies rec(3) into column 1.
    ''' </summary>
    Public Overrides Function MappingRules() As System.Collections.Hashtable
        Dim htColumnMapping As New Hashtable()

        '''''''''''''''''''''''''''''''''''''''''
        'from DistIndicators.dat column index
        htColumnMapping.Add(1, 3)  'DistType ID
        '''''''''''''''''''''''''''''''''''''''''
        'from CBMexpat.mdb.tblSpatialUnit

        htColumnMapping.Add(2, 2) 'SPU ID
        htColumnMapping.Add(3, 1) 'TimeStep
        '''''''''''''''''''''''''''''''''''''''''
        'from DistIndicators.dat column index
        htColumnMapping.Add(4, 4) 'UserDefdClassSetID
        ' Only key 4 matches the default firstIndexOfClassifierValueID, so it alone becomes a
        ' classifier set ID through GetClassifierSetID; keys 5 to 13 fall to the plain copy branch
        ' and also write their raw values into column 4.
        htColumnMapping.Add(5, 4) 'UserDefdClassSetID
        htColumnMapping.Add(6, 4) 'UserDefdClassSetID
        htColumnMapping.Add(7, 4) 'UserDefdClassSetID
        htColumnMapping.Add(8, 4) 'UserDefdClassSetID
        htColumnMapping.Add(9, 4) 'UserDefdClassSetID
        htColumnMapping.Add(10, 4) 'UserDefdClassSetID
        htColumnMapping.Add(11, 4) 'UserDefdClassSetID
        htColumnMapping.Add(12, 4) 'UserDefdClassSetID
        htColumnMapping.Add(13, 4) 'UserDefdClassSetID
        htColumnMapping.Add(14, 5) 'LandClassID
        ''''''''''''''''''''''''''''''''''''''''''
        'from CBMexpat.mdb.trla_classSetValue 
        'always ascending
        htColumnMapping.Add(15, 6)
        htColumnMapping.Add(16, 7)
        htColumnMapping.Add(17, 8)
        htColumnMapping.Add(18, 9)
        htColumnMapping.Add(19, 10)
        htColumnMapping.Add(20, 11)
        ''''''''''''''''''''''''''''''''''''''''''
        'then avaible from DistIndicators.dat column index

        htColumnMapping.Add(21, 12)


        'aggregatenow 
        Return htColumnMapping
    End Function

    ''' <summary>
    ''' Returns the SQL that sums the records of the tblDistIndicators_temp table
    ''' into the tblDistIndicators table
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function SQLforAggregation() As String
        Dim sSQL As String

        ' Rows that share all grouped key columns become one row whose DistArea and DistProduct
        ' are sums; for example, two temp rows with DistArea 2 and 3 give one row with DistArea 5.
        sSQL = "INSERT INTO tblDistIndicators" & _
                    " (SPUID, DistTypeID, TimeStep, UserDefdClassSetID, " & _
                    "LandClassID, kf2, kf3, kf4, " & _
                    "kf5, kf6, DistArea, DistProduct) " & _
                    "SELECT tblDistIndicators_temp.SPUID, tblDistIndicators_temp.DistTypeID, tblDistIndicators_temp.TimeStep, tblDistIndicators_temp.UserDefdClassSetID, " & _
                    "tblDistIndicators_temp.LandClassID, tblDistIndicators_temp.kf2, tblDistIndicators_temp.kf3, tblDistIndicators_temp.kf4, tblDistIndicators_temp.kf5, tblDistIndicators_temp.kf6, " & _
                    "Sum(tblDistIndicators_temp.DistArea) AS DistArea, Sum(tblDistIndicators_temp.DistProduct) AS DistProduct FROM tblDistIndicators_temp " & _
                    "GROUP BY tblDistIndicators_temp.SPUID, tblDistIndicators_temp.DistTypeID, tblDistIndicators_temp.TimeStep, tblDistIndicators_temp.UserDefdClassSetID, tblDistIndicators_temp.LandClassID, " & _
                    "tblDistIndicators_temp.kf2, tblDistIndicators_temp.kf3, tblDistIndicators_temp.kf4, tblDistIndicators_temp.kf5, tblDistIndicators_temp.kf6 ORDER BY TimeStep"

        Return sSQL
    End Function
End Class
