' Answers named rule lookups against a DataSet holding rule tables, reading each value from the
' first row of tblRecSourceRule or tblRepFieldsRule. It hands out tblColumnMapping rows as
' RuleRecord objects keyed by ArrayElementID. Disposing a Rules object also disposes the DataSet
' it was given.
Imports System.Data

Public Class Rules
	Implements IDisposable

	Protected _dsRules As DataSet
	Private _disposed As Boolean

	Public Sub New(ByRef ds As DataSet)
		Me._dsRules = ds
	End Sub

	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		Me.Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

	Public Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
		If Not Me._disposed Then
			If disposing Then
				Me._dsRules.Dispose()
			End If
		End If
		Me._disposed = True
	End Sub

	Default Public ReadOnly Property Item(ByVal strIndex As String) As Object
		Get
			Try
				' Names listed here are read from tblRepFieldsRule, and any other name is taken as
				' a column of tblRecSourceRule; HasRepeatingColumns is True when tblRepFieldsRule
				' has any row.
				Select Case strIndex
					Case "ForeignKeyFieldIDs", "RepKeyFieldIDs"
						Return CreateIntegerArrayFor(strIndex, "tblRepFieldsRule")
					Case "HasRepeatingColumns"
						Return (Me._dsRules.Tables("tblRepFieldsRule").Rows.Count() <> 0)
					Case "WritesToMultTables", "NumParentPrimKeyFields", "ChildTableName", "FirstRepeatedArrayItem", "ColumnsPerRepeat", "NumReps", "RepKeyDataImplied", "RepKeyValuesSQL"
						Return DBValue(strIndex, "tblRepFieldsRule")
					Case Else	'Rule In tblRecSourceRule
						Return DBValue(strIndex, "tblRecSourceRule")
				End Select

			Catch e As Exception

				' The error is only written out; the getter then ends without a value and returns
				' Nothing.
				System.Console.WriteLine("Error caught in Rules.vb, ReadRecord Method: " + ControlChars.CrLf + e.Message)

			End Try

		End Get
	End Property

	Public Function RuleRecHashtable() As Hashtable

		Return ParentRuleRecHashtable()

	End Function

	Public Function ParentRuleRecHashtable() As Hashtable

		Return GetRuleRecHashtable("NOT IsChildTableField")

	End Function

	Public Function ChildTableRuleRecHashtable() As Hashtable

		Return GetRuleRecHashtable("IsChildTableField")

	End Function

	Protected Function GetRuleRecHashtable(ByVal strFilter As String) As Hashtable

		' The filter tests the boolean IsChildTableField column; if two selected rows share an
		' ArrayElementID, Hashtable.Add throws.
		Dim drCols() As DataRow = _dsRules.Tables("tblColumnMapping").Select(strFilter)
		Dim ht As New Hashtable(drCols.Length)
		Dim i As Integer

		For i = 0 To drCols.Length - 1
			ht.Add(CType(drCols(i)("ArrayElementID"), Integer), New RuleRecord(drCols(i)))
		Next

		Return ht

	End Function

	Protected Function CreateIntegerArrayFor(ByVal strIndex As String, ByVal strTableName As String) As Integer()

		'there will be only one reocrd here, because the where clause results in a DataRow
		'with Unique Column Order, and that primary key id will be ("" + 1 repeats)
		'OR ("NumberOfParentPrimaryKeyFields"), depending on whether the record has any 
		'repeating Fields
		Dim strIDs As String = CType(Me._dsRules.Tables(strTableName).Rows(0)(strIndex), String)
		Dim strSplit() As Char = {CType(",", Char)}
		' The column holds a comma-separated list, so "3,5,7" becomes {3, 5, 7}; a non-numeric
		' entry makes the conversion throw.
		Dim strIDArray() As String = strIDs.Split(strSplit)
		Dim intIDs(strIDArray.Length - 1) As Integer
		Dim i As Integer

		For i = 0 To intIDs.Length - 1
			intIDs(i) = CType(strIDArray(i), Integer)
		Next

		Return intIDs

	End Function

	Protected Function DBValue(ByVal strIndex As String, ByVal strTableName As String) As Object

		Dim tbl As DataTable = _dsRules.Tables(strTableName)

		If tbl.Rows.Count = 0 Then

			' With no rows, only tblRepFieldsRule gets a default based on column type: an empty
			' string, False, or 0 for any other type. A DBNull in an existing row is defaulted the
			' same way below.
			Select Case strTableName
				Case "tblRepFieldsRule"

					Select Case tbl.Columns(strIndex).DataType.Name.ToUpper()

						Case "STRING"
							Return String.Empty
						Case "BOOLEAN"
							Return False
						Case Else
							Return 0

					End Select

			End Select

		Else

			If Convert.IsDBNull(tbl.Rows(0)(strIndex)) Then

				Select Case tbl.Columns(strIndex).DataType.Name.ToUpper()

					Case "STRING"
						Return String.Empty
					Case "BOOLEAN"
						Return False
					Case Else
						Return 0

				End Select

			Else

				Return tbl.Rows(0)(strIndex)

			End If

		End If

		' This is reached only for an empty tblRecSourceRule, where no case matched, so the
		' function returns Nothing.
		tbl = Nothing

	End Function

	Protected Overrides Sub Finalize()
		MyBase.Finalize()

		'may not have to do anything here, IDisposable pattern handles all this
	End Sub

End Class
