Imports [Global].StringUtilities
Imports System.Data
Imports System.Data.Odbc

''' <summary>
''' Serialization also covers the values list, so its elements must be serializable too.
''' </summary>
<Serializable()> _
Public Class AppliedFilter
       Inherits Filter


	' note: they are arraylists because the where clause will join the items with OR in the case of a single  filter, all values in the array list are OR'd together;  with multiple filters, a single array list is prepared for the Where clause by OR-ing the elements.  Then, the whole Filter Where Clause is ANDed (or AND NOT'd if _negated is true) with all other Where clauses of all other filters. 
	Private _appliedFilterValues As ArrayList ' dynamic rules, in which the Filter's values are retrieved from the Fusion RRDB 
	Private _negated As Boolean

	Public Sub New(ByVal ruleID As Integer, ByVal categoryName As String, ByVal sqlToGetValues As String, ByVal sqlRuleTemplate As String, ByVal valuesAreText As Boolean, ByVal isDynamicCategory As Boolean, ByVal valueSeparator As String, ByVal description As String, ByVal filteredTablenColName As String, ByVal fullRRDBpathNname As String, ByVal appliedFilterValues As ArrayList, ByVal negated As Boolean)
           MyBase.New(ruleID, categoryName, sqlToGetValues, sqlRuleTemplate, valuesAreText, isDynamicCategory, valueSeparator, description, filteredTablenColName)
		' The list is stored as given, not copied, so later changes made by the caller show up
		' in Values and Rule.
		Me._appliedFilterValues = appliedFilterValues
		Me._negated = negated
	End Sub

       ' transform an existing filter object's values into appliedFilterValues (ArrayList) because 
       ' we're continuing to utilize SQL-where templates stored in the rules table in VisualRules 
       ' for both; 
       ' there are two kinds of filters; one in which the possible choices for the filter are contained 
       ' in the categoryfiltervalues.mdb of Fusion, and those in which the possible choices are stored 
       ' in a field of a record in the RRDB 
       Public Sub New(ByVal filterObject As Filter, ByVal appliedFilterValues As ArrayList, ByVal negated As Boolean)
           MyBase.New(filterObject.RuleID, filterObject.CategoryName, filterObject.SQLToGetFilterValues, filterObject.SQLRuleTemplate, filterObject.ValuesAreText, filterObject.IsDynamicCategory, filterObject.ValueSeparator, filterObject.Description, filterObject.FilteredTableNColName)
           Me._appliedFilterValues = appliedFilterValues
           Me._negated = negated
       End Sub

	''' <summary>
	''' The copy shares the source's value list. With a Nothing source, the values stay Nothing
	''' and _negated stays False.
	''' </summary>
	Public Sub New(ByVal anotherAppliedFilter As AppliedFilter)
		MyBase.New(anotherAppliedFilter) ' keep in mind that it won't get your current fullRRDBpathNname; we're just initializing with the base class 
		If Not anotherAppliedFilter Is Nothing Then
			Me._appliedFilterValues = anotherAppliedFilter._appliedFilterValues
			Me._negated = anotherAppliedFilter._negated
		End If
	End Sub

	Public ReadOnly Property Values() As ArrayList
		Get
			Return _appliedFilterValues
		End Get
	End Property

	''' <summary>
	''' The where text is built from the values held at the time of the call. The RRDB path is
	''' supplied on each call instead of being stored.
	''' </summary>
	Public Function Rule(ByVal rrdbFullPathnName As String) As String
		Return MyBase.Rule(Me._appliedFilterValues, rrdbFullPathnName)
	End Function
	Public Function [IsNegated]() As Boolean
		Return _negated
	End Function
	''' <summary>
	''' Builds display text such as "Site = {A}" or, when negated, "Site &lt;&gt; {A}". With
	''' more than one value, the PostVisAnyOf resource text goes before the braces.
	''' </summary>
	Public Overrides Function ToString() As String
		Dim ret As String = Me.CategoryName
		Dim curItemStr As String = ""
		Dim curItem As Object ' handles string and integer AppliedFilter Value just the same; 
		If _negated Then
			ret &= " <> "
		Else
               ret &= " = "
		End If
		If (Not _appliedFilterValues Is Nothing) AndAlso _appliedFilterValues.Count > 1 Then
               ret &= String.Format("{0} ", GetStringResource("PostVisAnyOf"))
		End If
		ret &= "{"
		If Not Me._appliedFilterValues Is Nothing Then
			For Each curItem In Me._appliedFilterValues
				curItemStr &= curItem.ToString.Trim & ", "
			Next
		End If
		If Not (curItemStr Is Nothing) AndAlso curItemStr.Trim <> "" Then
			' Only the last comma is removed, since ", ".Length - 1 is 1, and Trim drops the
			' space after it, so "A, B, " becomes "A, B".
			curItemStr = curItemStr.Remove(curItemStr.LastIndexOf(","), ", ".Length - 1).Trim
		End If
		ret &= curItemStr & "}"
		Return ret
	End Function

End Class
