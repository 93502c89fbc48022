''' <summary>
''' Wraps one DataRow so callers can read and write its fields by column position or by name, with
''' every change going straight to that row.
''' </summary>
Public Class RuleRecord

	Protected _row As DataRow

	Public Sub New(ByRef dr As DataRow)
		MyBase.New
		Me._row = dr
	End Sub

	Default Public Property Item(ByVal intIndex As Integer) As Object
		Get
			Return Me._row(intIndex)
		End Get
		Set(ByVal Value As Object)
			Me._row(intIndex) = Value
		End Set
	End Property

	Default Public Property Item(ByVal strIndex As String) As Object
		Get
			Return Me._row(strIndex)
		End Get
		Set(ByVal Value As Object)
			Me._row(strIndex) = Value
		End Set
	End Property

End Class
