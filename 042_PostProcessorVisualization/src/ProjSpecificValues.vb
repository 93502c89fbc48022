' Loads one category of project lookup pairs, disturbance type IDs to names or user-defined class
' IDs to descriptions, from a results database over ODBC into a Hashtable, or wraps a table the
' caller already has. The category picks both the query and the toString text, and the loaded
' table can then be compared by key or joined into one display string.
Imports System.Data.Odbc
Imports [Global]

''' <summary>
''' Utility class that holds project specific values like Disturbance Types or User Defined Classes
''' </summary>
''' <remarks></remarks>
Public Class ProjSpecificValues

    Private _htValues As Hashtable 'holds projectspecific values ( DisturbanceTypeID - Dist. Type Name or User Defd Class ID - Class Desc)

    Public Enum projSpecificCategories
        DisturbanceType
        Classifiers
    End Enum

    Public name As projSpecificCategories

    Public Sub New(ByVal categoryName As projSpecificCategories, ByVal rrdbPathnName As String)
        '1. read from DB on HD for current value
        Me.name = categoryName
        _htValues = New Hashtable
        LoadValues(rrdbPathnName)
    End Sub

    Public Sub New(ByVal categoryName As projSpecificCategories, ByVal ht As Hashtable)
        Me.name = categoryName
        Me._htValues = ht
    End Sub

    Private Sub LoadValues(ByVal rrdbPathnName As String)
        'Read values from the Project from its ResultsDB
        Dim strSQL As String = ""
        Select Case name
            Case projSpecificCategories.Classifiers
                strSQL = "Select UserDefdClassID, ClassDesc from tblUserDefdClasses"
            Case projSpecificCategories.DisturbanceType
                strSQL = "Select DistTypeID, DistTypeName from tblDisturbanceType"
        End Select
        Dim cn As New OdbcConnection(Options.getInstance("", True).ConnectionStringWithoutPath & rrdbPathnName)
        cn.Open()
        Try
            Dim cmd As New OdbcCommand(strSQL, cn)
            Dim r As OdbcDataReader = cmd.ExecuteReader
            Try
                While r.Read
                    ' Column 0 is the key and column 1 the value; a repeated ID makes
                    ' Hashtable.Add throw, and the Finally blocks still close the reader and the
                    ' connection.
                    Me._htValues.Add(r.Item(0), r.Item(1))
                End While
            Finally
                r.Close()
            End Try
        Finally
            cn.Close()
        End Try
    End Sub

    Public Function Values() As Hashtable
        Return _htValues
    End Function

    ''' <summary>
    ''' Only this instance's keys are checked: a key absent from the other table reads as Nothing
    ''' and fails unless the local value is also Nothing, and extra keys in the other table are
    ''' ignored.
    ''' </summary>
    Public Function SameAs(ByVal anotherProjValues As ProjSpecificValues) As Boolean
        Dim k As Object

        For Each k In _htValues.Keys
            If Not Object.Equals(Me._htValues(k), anotherProjValues.Values.Item(k)) Then
                Return False
            End If
        Next
        Return True
    End Function

    Public Overrides Function toString() As String
        Return name.toString()
    End Function

    ''' <summary>
    ''' Order follows the Hashtable and is not sorted; values Fire and Harvest with ", " build
    ''' "Fire, Harvest, ", then the last separator is cut to give "Fire, Harvest". An empty table
    ''' gives "".
    ''' </summary>
    Public Function ValuesToDisplay(ByVal valueSeparator As String) As String
        Dim retVal As String = ""
        For Each val As String In Me._htValues.Values
            retVal = retVal & val
            retVal = retVal & valueSeparator
        Next
        If Not (retVal Is Nothing) Then
            If retVal.IndexOf(valueSeparator) >= 0 Then
                retVal = retVal.Remove(retVal.LastIndexOf(valueSeparator), valueSeparator.Length)
            End If
        End If

        Return retVal
    End Function

End Class
