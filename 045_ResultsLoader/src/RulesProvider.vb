Imports System.Data.Odbc

''' <summary>
''' Holds all rules of one rule version in a shared DataSet loaded from the Access rules
''' database, and hands out copies filtered by file-name pattern.
''' </summary>
Public Class RulesProvider

	Protected Const SOURCE_REP_RELATION_NAME As String = "SourceRepRulesRelation"
	Protected Const SOURCE_COLMAP_RELATION_NAME As String = "SourceColMapRulesRelation"

	Protected Shared allRules As DataSet
	Protected Shared rulesLoaded As Boolean
	Protected Shared daHashtable As Hashtable
	Protected Shared rulesVersionID As Integer = 0

	''' <summary>
	''' Only a nonzero ID overwrites the shared rulesVersionID that AltFileNamePattern uses. On
	''' a reload, the three tables are cleared and refilled in place, so the relations and
	''' adapters made on the first load are kept. rulesLoaded is set only when the fill
	''' succeeds; on failure the DataSet is dropped so the next call loads it afresh, and the
	''' error is passed on.
	''' </summary>
	Public Shared Sub LoadAllRules(ByVal rulesVersionID As Integer)
		Dim reloadRules As Boolean

		If rulesVersionID <> 0 Then

			RulesProvider.rulesVersionID = rulesVersionID

		End If

		If allRules Is Nothing Then

			allRules = New DataSet("AllRules")

		Else

			reloadRules = True
			With allRules

				.Tables("tblColumnMapping").Clear()
				.Tables("tblRepFieldsRule").Clear()
				.Tables("tblRecSourceRule").Clear()

			End With

		End If

		Dim odbcConnStr As String = "Driver={Microsoft Access Driver (*.mdb)};DBQ=" + Options.getInstance("", True).conversionRulesDBNameAndPath
		Dim daColMapping, daRepFieldsRule, daRecSourceRule As OdbcDataAdapter
		Dim strSelectColMapping, strSelectRepFieldsrule, strSelectRecSourceRule As String
		Dim cn As OdbcConnection = New OdbcConnection(odbcConnStr)

		strSelectRecSourceRule = "SELECT tblRecSourceRule.* FROM tblRecSourceRule WHERE tblRecSourceRule.RuleVersionID = " & rulesVersionID

		daRecSourceRule = New OdbcDataAdapter(strSelectRecSourceRule, cn)
		' AddWithKey loads primary key information, so Fill matches rows by key instead of
		' appending duplicates.
		daRecSourceRule.MissingSchemaAction = MissingSchemaAction.AddWithKey

		' Child rules are limited to those whose source rule has this version, by joining on
		' RecSourceRuleID.
		strSelectRepFieldsRule = "SELECT tblRepFieldsRule.* FROM tblRecSourceRule, tblRepFieldsRule WHERE tblRepFieldsRule.RecSourceRuleID=tblRecSourceRule.RecSourceRuleID AND tblRecSourceRule.RuleVersionID=" & rulesVersionID

		daRepFieldsRule = New OdbcDataAdapter(strSelectRepFieldsRule, cn)
		daRepFieldsRule.MissingSchemaAction = MissingSchemaAction.AddWithKey

		strSelectColMapping = "SELECT tblColumnMapping.* FROM tblRecSourceRule, tblColumnMapping WHERE tblColumnMapping.RecSourceRuleID=tblRecSourceRule.RecSourceRuleID AND tblRecSourceRule.RuleVersionID=" & rulesVersionID

		daColMapping = New OdbcDataAdapter(strSelectColMapping, cn)
		daColMapping.MissingSchemaAction = MissingSchemaAction.AddWithKey

		Try

			If Not cn.State = ConnectionState.Open Then

				cn.Open()

			End If

			daRecSourceRule.Fill(allRules, "tblRecSourceRule")
			daRepFieldsRule.Fill(allRules, "tblRepFieldsRule")
			daColMapping.Fill(allRules, "tblColumnMapping")

			If Not reloadRules Then

				' Relations are created only on the first load. Each child row must match a
				' source rule by RecSourceRuleID, which the version join in the child queries
				' ensures. GetRulesSubset depends on these relations to find child rows.
				allRules.Relations.Add(SOURCE_REP_RELATION_NAME, _
					allRules.Tables("tblRecSourceRule").Columns("RecSourceRuleID"), _
					allRules.Tables("tblRepFieldsRule").Columns("RecSourceRuleID"))

				allRules.Relations.Add(SOURCE_COLMAP_RELATION_NAME, _
					allRules.Tables("tblRecSourceRule").Columns("RecSourceRuleID"), _
					allRules.Tables("tblColumnMapping").Columns("RecSourceRuleID"))

			End If

			' Column 0 is taken as the key. Its seed is set to the database maximum plus one,
			' so rows added locally get IDs after the existing ones.
			With allRules.Tables("tblRecSourceRule").Columns(0)

				.AutoIncrement = True
				'the above line of the code compare the seed value in .net for Access
				'if it is same as in Access then the following is unnecessary
				.AutoIncrementSeed = GetAutoIncrementSeed("tblRecSourceRule", cn)

			End With

			With allRules.Tables("tblColumnMapping").Columns(0)

				.AutoIncrement = True
				.AutoIncrementSeed = GetAutoIncrementSeed("tblColumnMapping", cn)

			End With

			' Adapters are stored under keys 0 (column mapping), 1 (rep fields) and 2 (source
			' rule), and only from the first load.
			If Not reloadRules Then

				daHashtable = New Hashtable

				With daHashtable

					.Add(0, daColMapping)
					.Add(1, daRepFieldsRule)
					.Add(2, daRecSourceRule)

				End With

			End If

			rulesLoaded = True

		Catch e As Exception

			allRules = Nothing
			rulesLoaded = False

			If Not cn.State = ConnectionState.Closed Then

				cn.Close()

			End If

			System.Console.WriteLine("Error caught in RulesProvider.vb, LoadAllRules Method: " + ControlChars.CrLf + e.Message)
			Throw

		Finally

			If Not cn.State = ConnectionState.Closed Then

				cn.Close()

			End If

		End Try

	End Sub

	''' <summary>
	''' Works on a copy of all rules. Every source rule whose FileNamePattern differs from the
	''' argument is removed along with its rep-field and column-mapping children, so only rows
	''' for this pattern remain. Single quotes are doubled for the filter expression.
	''' </summary>
	Public Shared Function GetRulesSubset(ByVal fileNamePattern As String) As Rules

		Dim theRules As DataSet
		Dim drRecSourceRule, drRepFieldsRule, drColMapping As DataRow
		Dim drRepFieldsRules, drColMappings As DataRow()

		theRules = allRules.Copy()

		For Each drRecSourceRule In theRules.Tables("tblRecSourceRule").Select("FileNamePattern <> '" & Replace(fileNamePattern, "'", "''") & "'")

			drRepFieldsRules = drRecSourceRule.GetChildRows(SOURCE_REP_RELATION_NAME)
			With theRules.Tables("tblRepFieldsRule").Rows

				For Each drRepFieldsRule In drRepFieldsRules
					.Remove(drRepFieldsRule)
				Next

			End With

			drColMappings = drRecSourceRule.GetChildRows(SOURCE_COLMAP_RELATION_NAME)
			With theRules.Tables("tblColumnMapping").Rows

				For Each drColMapping In drColMappings
					.Remove(drColMapping)
				Next

			End With

			theRules.Tables("tblRecSourceRule").Rows.Remove(drRecSourceRule)

		Next

		theRules.Tables("tblRecSourceRule").Select()
		theRules.Tables("tblRepFieldsRule").Select()
		theRules.Tables("tblColumnMapping").Select()

		'We need to create a new RULES DATASET
		Return New Rules(theRules)

	End Function

	''' <summary>
	''' Reads element 0 of the match, so a pattern with no source rule throws. A DBNull
	''' AltFileNamePattern gives an empty string.
	''' </summary>
	Public Shared ReadOnly Property AltFileNamePattern(ByVal fileNamePattern As String) As String

		Get
			Dim drRecSourceRule As DataRow
			Dim dt As DataTable = allRules.Tables("tblRecSourceRule")

			drRecSourceRule = dt.Select("RuleVersionID = " & rulesVersionID & _
			" AND FileNamePattern = '" & Replace(fileNamePattern, "'", "''") & "'")(0)

			If Not Convert.IsDBNull(drRecSourceRule("AltFileNamePattern")) Then

				Return CType(drRecSourceRule("AltFileNamePattern"), String)

			Else

				Return String.Empty

			End If

		End Get
		
		End Property

	''' <summary>
	''' Maps each distinct FileNamePattern to its PostfixSQL, or to Nothing when that is null.
	''' For a repeated pattern, only the first row's PostfixSQL is kept.
	''' </summary>
	Public Shared Function GetFileNamePatternTable() As Hashtable

		Dim htFileNamePatterns As Hashtable

		Dim drRecSourceRule As DataRow
		Dim drRecSourceRules() As DataRow

		htFileNamePatterns = New Hashtable
		drRecSourceRules = allRules.Tables("tblRecSourceRule").Select()

		For Each drRecSourceRule In drRecSourceRules

			If Not htFileNamePatterns.Contains(drRecSourceRule("FileNamePattern")) Then

				If Convert.IsDBNull(drRecSourceRule("PostfixSQL")) Then

					htFileNamePatterns.Add(drRecSourceRule("FileNamePattern"), Nothing)

				Else

					htFileNamePatterns.Add(drRecSourceRule("FileNamePattern"), drRecSourceRule("PostfixSQL"))


				End If


			End If

		Next

		Return htFileNamePatterns

	End Function

	''' <summary>
	''' Lists distinct destination tables in the order first seen: every ParentTableName, then
	''' every non-null ChildTableName not already listed.
	''' </summary>
	Public Shared Function GetDestTableList() As ArrayList

		Dim als As ArrayList
		Dim drs() As DataRow
		Dim dr As DataRow
		Dim tblName As String

		als = New ArrayList
		drs = allRules.Tables("tblRecSourceRule").Select()

		For Each dr In drs

			tblName = CType(dr("ParentTableName"), String)

			If Not als.Contains(tblName) Then

				als.Add(tblName)

			End If
			
		Next

		'really should put check in here about database
		'constraints preventing deletions of records from
		'this table if child table(s) has records
		drs = allRules.Tables("tblRepFieldsRule").Select()

		For Each dr In drs 'this bit goes thru child table entries; no need to remove
			' pre-existing parent table log entries, if a child table is same as
			' a parent table, that record will be overridden automatically by
			' a structure like Hashtable

			If Not dr("ChildTableName") Is DBNull.Value Then

				tblName = CType(dr("ChildTableName"), String)

				If Not als.Contains(tblName) Then

					als.Add(tblName)

				End If

			End If

		Next

		Return als

	End Function

	''' <summary>
	''' Returns one past the largest value of the table's first column in the database, or 1
	''' when the table is empty; for example, a maximum of 41 gives 42. The connection must
	''' already be open.
	''' </summary>
	Protected Shared Function GetAutoIncrementSeed(ByVal tableName As String, ByRef cn As OdbcConnection) As Integer

		Dim dt As DataTable = allRules.Tables(tableName)
		Dim command As OdbcCommand
		Dim strSQL As String

		dt.Columns(0).AutoIncrement = True 'to avoid bad sql error below

		strSQL = "SELECT max(" + tableName + "." + dt.Columns(0).ColumnName + ") AS " + _
		"nextAutoIncrementNumber FROM " + tableName + ";"
		command = New OdbcCommand(strSQL, cn)

		If Convert.IsDBNull(command.ExecuteScalar()) Then

			Return 1

		Else

			Return CType(command.ExecuteScalar(), Integer) + 1

		End If

	End Function
End Class
