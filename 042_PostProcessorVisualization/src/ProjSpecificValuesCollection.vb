''' <summary>
''' Keeps at most one ProjSpecificValues per category, keyed by the category's enum integer, so a
''' second set for the same category replaces the first. Contains, Add, Modify and Delete all go
''' through that key, and SameAs compares two collections set by set.
''' </summary>
Public Class ProjSpecificValuesCollection

    Private _htProjSpecificValues As Hashtable

    Public Sub New()
        Me._htProjSpecificValues = New Hashtable()
    End Sub

    Private Function Key(ByVal projValues As ProjSpecificValues) As Integer
        'return enumerated value of Project Specific Category (e.g. DistTypeDef, UserDefdClass
        Return projValues.name
    End Function

    ''' <summary>
    ''' Add and Modify call each other only when their own Contains test points the other way, so
    ''' the recursion stops after one hop and both end as insert-or-replace.
    ''' </summary>
    Public Sub Add(ByVal projValues As ProjSpecificValues)
        If Me.Contains(projValues) Then
            Me.Modify(projValues)
        Else
            Me._htProjSpecificValues.Add(Me.Key(projValues), projValues)
        End If
    End Sub

    Public Sub Modify(ByVal projValues As ProjSpecificValues)
        If Me.Contains(projValues) Then
            Me._htProjSpecificValues.Item(Me.Key(projValues)) = projValues
        Else
            Me.Add(projValues)
        End If
    End Sub

    Public Sub Delete(ByVal projvalues As ProjSpecificValues)
        If Me.Contains(projvalues) Then
            Me._htProjSpecificValues.Remove(Me.Key(projvalues))
        End If
    End Sub

    ''' <summary>
    ''' Each set here is looked up in the other collection by category and compared with
    ''' ProjSpecificValues.SameAs; categories held only by the other collection are not checked.
    ''' </summary>
    Public Function SameAs(ByVal anotherProjValuesCollection As ProjSpecificValuesCollection) As Boolean
        For Each projValues As ProjSpecificValues In Me._htProjSpecificValues.Values()
            Dim valuesKey As Object = Me.Key(projValues)
            Dim projValuesStored As ProjSpecificValues = anotherProjValuesCollection.Values()(valuesKey)
            If Not (projValues.SameAs(projValuesStored)) Then 'check table contents
                Return False
            End If
        Next
        Return True
    End Function

    Public Function Values() As Hashtable
        Return Me._htProjSpecificValues
    End Function

    Public Function Contains(ByVal projValues As ProjSpecificValues) As Boolean
        If Me._htProjSpecificValues Is Nothing OrElse Not (Me._htProjSpecificValues.Contains(Me.Key(projValues))) Then
            Return False
        Else
            Return True
        End If
    End Function

End Class
