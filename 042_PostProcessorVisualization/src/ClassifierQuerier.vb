Imports [Global].StringUtilities
Imports Welvevik.VB.Comments
Imports System.Data.DataTable
Imports System
Imports System.Data
Imports System.Collections
Public Class ClassifierQuerier

    ' Table names in tables describing different classification groups
    Private Const _TABLENAME_CLASSIFIERS As String = "tblUserDefdClasses" ' the name of the table that contains the classifiers
    Private Const _TABLENAME_SUBCLASSIFIER As String = "tblUserDefdSubclasses" ' the table that contains the subclassifiers 
    Private Const _TABLENAME_CLASSIFIERSETS As String = "tblUserDefdClassSets"
    Private Const _TABLENAME_CLASSIFIERSETVALUES As String = "tblUserDefdClassSetValues"

    ' Column Indices of tblUserDefdClasses
    Private Const _COLUMNINDEX_CLASS_ID As Integer = 0
    Private Const _COLUMNINDEX_CLASSNAME As Integer = 1

    '* tblUserDefdSubClassifiers Column indices
    Private Const _COLUMNINDEX_SUBCLASS_ClassID As Integer = 0 ' tblUserDefdSubclasses
    Private Const _COLUMNINDEX_SUBCLASS_ID As Integer = 1
    Private Const _COLUMNINDEX_SUBCLASS_NAME As Integer = 2

    '* tblUserDefdClassSets Column indices
    Private Const _COLUMNINDEX_CLASS_SETID As Integer = 0
    Private Const _COLUMNINDEX_CLASS_SET As Integer = 1

    '* tblUserDefdClassSetValues Column indices
    Private Const _COLUMNINDEX_CLASSSETVALUES_CLASSSETID As Integer = 0
    Private Const _COLUMNINDEX_CLASSSETVALUES_CLASSID As Integer = 1
    Private Const _COLUMNINDEX_CLASSSETVALUES_SUBCLASSID As Integer = 2

    ' the path to the dbs
    Private _FullPathAndDBNameToClassifierTables As String

    Private _imageOf_tblUserDefdClassifiers As New DataTable
    Private _imageOf_tblUserDefdSubClassifiers As New DataTable
    Private _imageOf_tblUserDefdClassifierSets As New DataTable
    Private _imageOf_tblUserDefdClassifierSetValues As New DataTable

    Public ReadOnly Property GetNumberOfClassifiers() As Integer
        Get
            Return _imageOf_tblUserDefdClassifiers.Rows.Count
        End Get
    End Property

    Private _listOfClassifiers As ArrayList = New ArrayList
    Public ReadOnly Property GetClassifiers() As ArrayList
        Get
            If (_listOfClassifiers.Count <= 0) Then
                ' populate list
                Dim i As Integer
                For i = 0 To _imageOf_tblUserDefdClassifiers.Rows.Count - 1
                    _listOfClassifiers.Add(_imageOf_tblUserDefdClassifiers.Rows(i)(_COLUMNINDEX_CLASSNAME))
                Next
            End If
            Return _listOfClassifiers
        End Get
    End Property

    Private Sub PopulateClassifierTables()
        Dim dbQ As New dbConnector(_FullPathAndDBNameToClassifierTables)
        Dim imageOfClassifier_DataSet As DataSet = New DataSet

        imageOfClassifier_DataSet = dbQ.connectToDB(ClassifierQuerier._TABLENAME_CLASSIFIERS + "," + ClassifierQuerier._TABLENAME_CLASSIFIERSETS + "," + ClassifierQuerier._TABLENAME_SUBCLASSIFIER + "," + ClassifierQuerier._TABLENAME_CLASSIFIERSETVALUES, ",")
        _imageOf_tblUserDefdClassifiers = imageOfClassifier_DataSet.Tables(_TABLENAME_CLASSIFIERS)
        _imageOf_tblUserDefdClassifiers.TableName = "imageOftblUserDefdClasses"
        _imageOf_tblUserDefdSubClassifiers = imageOfClassifier_DataSet.Tables(_TABLENAME_SUBCLASSIFIER)
        _imageOf_tblUserDefdSubClassifiers.TableName = "imageOftblUserDefdSubclasses"
        _imageOf_tblUserDefdClassifierSets = imageOfClassifier_DataSet.Tables(_TABLENAME_CLASSIFIERSETS)
        _imageOf_tblUserDefdClassifierSets.TableName = "imageOftblUserDefdClassSets"
        _imageOf_tblUserDefdClassifierSetValues = imageOfClassifier_DataSet.Tables(_TABLENAME_CLASSIFIERSETVALUES)
        _imageOf_tblUserDefdClassifierSetValues.TableName = "imageOftblUserDefdClassSetValues"
    End Sub

    '   /// <summary>
    '   /// Makes an in memory image of the small tables linking an image to classifier/subclassifiers and subclassifier sets
    '   /// </summary>
    '   /// <param name="FullPathAndNameToClassifierTables">Full path to the DB with the classifier tables</param>
    Public Sub New(ByVal FullPathAndNameToClassifierTables As String)
        _FullPathAndDBNameToClassifierTables = FullPathAndNameToClassifierTables
        PopulateClassifierTables()
    End Sub


    '   /// <summary>
    '   /// Look into classifier table and return the ID of the passed in classifier name
    '   /// </summary>
    '   /// <param name="classifierName">Name/description of the classifier for which the ID is being searched</param>
    '   /// <returns>classifierID of the classifier whose name is passed in</returns>
    <VBXmlCommentAttribute("Look into classifier table and return the ID of the passed in classifier name")> _
    <VBXC_ParamAttribute("classifierName", "Name/description of the classifier for which the ID is being searched")> _
    Public Function GetClassifierID(ByVal classifierName As String) As Integer
        Dim temp As Integer

        'lets give the column name and value for filtering the datatable
        Dim filterString As String
        filterString = _imageOf_tblUserDefdClassifiers.Columns(_COLUMNINDEX_CLASSNAME).ToString & " = '" & classifierName.Replace("'", "''") & "'"

        'lets filter records into a datarowcollection
        Dim dr As DataRow() = _imageOf_tblUserDefdClassifiers.Select(filterString)

        'lets denote array(of datarow) lengths to the number of records corresponding to filterString
        'if there were more than one record throw an exception that the table contains non-unique classifier names
        If dr.Length > 1 Then
            Throw New Exception(String.Format(GetStringResource("NonUniqueClassifierName"), classifierName + ControlChars.NewLine + ControlChars.NewLine, _TABLENAME_CLASSIFIERS))
        End If

        ' if there are no records in the filterString and the first record does not have the same name throw an exception
        If dr.Length = 0 Then
            Throw New Exception(String.Format(GetStringResource("ClassifierDoesNotExist"), classifierName, _FullPathAndDBNameToClassifierTables))
        End If

        ' if the record exists get the value corresponding to columnID
        temp = dr(0).ItemArray(_COLUMNINDEX_CLASS_ID)
        Return temp
    End Function


    '   /// <summary>
    '   /// Look into subClassifier table and return the id for the passed in subClassifier that belongs to the specified classifier
    '   /// </summary>
    '   /// <param name="subClassifierName">Name of the subClassifier for which the ID should be searched</param>
    '   /// <param name="classifierID">ID of the classifier to which the subclassifier belongs</param>
    '   /// <returns>ID of subClassifier</returns>
    <VBXmlCommentAttribute("Look into subClassifier table and return the id for the passed in subClassifier that belongs to the specified classifier")> _
    <VBXC_ParamAttribute("subClassifierName", "Name of the subClassifier for which the ID should be searched")> _
    <VBXC_ParamAttribute("classifierID", "ID of the classifier to which the subclassifier belongs")> _
    Public Function GetSubClassifierID(ByVal classifierID As Integer, ByVal subClassifierName As String) As Integer
        ' searches _NAME:COLUMN_SUBCLASSIFIER for a subclassifier value 
        ' if there is only one record, get the corresponding value from ID:COLUMN_SUBCLASSIFIER and return

        'lets give the column name and value for filtering the datatable
        Dim filterString As String
        filterString = _imageOf_tblUserDefdSubClassifiers.Columns(_COLUMNINDEX_SUBCLASS_ClassID).ToString & " = " & classifierID & " AND " & _imageOf_tblUserDefdSubClassifiers.Columns(_COLUMNINDEX_SUBCLASS_NAME).ToString & " = '" & subClassifierName.Replace("'", "''") & "'"

        'lets filter records into a datarowcollection
        Dim dr As DataRow() = _imageOf_tblUserDefdSubClassifiers.Select(filterString)

        'lets denote array(of datarow) lengths to the number of records corresponding to filterString
        'if there were more than one record throw an exception that the table contains non-unique subClassifier names
        If dr.Length > 1 Then
            Throw New Exception(String.Format(GetStringResource("NonUniqueSubClassifier"), subClassifierName, classifierID))
        End If

        ' if there are no records in the filterString and the first record does not have the same name throw an exception
        If dr.Length < 1 Then
            Throw New Exception(String.Format(GetStringResource("ClassifierValDoesNotExist"), subClassifierName, _FullPathAndDBNameToClassifierTables))
        End If

        ' if the record exists get the value corresponding to columnID
        GetSubClassifierID = dr(0).ItemArray(_COLUMNINDEX_SUBCLASS_ID)
    End Function

    '   /// <summary>
    '   /// Look into subClassifier table and return the id for the passed in subClassifier value
    '   /// </summary>
    '   /// <param name="subClassifierName">Name of the subClassifier for which the ID should be searched</param>
    '   /// <param name="classifierName">name of the classifier to which the subclassifier belongs</param>
    '   /// <returns>ID of subClassifier</returns>
    <VBXmlCommentAttribute("Look into subClassifier table and return the id for the passed in subClassifier value")> _
    <VBXC_ParamAttribute("subClassifierName", "Name of the subClassifier for which the ID should be searched")> _
    <VBXC_ParamAttribute("classifierName", "name of the classifier to which the subclassifier belongs")> _
    Public Function GetSubClassifierID(ByVal classifierName As String, ByVal subClassifierName As String) As Integer
        ' searches _NAME:COLUMN_SUBCLASSIFIER for a subclassifier value 
        ' if there is only one record, get the corresponding value from ID:COLUMN_SUBCLASSIFIER and return
        Dim classifierID As Integer = GetClassifierID(classifierName)
        Return GetSubClassifierID(classifierID, subClassifierName)
    End Function

    '   /// <summary>
    '   /// Get all the classSetIDs for the sets specified by classifierID and subClassifierID
    '   /// </summary>
    '   /// <param name="classifierID">This indicates the position of subClassifierID in classifierString</param>
    '   /// <param name="subClassifierID">ID of the subClassifier whose position in classSet is specified by param1</param>
    '   /// <returns>Arraylist of setIDs, returns null if no entry found</returns>
    <VBXmlCommentAttribute("Get all the classSetIDs for the sets specified by classifierID and subClassifierID")> _
    <VBXC_ParamAttribute("classifierID", "This indicates the position of subClassifierID in classifierString")> _
    <VBXC_ParamAttribute("subClassifierID", "ID of the subClassifier whose position in classSet is specified by param1")> _
    Public Function GetClassSetID(ByVal classifierID As Integer, ByVal subClassifierID As Integer) As ArrayList
        ' search through the classSet table for a specific position in the classSet set to have the value subClassifierID 
        ' and find all the unique classSetIDs

        'lets give the column name and value for filtering the datatable
        Dim filterString As String
        filterString = _imageOf_tblUserDefdClassifierSetValues.Columns(_COLUMNINDEX_CLASSSETVALUES_CLASSID).ToString & " = " & classifierID & " AND " & _imageOf_tblUserDefdClassifierSetValues.Columns(_COLUMNINDEX_CLASSSETVALUES_SUBCLASSID).ToString & " = " & subClassifierID

        'lets filter records into a datarowcollection
        Dim dr As DataRow() = _imageOf_tblUserDefdClassifierSetValues.Select(filterString)
        If dr.Length < 0 Then
            Throw New Exception(String.Format(GetStringResource("ClassifierSetNotFound"), _FullPathAndDBNameToClassifierTables, classifierID, subClassifierID))
        End If

        Dim setList As ArrayList = New ArrayList
        Dim i As Integer


        For i = 0 To dr.Length - 1
            setList.Add(dr(i))
        Next i

        If setList.Count = 0 Then
            Return Nothing
        End If
        Return setList
    End Function

    '   /// <summary>
    '   /// Get all the classSetIDs for the sets specified by classifierID and subClassifierID
    '   /// </summary>
    '   /// <param name="subClassifierName">Value of the subClassifier whose position in classSet is specified by param1</param>
    '   /// <param name="classifierID">This indicates the position of subClassifierID in classifierString</param>
    '   /// <returns>Arraylist of setIDs, returns null if no entry found</returns>
    <VBXmlCommentAttribute("Get all the classSetIDs for the sets specified by classifierID and subClassifierID")> _
    <VBXC_ParamAttribute("classifierID", "This indicates the position of subClassifierID in classifierString")> _
    <VBXC_ParamAttribute("subClassifierName", "Value of the subClassifier whose position in classSet is specified by param1")> _
    Public Function GetClassSetID(ByVal classifierID As Integer, ByVal subClassifierName As String) As ArrayList
        'search through the classSet table for a specific position in the classSet set to have the value subClassifierID 
        ' and find all the unique classSetIDs
        Dim subClassifierID As Integer = GetSubClassifierID(classifierID, subClassifierName)
        Return GetClassSetID(classifierID, subClassifierID)
    End Function

    '   /// <summary>
    '   /// Get all the classSetIDs for the sets specified by classifierID and subClassifierID
    '   /// </summary>
    '   /// <param name="classifierName">This indicates the position of subClassifierID in classifierString</param>
    '   /// <param name="subClassifierID">ID of the subClassifier whose position in classSet is specified by param1</param>
    '   /// <returns>Arraylist of setIDs, returns null if no entry found</returns>
    <VBXmlCommentAttribute("Get all the classSetIDs for the sets specified by classifierID and subClassifierID")> _
    <VBXC_ParamAttribute("classifierName", "This indicates the position of subClassifierID in classifierString")> _
    <VBXC_ParamAttribute("subClassifierID", "ID of the subClassifier whose position in classSet is specified by param1")> _
    Public Function GetClassSetID(ByVal classifierName As String, ByVal subClassifierID As Integer) As ArrayList
        ' search through the classSet table for a specific position in the classSet set to have the value subClassifierID 
        ' and find all the unique classSetIDs
        Return GetClassSetID(GetClassifierID(classifierName), subClassifierID)
    End Function

    '   /// <summary>
    '   /// Get all the classSetIDs for the sets specified by classifierID and subClassifierID
    '   /// </summary>
    '   /// <param name="subClassifierName">Name of the subClassifier whose position in classSet is specified by param1</param>
    '   /// <param name="classifierName">This indicates the position of subClassifier in classifierString</param>
    '   /// <returns>Arraylist of setIDs, returns null if no entry found</returns>
    <VBXmlCommentAttribute("Get all the classSetIDs for the sets specified by classifierID and subClassifierID")> _
    <VBXC_ParamAttribute("classifierName", "This indicates the position of subClassifier in classifierString")> _
    <VBXC_ParamAttribute("subClassifierName", "Name of the subClassifier whose position in classSet is specified by param1")> _
    Public Function GetClassSetID(ByVal classifierName As String, ByVal subClassifierName As String) As ArrayList
        ' search through the classSet table for a specific position in the classSet set to have the value subClassifierID 
        ' and find all the unique classSetIDs
        Dim classifierID As Integer = GetClassifierID(classifierName)
        Dim subClassifierID As Integer = GetSubClassifierID(classifierID, subClassifierName)
        Return GetClassSetID(classifierID, subClassifierID)
    End Function

    '   /// <summary>
    '   /// Creates filter criteria for the classifier
    '   /// </summary>
    '   /// <param name="classifierName">Name of the classifier whose criteria are being created</param>
    '   /// <param name="value">The value of the classifier based on which the images need to be filtered</param>
    '   /// <param name="wildcard">Character used for wildcard filtering</param>
    '   /// <remarks>All classifier values except 'value' is replaced with a % (Default wildcard),
    '   /// example: ClassifierString: Climate, Weather, Smoke; Value of "Weather": snow 
    '   /// Result: "%",snow,"%"
    '   /// Note that commas separate the classifier values and the quotes around the wildcard     do not 
    '   /// indicate a string value=""</remarks>
    Public Function CreateFilterString(ByVal classifierName As String, ByVal value As Object, Optional ByVal wildCardChar As Char = "%") As String
        Dim retFilterValue As String
        Dim i As Integer

        ' if value is empty then return null
        If value Is Nothing Then
            Return Nothing
        End If

        ' get the list of classifiers
        Dim classificationID As Integer = GetClassifierID(classifierName)
        Dim classifierCount As Integer = GetNumberOfClassifiers()

        retFilterValue = ""
        For i = 1 To classifierCount
            If i <> classificationID Then
                ' the classification is to be neglected, put a % and a ,
                retFilterValue = retFilterValue & wildCardChar & ","
            Else
                ' this we want to filter on, put the actual string and a ,
                retFilterValue = retFilterValue & value.ToString().Trim() & ","
            End If
        Next
        ' strip off the last , and add "'"
        If Not (retFilterValue Is Nothing) AndAlso retFilterValue.Trim() <> "" Then
            retFilterValue = "'" & retFilterValue.Trim().Trim(",").Trim() & "'"
        End If
        Return retFilterValue
    End Function

    '   /// <summary>
    '   /// Creates filter criteria for the classifier
    '   /// </summary>
    '   /// <param name="classifierName">Name of the classifier whose criteria are being created</param>
    '   /// <param name="values">The arraylist of values of the classifier based on which the images need to be filtered</param>
    '   /// <param name="wildcard">Character used for wildcard filtering</param>
    '   /// <remarks>All classifier values except 'value' is replaced with a % (Default wildcard),
    '   /// example: ClassifierString: Climate, Weather, Smoke; Value of "Weather": snow 
    '   /// Result: "(%",snow,"%"" OR "%",slush,"%"") 
    '   /// Note that commas separate the classifier values and the quotes around the wildcard     do not 
    '   /// indicate a string value=""</remarks>
    Public Function CreateFilterStringFromList(ByVal classifierName As String, ByVal values As ArrayList, Optional ByVal wildCardChar As Char = "%") As String
        Dim retFilterValue As String = ""
        Dim value As Object

        For Each value In values
            retFilterValue &= CreateFilterString(classifierName, value, wildCardChar) & " OR "
        Next

        '    // strip off the trailing OR STRING
        If (Not (retFilterValue Is Nothing)) AndAlso (retFilterValue.Trim() <> "") Then
            '       // strip off the string "OR" at the end from the last occurance
            retFilterValue = retFilterValue.Remove(retFilterValue.LastIndexOf("OR"), "OR".Length).Trim()
        End If
        Return retFilterValue
    End Function


    '    /// <summary>
    '    /// IntersectFilterStrings takes two filter strings and creates a filter that contains the intersection of the two filters.
    '    /// </summary>
    '    /// <param name="filter1">first filter condition retrieved from another function 
    '    /// example: "#",4,"#"</param>
    '    /// <param name="filter2">second filter condition retrieved from another function
    '    /// example: "%",5,"%"</param>
    '    /// <returns>fiter1 and filter2 and their intersected filter
    '    /// example: "#",4,"#" "%",5,"%" "%",'4,5',"%"</returns>
    Public Shared Function IntersectFilterStrings(ByVal filter1 As String, ByVal filter2 As String) As String
        Dim filterDelim As Char = ","c
        Dim filterA() As String = filter1.Split(filterDelim)
        Dim filterB() As String = filter2.Split(filterDelim)
        Dim retFilter As String = ""
        Dim i As Integer
        If filterA.Length <> filterB.Length Then
            Throw New Exception(String.Format(GetStringResource("ClassifierFilterStringsHaveDifferentLength"), filter1, filter2))
        End If


        ' if filter1 and filter2 are the same, then anything, set either to the retFilter
        For i = 0 To filterA.Length - 1
            If (filterA(i) Is Nothing) OrElse (filterA(i).Trim() = "") Then
                retFilter &= ("" & filterB(i)).Trim() & ","
                Continue For
            End If

            If filterB(i) Is Nothing OrElse filterB(i).Trim() = "" Then
                retFilter &= filterA(i).Trim() & ","
                Continue For
            End If

            ' both are not blank
            If filterA(i).Trim() = "%" AndAlso filterB(i).Trim() = "%" Then
                ' both are %, so no change
                retFilter &= "%" & ","
            ElseIf filterA(i).Trim() = "%" AndAlso filterB(i).Trim() <> "%" Then
                ' one is % and other is not
                retFilter &= filterB(i).Trim() & ","
            ElseIf filterA(i).Trim() <> "%" AndAlso filterB(i).Trim() = "%" Then
                ' one is % and other is not
                retFilter &= filterA(i).Trim() & ","
            ElseIf filterA(i).Trim() = filterB(i).Trim() Then
                ' both hold the same value, keep it
                retFilter &= filterA(i).Trim() & ","
            Else
                ' both are not blank and both are not %, create an "OR" filter condition
                Return filter1 & " OR " & filter2
            End If

        Next

        ' strip last falseDelim
        If (Not (retFilter Is Nothing)) AndAlso retFilter.Trim <> "" Then
            retFilter = retFilter.Remove(retFilter.Length - 1)
        End If
        Return retFilter

    End Function

    ' /// <summary>
    ' /// Gets a simpler form of the filter 
    ' /// </summary>
    ' /// <param name="filters">arrayList containing strings of filter data</param>
    ' /// <returns>A simplified(shorter) representation of the filter data
    ' /// Example:	'adirondacks','rogers','rogers2','rogers4',''
    '	           		'adirondacks','rogers','rogers2','rogers4','yes1'
    'Should return:	
    '		            'adirondacks','rogers','rogers2',,'rogers4',''
    '		            'adirondacks','rogers','rogers2',,'rogers4','yes1'
    '	          </returns>
    Public Shared Function GetSimplifiedFilter(ByVal filters As ArrayList) As ArrayList
        Dim filtersString(filters.Count - 1) As FilterValue
        Dim groupCount, groupIndex As Integer
        For groupCount = 0 To filters.Count - 1
            filtersString.SetValue(New FilterValue(CType(filters(groupCount), String)), groupCount)
        Next

        ' all values are same, this is the count of the different members
        Dim groupMemberCount As Integer = filtersString(0).GetItemCount
        Dim coOredFilterValuesCollection As New ArrayList
        Dim tempFilter As OredFilterValuesCollection = New OredFilterValuesCollection
        Dim tempValue As String
        ' go through all values and get uniques from each one

        Dim sortedList As ArrayList
        ' this helper class takes the filterValue objects which is filterstring with a delim (are the filters)
        Dim coredFields(filtersString.Length - 1) As FilterValue

        '	        // go through each group member and find the set of unique values
        For groupIndex = 0 To filtersString(0).GetItemCount - 1
            sortedList = New ArrayList
            Dim isAll As Boolean = True
            ' find the unique values of each member
            For groupCount = 0 To filtersString.Length - 1
                tempValue = filtersString(groupCount)(groupIndex).Trim()
                If tempValue.Trim("'"c).Trim() = "%" Then
                    Continue For
                End If
                If Not sortedList.Contains(tempValue.Trim("'"c).Trim()) Then
                    sortedList.Add(tempValue.Trim("'"c).Trim())
                    isAll = False
                End If

            Next
            If isAll Then
                sortedList.Add("%")
            End If
            ' put a new member group in
            tempFilter.Add(sortedList)
        Next


        ' max value that should come out
        Dim maxCombinations As Integer = 1
        Dim i As Integer
        For i = 0 To tempFilter.GetGroupCount - 1
            maxCombinations = maxCombinations * tempFilter.GetGroupMemberCount(i)
        Next
        ' create final values
        ReDim coredFields(maxCombinations - 1)
        For groupCount = 0 To maxCombinations - 1
            coredFields.SetValue(New FilterValue(groupMemberCount, ","c), groupCount)
        Next

        ' start from group 1 and start replicating
        Dim ctGroup, ctGroupInner, ctMember As Integer
        Dim ctFilterItem As Integer = 0

        For ctGroup = 0 To tempFilter.GetGroupCount - 1
            ' replace the first 7/groupcount of filter values
            Dim repeatWindow As Integer = 1

            For ctGroupInner = ctGroup + 1 To tempFilter.GetGroupCount - 1
                repeatWindow = repeatWindow * tempFilter.GetGroupMemberCount(ctGroupInner)
            Next
            ' end at the total number of records/number of integers
            Do While (ctFilterItem < coredFields.Length)
                ' for each member of group 1
                For ctMember = 0 To tempFilter.GetGroupMemberCount(ctGroup) - 1
                    For ctGroupInner = 0 To repeatWindow - 1
                        ' put the first member of the filter
                        coredFields(ctFilterItem)(ctGroup) = tempFilter.GetGroupMember(ctGroup)(ctMember).ToString().Trim("'"c).Trim()
                        ctFilterItem += 1
                    Next
                Next
            Loop
            ctFilterItem = 0
        Next

        Dim retFilter As ArrayList = New ArrayList
        For groupIndex = 0 To coredFields.Length - 1
            retFilter.Add(coredFields(groupIndex).ToString())
        Next
        Return retFilter
    End Function

    Private Class FilterValue
        Private _item As String
        Private _brokenItem() As String
        Private _delim As Char = ","c

        Public Sub New(ByVal str As String)
            _item = str
            _brokenItem = _item.Trim().Split(_delim)
        End Sub

        Public Sub New(ByVal numberOfCols As Integer, ByVal delim As Char)
            _delim = delim
            Dim count As Integer
            For count = 0 To numberOfCols - 2
                _item &= ","
            Next

            _brokenItem = _item.Split(delim)
            _delim = delim
        End Sub

        Public ReadOnly Property GetItemCount() As Integer
            Get
                Return _brokenItem.Length
            End Get
        End Property

        Default Public Property ItemPart(ByVal i As Integer) As String
            Get
                Return _brokenItem(i)
            End Get
            Set(ByVal Value As String)
                _brokenItem(i) = Value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Dim retStr As String = ""
            Dim i As Integer
            Dim tempStr As String
            For i = 0 To _brokenItem.Length - 1
                If (Not (_brokenItem(i) Is Nothing)) AndAlso _brokenItem(i).Trim() <> "" Then
                    tempStr = _brokenItem(i).Trim("'"c).Trim()
                Else
                    tempStr = "%"
                End If
                retStr &= tempStr & _delim
            Next
            ' strip off the last filter delim and return the value
            Return retStr.Trim(_delim).Trim()

        End Function

    End Class

    Private Class OredFilterValuesCollection
        Private _list As ArrayList = New ArrayList
        Public Sub New()
            _list = New Arraylist()
        End Sub

        Public Sub Add(ByVal listOfOredValues As ArrayList)
            _list.Add(listOfOredValues)
        End Sub

        Public Function GetGroupCount() As Integer
            Return _list.Count
        End Function

        Public Function GetGroupMemberCount(ByVal groupID As Integer) As Integer
            Return CType(_list(groupID), ArrayList).Count
        End Function

        Public Function GetGroupMember(ByVal groupID As Integer) As ArrayList
            Return CType(_list(groupID), ArrayList)
        End Function
    End Class
End Class
