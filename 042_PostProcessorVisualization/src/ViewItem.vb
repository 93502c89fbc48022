' Holds a view's name, Guid and the enumEditorNames value it was created with, and orders such
' items by name. CompareTo and Compare both compare Name with String.CompareTo, so sorting
' ViewItems, whether by the items themselves or with an instance passed as the comparer, gives
' name order; the Guid plays no part. The parameterless constructor leaves every field at its
' default, and Editor has no setter, so it keeps the enum's default unless the three-argument
' constructor is used.
Option Strict On
Option Explicit On

Imports [Global].StringUtilities
Imports Welvevik.VB.Comments

<VBXC_Summary("A quick way to reference an IView's name via GUID.")> _
Public Class ViewItem
    Implements IComparer, IComparable


    Dim _Name As String
    Dim _GUID As Guid
    Dim _editorUsedToCreateTheView As enumEditorNames

    Public Sub New()
        'needed for the serialization
    End Sub

    Public Sub New(ByVal theName As String, ByVal theGUID As Guid, ByVal editorCreatedTheView As enumEditorNames)
        _Name = theName
        _GUID = theGUID
        _editorUsedToCreateTheView = editorCreatedTheView
    End Sub

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Name As String)
            _Name = Name
        End Set
    End Property

    Public Property GUID() As Guid
        Get
            Return _GUID
        End Get
        Set(ByVal gd As Guid)
            _GUID = gd
        End Set
    End Property

    Public ReadOnly Property Editor() As enumEditorNames
        Get
            Return _editorUsedToCreateTheView
        End Get
    End Property

    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then
            ' Any item sorts after Nothing.
            Return 1
        End If


        If Not TypeOf obj Is ViewItem Then
            Throw New ArgumentException(GetStringResource("TypeOfObjInCompareToMustBeViewItem"))
        End If


        Dim lv2 As ViewItem = CType(obj, ViewItem)
        ' String.CompareTo is culture-sensitive, and a Nothing Name on the argument counts as
        ' smaller, so this item returns 1.
        Return _Name.CompareTo(lv2.Name)

    End Function

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' Nothing sorts before any item and two Nothings are equal, which agrees with CompareTo
        ' placing an item after Nothing.
        If x Is Nothing AndAlso y Is Nothing Then
            Return 0 'both are nothing
        ElseIf x Is Nothing AndAlso Not y Is Nothing Then
            Return -1 'y is considered "bigger"
        ElseIf Not x Is Nothing AndAlso y Is Nothing Then
            Return 1 'x is considered "bigger"
        End If

        ' This check runs only after the null cases, so Nothing paired with any object, even one
        ' that is not a ViewItem, returns without throwing.
        If Not TypeOf x Is ViewItem OrElse Not TypeOf y Is ViewItem Then
            Throw New ArgumentException(GetStringResource("TypeOfParamsInCompareMustBeViewItem"))
        End If

        Dim lv1 As ViewItem = CType(x, ViewItem)
        Dim lv2 As ViewItem = CType(y, ViewItem)
        Return lv1.Name.CompareTo(lv2.Name)

    End Function
End Class
