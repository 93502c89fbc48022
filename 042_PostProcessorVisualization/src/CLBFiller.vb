Imports System
Imports System.Data
''' <summary>
''' Builds one CheckedListBox for each container ID in the rule table that belongs to the requested
''' version, then fills each box with the queries assigned to it in rule Order. The two tables and
''' the version are fixed at construction; the public LoadCheckedListBoxes then maps caller-given
''' container names to those boxes.
''' </summary>
Public Class CLBFiller
    Private _imageof_BVERuleTable As New DataTable
    Private _imageOf_tblPossibleContainerNames As New DataTable
    Private _clbIDtoCLB As New Hashtable ' Hashtable containing an ID as a key and the checkedlistbox as value
    Private _versionID As Integer

    <Welvevik.VB.Comments.VBXmlComment("Constructor"), _
     Welvevik.VB.Comments.VBXC_Param("rulteTable", "The table containing the rules for sorting and organizing queries into groups and displaying them in their containers"), _
     Welvevik.VB.Comments.VBXC_Param("listofCheckedListBoxes", "List of checkedListBoxes in which the queries will be displayed")> _
    Public Sub New(ByVal imageOf_BVERuleTable As DataTable, ByVal imageof_tblPossibleContainerNames As DataTable, ByVal versionID As Integer)
        _imageof_BVERuleTable = imageOf_BVERuleTable
        _imageOf_tblPossibleContainerNames = imageof_tblPossibleContainerNames
        _versionID = versionID
    End Sub

    <Welvevik.VB.Comments.VBXmlComment("Selects rows from the rule table and makes sure the versionID matches the requested version"), _
     Welvevik.VB.Comments.VBXC_Param("versionID", "The version for which a query is being performed"), _
     Welvevik.VB.Comments.VBXC_Param("selectString", "The filter string used to query the table"), _
     Welvevik.VB.Comments.VBXC_Param("maxNumOfRows", "Maximum number of rows expected to be returned"), _
     Welvevik.VB.Comments.VBXC_Param("minNumOfRows", "Minimum number of rows expected to be returned")> _
    Private Function SelectFromRulesTable(ByVal selectString As String, ByVal versionID As Integer, Optional ByVal minNumOfRows As Integer = 0, Optional ByVal maxNumOfRows As Integer = 1000000000) As DataRow()
        Dim resultsDRS() As DataRow

        ' Appends the version condition, e.g. "[Order] > 3" with version 2 becomes "[Order] > 3
        ' AND [VersionID] = 2", and an empty filter becomes just "[VersionID] = 2".
        If selectString.Trim <> "" Then
            selectString = selectString & " AND " & "[VersionID] = " & versionID
        Else
            selectString = selectString & "[VersionID] = " & versionID
        End If

        resultsDRS = _imageof_BVERuleTable.Select(selectString)
        ' With the default bounds of 0 and 1000000000 neither check can fail; the message is
        ' formatted with the bound, the full filter, the table name plus a newline, and the actual
        ' count.
        If resultsDRS.Length < minNumOfRows Then
            Throw New Exception(String.Format([Global].StringUtilities.GetStringResource("GotLessRowsThanExpected"), _
                                                minNumOfRows, _
                                                selectString, _
                                                _imageof_BVERuleTable.TableName & ControlChars.NewLine, _
                                                resultsDRS.Length))
        ElseIf resultsDRS.Length > maxNumOfRows Then
            Throw New Exception(String.Format([Global].StringUtilities.GetStringResource("GotMoreRowsThanExpected"), _
                                                maxNumOfRows, _
                                                selectString, _
                                                _imageof_BVERuleTable.TableName & ControlChars.NewLine, _
                                                resultsDRS.Length))
        End If
        Return resultsDRS
    End Function

    <Welvevik.VB.Comments.VBXC_Param("containerNameID", "ID of the query responsible for holding the query"), _
     Welvevik.VB.Comments.VBXmlComment("Finds the query name for the specified versionID and returns the name of the container (checkedListBox) that should display the query"), _
     Welvevik.VB.Comments.VBXC_Param("versionID", "ID of the query")> _
    Private Function GetcheckedListBoxName(ByVal containerNameID As Integer) As String
        Dim possibleContainerNamesDRS() As DataRow
        Dim filterString As String

        filterString = "ID" & " = " & containerNameID
        possibleContainerNamesDRS = _imageOf_tblPossibleContainerNames.Select(filterString)
        ' Exactly one row must match the ID; zero or several matches both throw the same error.
        If possibleContainerNamesDRS.Length < 1 Or possibleContainerNamesDRS.Length > 1 Then
            Throw New Exception(String.Format([Global].StringUtilities.GetStringResource("UnknowCLBToHoldQuery"), ControlChars.NewLine))
        End If
        Return possibleContainerNamesDRS(0).Item("Possible Names")
    End Function

    Private Function GetCheckedListBoxID(ByVal clbName As String) As Integer
        Dim possibleContainerNamesDRS() As DataRow
        Dim filterString As String

        ' Single quotes in the name are doubled for the filter, so a name a'b becomes [Possible
        ' Names] = 'a''b'.
        filterString = "[" & "Possible Names" & "]" & " = '" & Replace(clbName, "'", "''") & "'"
        possibleContainerNamesDRS = _imageOf_tblPossibleContainerNames.Select(filterString)
        If possibleContainerNamesDRS.Length < 1 Or possibleContainerNamesDRS.Length > 1 Then
            Throw New Exception(String.Format([Global].StringUtilities.GetStringResource("UnknowCLBToHoldQuery"), ControlChars.NewLine))
        End If
        Return possibleContainerNamesDRS(0).Item("ID")
    End Function

    <Welvevik.VB.Comments.VBXmlComment("Loads _clbIDToCLB private datamember which is a hashtable with key = name of a checkedlistbox and value = checkedlistbox"), _
     Welvevik.VB.Comments.VBXC_Param("versionID", "")> _
    Private Sub LoadclbIDToCLB(ByVal versionID As Integer)
        Dim rulesTableDRS() As DataRow
        Dim containerNameID As Object
        ' Return the rows with the version specified in selectString
        rulesTableDRS = SelectFromRulesTable(selectString:="", versionID:=versionID)
        Dim clb As New CheckedListBox

        ' Boxes already in the table are emptied, not recreated, so a second load does not add
        ' duplicate items.
        For Each existingCLB As CheckedListBox In _clbIDtoCLB.Values
            existingCLB.Items.Clear()
        Next

        ' Adds one new box for each distinct non-null ContainerNameID in this version; rows with a
        ' null container get no box and are skipped later too.
        For i As Integer = 0 To rulesTableDRS.Length - 1
            containerNameID = rulesTableDRS(i).Item("ContainerNameID")
            If Not TypeOf containerNameID Is DBNull Then
                If Not _clbIDtoCLB.ContainsKey(containerNameID) Then
                    clb = New CheckedListBox
                    _clbIDtoCLB.Add(CInt(containerNameID), clb)
                End If
            End If
        Next
    End Sub

    <Welvevik.VB.Comments.VBXC_Param("item", "The item that should be added to the checkedlistbox"), _
     Welvevik.VB.Comments.VBXC_Param("checkedListBoxName", "Name of the checkedlist box to which item should be added"), _
     Welvevik.VB.Comments.VBXmlComment("Decides to which checkedlistbox, item should be added")> _
    Private Sub AddItemToCheckedListBox(ByVal checkedListBoxID As Integer, ByVal item As SelectableQueryObject)
        ' The ID must already be a key, since LoadclbIDToCLB creates the boxes before any item is
        ' added.
        DirectCast(_clbIDtoCLB(checkedListBoxID), CheckedListBox).Items.Add(item)
        AddHandler CType(_clbIDtoCLB(checkedListBoxID), CheckedListBox).SelectedIndexChanged, AddressOf clb_SelectedInexChanged
    End Sub

    Private Sub clb_SelectedInexChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    <Welvevik.VB.Comments.VBXmlComment("Loads each checkedListBox with its corresponding Items and creates creates the hashtable containing checkelistBoxID as a key and checkedlistbox as thg value")> _
    Private Function LoadCheckedListBoxes(ByVal versionID As Integer) As ArrayList
        ' Sorting the view by Order makes the boxes receive their items in Order sequence; the
        ' loop bound comes from the table, which equals the view count because the view has no row
        ' filter.
        Dim rulesDV As New DataView(_imageof_BVERuleTable)
        Dim tbl As New dtMaker()
        Dim qryObj As SelectableQueryObject
        Dim qryDescription As String
        Dim qryID As Integer
        Dim qryName As String

        rulesDV.Sort = "Order"
        ' Boxes must exist and be cleared before items are added below.
        LoadclbIDToCLB(versionID)

        For i As Integer = 0 To rulesDV.Table.Rows.Count - 1
            ' Make sure the row belongs to the right version
            If Not TypeOf rulesDV(i).Item("versionID") Is DBNull AndAlso _
                CInt(rulesDV(i).Item("VersionID")) = versionID AndAlso _
                Not TypeOf rulesDV(i).Item("ContainerNameID") Is DBNull Then
                qryName = rulesDV(i).Item("qryname").ToString.Trim
                qryDescription = rulesDV(i).Item("desc").ToString.Trim
                qryID = rulesDV(i).Item("qryID")
                qryObj = New SelectableQueryObject(qryID, qryName, qryDescription)
                AddItemToCheckedListBox(rulesDV(i).Item("ContainerNameID"), qryObj)
            End If
        Next
        ' The result is always Nothing; the public overload ignores it and reads the boxes from
        ' _clbIDtoCLB.
        Return Nothing
    End Function

    ''' <summary>
    ''' Reloads all boxes for the version given at construction, then returns a table keyed by each
    ''' requested name. A name unknown to the names table throws in GetCheckedListBoxID, a name
    ''' whose ID had no rule rows maps to Nothing, and a repeated name makes Hashtable.Add throw.
    ''' </summary>
    Public Function LoadCheckedListBoxes(ByVal listOfCheckedListBoxNames As ArrayList) As Hashtable
        Dim clbName As String
        Dim checkedListBoxID As Integer
        Dim newHT As New Hashtable

        LoadCheckedListBoxes(_versionID)

        For Each clbName In listOfCheckedListBoxNames
            checkedListBoxID = GetCheckedListBoxID(clbName)
            newHT.Add(clbName, _clbIDtoCLB(checkedListBoxID))
        Next
        Return newHT
    End Function

    ''' <summary>
    ''' Walks the control tree depth first in Controls order and collects every CheckedListBox; a
    ''' CheckedListBox's own children are not searched, and a Nothing control returns Nothing
    ''' instead of an empty list.
    ''' </summary>
    Public Shared Function GetCLBs(ByVal ctrl As Control) As ArrayList
        Dim item As Control
        Dim clb As CheckedListBox
        Dim results As ArrayList
        Dim rec As ArrayList

        If ctrl Is Nothing Then
            Return Nothing
        End If

        results = New ArrayList
        For Each item In ctrl.Controls
            If TypeOf item Is CheckedListBox Then
                results.Add(item)
            Else
                rec = GetCLBs(item)
                For Each clb In rec
                    results.Add(clb)
                Next
            End If
        Next
        Return results
    End Function
End Class
