Option Strict Off
Option Explicit On 
Imports System.Text
Public Class Makelist
    Public ReadOnly Property sbMkList() As String
        Get
            Return sb.ToString()
        End Get
    End Property

    Dim sb As New StringBuilder()
    Const _initTSAFileName As String = "initTSA001.txt"
    Public Enum Constants
        TYPE_AGE_FILE_SPATIAL = 3
        TYPE_AGE_FILE = 4
        THRESHOLD_AREA = 0
        GC_STATUS = 1
        GC_TYPE = 2
        MAX_PASSES = 30
        NUMBER_OF_PROVINCES = 1
    End Enum
    ''' <summary>
    ''' Writes the list-file header in a fixed order: file name, age-file type (3 spatial, 4
    ''' otherwise), threshold area 0, GC status 1, GC type 2, max passes 30, then the contents
    ''' of sbTemp. Each number ends with a space before CRLF.
    ''' </summary>
    Sub New(ByVal IsSpatial As Boolean, ByRef sbTemp As StringBuilder)
        sb.Append(_initTSAFileName & vbCrLf)
        If IsSpatial Then
            sb.AppendFormat("{0} " & vbCrLf, CInt(Constants.TYPE_AGE_FILE_SPATIAL))
        Else
            sb.AppendFormat("{0} " & vbCrLf, CInt(Constants.TYPE_AGE_FILE))
        End If
        sb.AppendFormat("{0} " & vbCrLf, CInt(Constants.THRESHOLD_AREA))
        sb.AppendFormat("{0} " & vbCrLf, CInt(Constants.GC_STATUS))
        sb.AppendFormat("{0} " & vbCrLf, CInt(Constants.GC_TYPE))
        '0= for .d00/1= for .d01/="0 for .i00/1 for .100"
        'threshold area sets to zero 
        '0 for All/ 1 for Spatial Version
        '1 for Current Growth Curves
        '2 for ENC Growth Curves
        'Max passes set to something high like 30
        sb.AppendFormat("{0} " & vbCrLf, CInt(Constants.MAX_PASSES))
        sb.Append(sbTemp.ToString)

    End Sub
End Class
