Imports System.IO
Imports [Global]

Public Class ucFilterTab
    Inherits System.Windows.Forms.UserControl

    Private _imageOf_tblFilterRules As New DataTable
    ''' <summary>
    ''' Copies of the rule tables, kept so that the RRDB isn't read each time a filter is asked.
    ''' </summary>
    Private _imageOf_tblFilterEffectedColumns As New DataTable
    Private _imageOf_tblFiltersForEachTable As New DataTable
    Private _imageOf_tblCategory As New DataTable
    Private _filterID As Integer
    Private _version As Integer
    Private _qryCategory As String
    Private _filters As ArrayList
    Private _appliedFilters As ArrayList
    Private Const MULTI_COL_FILTERVALUES_SEPARATOR As String = " AND "

    ''' <summary>
    ''' The event passes the same list instance the control keeps in _appliedFilters.
    ''' </summary>
    Public Event listOfAppliedFiltersModified(ByVal appliedFilters As ArrayList)


    ''' <summary>
    ''' Initializes a new instance of the <see cref="ucFilterTab"/> class.
    ''' </summary>
    ''' <param name="qryCategory">Name of the current query in the project.</param>
    ''' <param name="versionID">version of the desired in BVEV.</param>
    ''' <param name="listOfAppliedFilters">The list of filters that are already applied.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal qryCategory As String, ByVal versionID As Integer, ByVal listOfAppliedFilters As ArrayList)
        MyBase.New()
        ' The UI culture is set before InitializeComponent because ApplyResources reads
        ' CurrentUICulture to pick the localized texts.
        Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        ' This call is needed by the Windows Form Designer.
        InitializeComponent()
        _version = versionID
        _qryCategory = qryCategory
        _filters = New ArrayList
        ' The caller's list is kept by reference, so ApplyFilter and RemoveFilter change that same
        ' list, and the event hands it back.
        _appliedFilters = listOfAppliedFilters
        LoadFilters()
        ' LoadFilters runs once here and again each time the RRDB in the options changes.
        AddHandler ucRRDBofOptionsManager.GetInstance().rrdbInOptionsIsChanged, AddressOf LoadFilters
    End Sub

    Public ReadOnly Property AppliedFilters() As ArrayList
        Get
            Return Me._appliedFilters
        End Get
    End Property

    ''' <summary>
    ''' Handles the SelectedIndexChanged event of the cmbFilterCategories control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
    ''' <remarks></remarks>
    Private Sub cmbFilterCategories_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFilterCategories.SelectedIndexChanged
        Try
            ' An item that is not a Filter throws InvalidCastException, which hides the values
            ' group. No selection casts to Nothing, and DisplayFilterValues hides the group for
            ' that too.
            Dim f As Filter = CType(Me.cmbFilterCategories.SelectedItem, Filter)
            DisplayFilterValues(f)
        Catch ex As InvalidCastException
            Me.grbFilterValues.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Handles the CheckedChanged event of the chkSelectAll control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
    ''' <remarks></remarks>
    Private Sub chkSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelectAll.CheckedChanged
        Dim listOfAllItems As ArrayList = New ArrayList
        Dim aFilterValue As Object
        For Each aFilterValue In Me.clbFilterValues.Items
            listOfAllItems.Add(aFilterValue)
        Next
        ' Every item takes the state of chkSelectAll, so unticking it also clears ticks made by
        ' hand.
        For Each aFilterValue In listOfAllItems
            Me.clbFilterValues.SetItemChecked(Me.clbFilterValues.Items.IndexOf(aFilterValue), Me.chkSelectAll.Checked)
        Next
    End Sub

    ''' <summary>
    ''' Handles the CheckedChanged event of the chkNot control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
    ''' <remarks></remarks>
    Private Sub chkNot_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNot.CheckedChanged
    End Sub

#Region "not for Filters"
    ''' <summary>
    ''' Handles the LinkClicked event of the llblSelectRRDB control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
    ''' <remarks></remarks>
    Private Sub llblSelectRRDB_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblSelectRRDB.LinkClicked
        ucRRDBofOptionsManager.GetInstance.ChangeCurrentRRDB()
    End Sub

#End Region


    ''' <summary>
    ''' Gets the name of the filter defined by <paramref name="filterID"/> and <paramref name="version"/>.
    ''' </summary>
    ''' <param name="filterID">Defines filters ID in the rrdb.</param>
    ''' <param name="version">Defines version of the result that we want to load its filters.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFilterName(ByVal filterID As Integer, ByVal version As Integer) As String()
        ' Two slots, but the static branch fills only index 0; the other stays Nothing and
        ' LoadFilters skips it.
        Dim values(1) As String
        Dim rowFilterID As DataRow()
        Dim i As Integer
        ' Both values are integers, so the filter expression needs no quoting.
        rowFilterID = _imageOf_tblFilterRules.Select("ID = " & filterID & " AND [Version] = " & version)
        If rowFilterID.Length < 0 Then
            Throw New Exception(String.Format(StringUtilities.GetStringResource("FilterNotFound"), filterID))
            'no filter found
        ElseIf rowFilterID.Length > 1 Then
            Throw New Exception(StringUtilities.GetStringResource("NonUniqueFIlterID"))
            'more than one row with the same filterID
        End If
        Dim sqlGen As SQLGenerator
        ' For a dynamic category, the Category column holds a query run on the results database,
        ' and each row's first column becomes one filter name. Otherwise Category is a resource
        ' key suffix that gives one localized name.
        If CType(rowFilterID(0)("IsCategoryCreatedDynamically"), Boolean) Then
            sqlGen = New SQLGenerator(Path.Combine(Options.getInstance("", True).RunResultsDbPath, Options.getInstance("", True).RunResultsDbFileName))
            Dim dataTable As DataTable = sqlGen.performQuery(rowFilterID(0)("Category").ToString, Path.Combine(Options.getInstance("", True).RunResultsDbPath, Options.getInstance("", True).RunResultsDbFileName))
            ' ReDim values(n) makes n+1 slots, so the last slot stays Nothing; LoadFilters drops
            ' it with the empty-name check.
            ReDim values(dataTable.Rows.Count)
            For i = 0 To dataTable.Rows.Count - 1
                values.SetValue(dataTable.Rows(i)(0), i)
            Next
        Else
            Dim result As String = StringUtilities.GetStringResource("PostVisFilterName" & rowFilterID(0)("Category").ToString)
            values.SetValue(result, 0)
        End If
        Return values
    End Function


    ''' <summary>
    ''' Gets the applicable filters.
    ''' </summary>
    ''' <returns>An <see cref="ArrayList"/> containing the list of filter IDs</returns>
    ''' <remarks></remarks>
    Private Function GetApplicableFilters() As ArrayList
        Dim textSQLofFilterID As String
        Dim strVersion As String
        Dim i As Integer
        Dim cat As String = frmBVEvTwo.GetEnglishCategoryName(_qryCategory)
        ' The category table is matched on the English category name. Single quotes are doubled
        ' for the DataTable filter syntax.
        Dim rowsOfApplicableCategories As DataRow() = _imageOf_tblCategory.Select("[Category Name] = '" & Replace(cat, "'", "''") & "'")
        ' Exactly one category row is required; none and several both raise the same message.
        If rowsOfApplicableCategories.Length < 1 Then
            Throw New Exception(String.Format(StringUtilities.GetStringResource("NOApplicableFilter"), _qryCategory))
        ElseIf rowsOfApplicableCategories.Length > 1 Then
            Throw New Exception(String.Format(StringUtilities.GetStringResource("NOApplicableFilter"), _qryCategory))
        End If
        ' The Category ID from tblCategory is what tblFiltersForEachTable stores as [Table Id].
        Dim tableID As Integer = rowsOfApplicableCategories(0)("Category ID")
        Dim rowsOfApplicableFilterIDs() As DataRow = _imageOf_tblFiltersForEachTable.Select("[Table Id] = " & tableID)
        textSQLofFilterID = ""
        For i = 0 To rowsOfApplicableFilterIDs.Length - 1
            ' For filter ids 3 and 7 at version 2 this builds "ID = 3 OR ID = 7 OR ", and the next
            ' steps turn it into "(ID = 3 OR ID = 7) AND (version = 2)".
            textSQLofFilterID = textSQLofFilterID & "ID = " & CInt(rowsOfApplicableFilterIDs(i)("Filter Id")) & " OR "
        Next
        If Not (textSQLofFilterID Is Nothing OrElse textSQLofFilterID.Trim = "") Then
            ' Only the last "OR" is cut, and Trim removes the spaces around it.
            textSQLofFilterID = textSQLofFilterID.Remove(textSQLofFilterID.LastIndexOf("OR"), "OR".Length).Trim
            textSQLofFilterID = "(" & textSQLofFilterID & ") AND (version = " & _version & ")"
            Dim rowsOfApplicableFilters() As DataRow = _imageOf_tblFilterRules.Select(textSQLofFilterID)
            Dim listOfApplicableFilters As New ArrayList
            For i = 0 To rowsOfApplicableFilters.Length - 1
                listOfApplicableFilters.Add(rowsOfApplicableFilters(i)("ID"))
            Next
            Return listOfApplicableFilters
        End If
        Return New ArrayList
    End Function

    ''' <summary>
    ''' Loads filters and put them in PostVisCategoryTab
    ''' </summary>
    ''' <remarks>used as handler of the rrdbInOptionsIsChanged event</remarks>
    Private Sub LoadFilters()
        Try
            ' With no RRDB path set, the filter groups are hidden and the link label asks for one.
            If Not (ucRRDBofOptionsManager.GetInstance.rrdbFullPathnName Is Nothing OrElse ucRRDBofOptionsManager.GetInstance.rrdbFullPathnName.Trim = "") Then
                Me.grbFilterCategories.Visible = True
                Me.grbFilterValues.Visible = True
                Me.llblSelectRRDB.Visible = False
                Dim rdb As New RulesDB
                ' All four rule tables are re-read on every call, so an RRDB change replaces the
                ' cached copies before any lookup below.
                _imageOf_tblFilterEffectedColumns = rdb.GetRuleTable("tblFilterEffectedColumns")
                _imageOf_tblFilterRules = rdb.GetRuleTable("tblFilterRules")
                _imageOf_tblFiltersForEachTable = rdb.GetRuleTable("tblFiltersForEachTable")
                _imageOf_tblCategory = rdb.GetRuleTable("tblCategory")

                Dim listOfCheckedItems As New ArrayList
                For Each anItem As Object In Me.clbFilterValues.CheckedItems
                    listOfCheckedItems.Add(anItem)
                Next

                Dim listOfFilters As ArrayList = GetApplicableFilters()
                ' Both lists are emptied before refilling, so a reload neither duplicates
                ' categories nor keeps values from the previous RRDB.
                Me.cmbFilterCategories.Items.Clear()
                Me.clbFilterValues.Items.Clear()
                Dim filterID As Integer
                For Each filterID In listOfFilters
                    Dim filterNames() As String = GetFilterName(filterID, Me._version)
                    Dim filterRuleRow As DataRow = GetFilterRuleRow(filterID, _version)
                    ' Exactly one effected-column row must exist for the filter ID; otherwise
                    ' GetFilterRuleID throws and the whole load falls into the Catch.
                    Dim FilterEffectedColumn As String = GetFilterRuleID(_imageOf_tblFilterEffectedColumns, "FilterID", filterID)("TableNColNameToWhichFilterValuesApply").ToString
                    Dim filterName As String
                    ' A dynamic category yields one Filter per returned name, all sharing the same
                    ' ID and rule row.
                    For Each filterName In filterNames
                        If Not filterName = Nothing AndAlso Not filterName.Trim = "" Then
                            ' A DBNull in the boolean columns comes back as Nothing, and CBool
                            ' turns that into False.
                            Dim f As New Filter(filterID, _
                                                filterName, _
                                                RowValue(filterRuleRow, "RulesForGettingFilterValues", "").ToString, _
                                                RowValue(filterRuleRow, "RulesForApplyingUserSelectedFilterValues", "").ToString(), _
                                                CBool(RowValue(filterRuleRow, "IsTextFilterValue")), _
                                                CBool(RowValue(filterRuleRow, "IsCategoryCreatedDynamically")), _
                                                RowValue(filterRuleRow, "FilterValueSeparator", "").ToString, _
                                                RowValue(filterRuleRow, "CategoryDescription", "").ToString, _
                                                FilterEffectedColumn)
                            Me.cmbFilterCategories.Items.Add(f)
                        End If
                    Next
                Next
            Else
                'Since there isn't any rrdb
                Me.grbFilterCategories.Visible = False
                Me.grbFilterValues.Visible = False
                Me.llblSelectRRDB.Visible = True
                Me.llblSelectRRDB.Text = String.Format(StringUtilities.GetStringResource("NoRRDBForFilters"), vbNewLine)
                Me.llblSelectRRDB.Enabled = True
            End If
        Catch ex As Exception
            ' Any failure while loading hides both groups and shows the label disabled with the
            ' error text, so the link cannot be used from this state. The message is also logged
            ' as a warning.
            Me.grbFilterCategories.Visible = False
            Me.grbFilterValues.Visible = False
            Me.llblSelectRRDB.Visible = True
            Me.llblSelectRRDB.Text = StringUtilities.GetStringResource("ExceptionWhileLoadingFilters")
            Me.llblSelectRRDB.Enabled = False
            Logger.Log.WriteLine(StringUtilities.GetStringResource("ExceptionWhileLoadingFilters") & vbNewLine & vbNewLine & ex.Message, Logger.EnumModule.LogIcons.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Gets the filter rule row based on the filter's ID and its version
    ''' </summary>
    ''' <param name="filterId">The filter's ID we are looking for.</param>
    ''' <param name="version">The filter's version</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFilterRuleRow(ByVal filterId As Integer, ByVal version As Integer) As DataRow
        Dim filterRuleRows() As DataRow = _imageOf_tblFilterRules.Select("ID = " & filterId & " AND Version = " & version)
        ' Exactly one rule row per ID and version is accepted; several and none each raise their
        ' own message.
        If Not filterRuleRows Is Nothing AndAlso filterRuleRows.Length = 1 Then
            GetFilterRuleRow = filterRuleRows(0)
        ElseIf Not filterRuleRows Is Nothing AndAlso filterRuleRows.Length > 1 Then
            Throw New Exception(StringUtilities.GetStringResource("NonUniqueFIlterID"))
        Else
            Throw New Exception(String.Format(StringUtilities.GetStringResource("FilterNotFound"), filterId))
        End If
    End Function

    ''' <summary>
    ''' Returns the value of the <paramref name="fieldName"/>. If database column is null, returns <paramref name="returnNothingAs"/>.
    ''' </summary>
    ''' <param name="row">The row to be processed. If Nothing, nothing will be returned</param>
    ''' <param name="fieldName">Name of the row field. If Nothing, nothing will be returned</param>
    ''' <param name="returnNothingAs">The values that will be returned if database value is Nothing</param>
    ''' <returns></returns>
    Private Function RowValue(ByVal row As DataRow, ByVal fieldName As String, Optional ByVal returnNothingAs As Object = Nothing) As Object
        ' Nothing here means no row or no field name. returnNothingAs is used only when the field
        ' holds DBNull.
        If row Is Nothing OrElse fieldName Is Nothing OrElse fieldName.Trim = "" Then
            Return Nothing
        End If
        If Convert.IsDBNull(row(fieldName)) Then
            Return returnNothingAs
        Else
            Return row(fieldName)
        End If
    End Function

    Private Sub DisplayFilterValues(ByVal selectedFilter As Filter)
        If Not selectedFilter Is Nothing Then
            Me.grbFilterValues.Visible = True
            With selectedFilter
                Dim sqlOfFilterValues As String = Me.SQLForDisplayingFilterValues(.RuleID)
                Me.RunSQLtoDisplayFilterValues(sqlOfFilterValues, .CategoryName)
                Me.grbFilterValues.Text = .CategoryName
                ' _filterID is set only after the values have been queried and shown.
                _filterID = .RuleID
            End With
        Else
            Me.grbFilterValues.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Generates the sql for displaying the filter values based form selectedFilterID 
    ''' </summary>
    ''' <param name="selectedFilterID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SQLForDisplayingFilterValues(ByVal selectedFilterID As Integer) As String
        Dim filterCategorySQL As String
        Dim listOfSelectedFilterColumns As ArrayList
        'Find the row that determines how the filters must be generated (this is obtained from the RRDB)
        Dim rule As String = "ID = " & selectedFilterID & " AND [Version] = " & _version
        Dim rowsToBeUsedForSpecifyingAFilter As DataRow() = _imageOf_tblFilterRules.Select(rule)
        listOfSelectedFilterColumns = New ArrayList
        If rowsToBeUsedForSpecifyingAFilter.Length > 1 Then
            Throw New Exception(StringUtilities.GetStringResource("FilterNotUniqueMoreInfo"))
        ElseIf rowsToBeUsedForSpecifyingAFilter.Length < 1 Then
            Throw New Exception(StringUtilities.GetStringResource("FilterNotFoundSimple"))
        Else
            Try
                Dim rulesForGettingFilterValues As String = rowsToBeUsedForSpecifyingAFilter(0)("RulesForGettingFilterValues").ToString
                filterCategorySQL = rowsToBeUsedForSpecifyingAFilter(0)("RulesForGettingFilterValues").ToString 'Rule for grouping filter values db
            Catch ex As NullReferenceException
                Throw New Exception(StringUtilities.GetStringResource("NoSQL4DisplayingFilterValues"))
            Catch ex As InvalidCastException
                Throw New Exception(StringUtilities.GetStringResource("SQL4DisplayingFilterValuesIsNotStringCompatible"))
            End Try
            Return filterCategorySQL
        End If
    End Function

    ''' <summary>
    ''' <para>Runs query and puts the result in checkedListBox (clbFilterValues).</para>
    ''' </summary>
    ''' <param name="sqlOfFilterValues"></param>
    ''' <param name="filterCategoryName">The Category Name of the filter</param>
    ''' <remarks></remarks>
    ''' <example>
    ''' Returned Values<pre>
    '''  'Black', 
    '''  'For HR Members only we display three values:
    '''  'Brown,
    '''  'Yellow,
    '''  Green separated with filter separator and display combine.</pre>
    ''' <para>Also it prepare FilterValDesc for showing FilterUsage. Keys are inner values, e.g. Green, and Values are 'Description of Filters'.</para>
    ''' </example>
    Private Sub RunSQLtoDisplayFilterValues(ByVal sqlOfFilterValues As String, ByVal filterCategoryName As String)
        Dim sqlGen As New SqlGenerator(Path.Combine(Options.getInstance("", True).RunResultsDbPath, Options.getInstance("", True).RunResultsDbFileName))
        Dim dataTable As New DataTable
        Dim row, col As Integer
        Dim filterValue As String
        'For getting FilterDesc
        Dim descColName As String = "FilterValueDescription" 'it could clash if a col name is such.
        Try
            ' A rule containing "{" is a format string: {0} receives the category name as a quoted
            ' SQL literal with single quotes doubled, e.g. Men's becomes 'Men''s'.
            If sqlOfFilterValues.IndexOf("{") >= 0 Then
                sqlOfFilterValues = String.Format(sqlOfFilterValues, _
                                                  "'" & Replace(filterCategoryName, "'", "''") & "'")
            End If
            Dim sqlObj As New SqlObject
            sqlObj.turnStringToSQLObject(sqlOfFilterValues)
            sqlObj.sOrderBy = sqlObj.OrderBySQLSelectClause()
            sqlOfFilterValues = sqlObj.ToString
            dataTable = sqlGen.performQuery(sqlOfFilterValues, Path.Combine(Options.getInstance("", True).RunResultsDbPath, Options.getInstance("", True).RunResultsDbFileName))
            ' The description store is refreshed before the new values are added to it.
            FilterValDesc.GetInstance.Referesh()
            Me.clbFilterValues.Items.Clear()
            For row = 0 To dataTable.Rows.Count - 1
                filterValue = ""
                For col = 0 To dataTable.Columns.Count - 1
                    ' The description column is not part of the shown value; it only feeds
                    ' FilterValDesc.
                    If dataTable.Columns(col).ColumnName <> descColName Then
                        ' Each shown column is followed by the separator, so a row with several
                        ' columns reads like "Red AND 5".
                        filterValue = filterValue + dataTable.Rows(row)(col).ToString + MULTI_COL_FILTERVALUES_SEPARATOR
                    End If
                Next
                filterValue = filterValue.Remove(filterValue.LastIndexOf(MULTI_COL_FILTERVALUES_SEPARATOR), MULTI_COL_FILTERVALUES_SEPARATOR.Length)
                Me.clbFilterValues.Items.Add(filterValue)
                Dim descColValue As String
                ' Columns(name) returns Nothing when the query has no description column, and the
                ' fixed text is stored instead.
                If Not dataTable.Columns(descColName) Is Nothing Then
                    descColValue = dataTable.Rows(row)(descColName).ToString
                    FilterValDesc.GetInstance.Add(filterValue, descColValue)
                Else
                    FilterValDesc.GetInstance.Add(filterValue, "No further description")
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Membes of Future.
    ''' </summary>
    ''' <param name="newRRDB"></param>
    ''' <remarks></remarks>
    Private Sub RRDBChangedHandler(ByVal newRRDB As DBDesc)
        'When a filter is selected, its new filter value is displayed
        Try
            Dim f As Filter = CType(Me.cmbFilterCategories.SelectedItem, Filter)
            DisplayFilterValues(f)
        Catch ex As InvalidCastException

        End Try
    End Sub

    ''' <summary>
    ''' Should be called when the 'Apply' button is clicked.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ApplyFilter()
        Try
            Dim listOfCheckedValues As New ArrayList
            For Each value As Object In Me.clbFilterValues.CheckedItems
                listOfCheckedValues.Add(value)
            Next
            ' Only a non-empty tick list creates an AppliedFilter, and it stores the chkNot state
            ' with it. An empty selection shows a message, leaves the list unchanged and raises no
            ' event.
            If Not listOfCheckedValues Is Nothing AndAlso listOfCheckedValues.Count > 0 Then
                Dim af As New AppliedFilter(CType(Me.cmbFilterCategories.SelectedItem, Filter), listOfCheckedValues, Me.chkNot.Checked)
                Me._appliedFilters.Add(af)
                RaiseEvent listOfAppliedFiltersModified(Me._appliedFilters)
            Else
                Throw New Exception(StringUtilities.GetStringResource("SelectFilterBeforeApplying"))
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Function GetFilterRuleID(ByVal table As DataTable, ByVal filterIDColName As String, ByVal filterID As Integer, Optional ByVal versionColName As String = "", Optional ByVal version As Integer = Nothing) As DataRow
        Dim rule As String
        Dim rows As DataRow()
        ' The filter ID goes into the expression as a quoted literal.
        rule = "[" & filterIDColName & "] = '" & filterID & "'"
        ' The version condition is added only when a version column name is given. An omitted
        ' version is 0.
        If Not (versionColName = Nothing) Then
            rule = rule & " AND [" & versionColName & "] = " & version
        End If
        rows = table.Select(rule)

        If rows.Length > 1 Then
            Throw New Exception(String.Format(StringUtilities.GetStringResource("FilterIDnotUnique"), filterID))
        ElseIf rows.Length < 1 Then
            Throw New Exception(String.Format(StringUtilities.GetStringResource("FilterNotFound"), filterID))
        Else
            Return rows(0)
        End If
    End Function

    Public Sub RemoveFilter(ByVal listOfAppliedFiltersToRemove As ArrayList)
        ' ArrayList.Remove matches by Equals and ignores items not in the list. The event is
        ' raised once, even when nothing was removed.
        For Each filter As AppliedFilter In listOfAppliedFiltersToRemove
            Me._appliedFilters.Remove(filter)
        Next
        RaiseEvent listOfAppliedFiltersModified(Me._appliedFilters)
    End Sub

End Class
