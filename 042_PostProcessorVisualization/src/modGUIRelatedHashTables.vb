''' <summary>
''' Module-wide lookup tables loaded from the rules database and shared by the whole process. They
''' are filled once by createGUIHashTables, which empties them before a rebuild, and emptied by ClearHashTables.
''' </summary>
Module modGUIRelatedHashTables


    Public _hstFilterCols As New Hashtable
    Public _hstFilterIdToFilterName As New Hashtable
    Public _hstFilterNameToFilterId As New Hashtable
    Public _hstFilterToSQL As New Hashtable
    '_hstFilterToDataGridColName in mod post processor contains the filterName in the beginning
    Public _hstCategoryToFilterList As New Hashtable
    Public _arryhstFiltarable() As Hashtable
    Public _hstClassifierFilters As New Hashtable
    Public _hstCategory As New Hashtable
    Public _hstCatTables As New Hashtable
    Public subcategoryprefix As String = "sub"
    ''' <summary>
    ''' Read once, when the module is first used. A later change to the rules path is not seen by
    ''' the methods that use this field.
    ''' </summary>
    Public visualrulesdbpath As String = [Global].Options.getInstance("", True).BVERulesPath
    Public connectionstring As String = "driver={microsoft access driver (*.mdb)};readonly=0;dbq="
    ''' *********************************************************************************************************
    '''Function Name  :getRules()
    '''Vers \ Date    :version 1     10 May 2004 
    '''Input          :
    ''' param1        : the version for which queries of each table should be hashed 
    '''Output         : datatable
    '''Calls          : several methods in dbconnector class
    '''Description    :
    ''' getting required info for determining which queries of each table are to be hashed
    ''*********************************************************************************************************
    <Welvevik.VB.Comments.VBXC_Param("ruleVersion", "the version for which queries of each table should be hashed "), _
     Welvevik.VB.Comments.VBXmlComment("getting required info for determining which queries of each table are to be hashed", "")> _
    Public Function getRules(ByVal ruleVersion As Integer) As DataTable
        ' Returns the tableID and qryID columns of tblVersionRules, restricted to rows whose
        ' VersionID equals ruleVersion.
        Dim dtm As New dtMaker
        Dim dt As New DataTable
        Dim dbconn As New dbConnector(visualrulesdbpath)
        Dim whereValues As New ArrayList
        Dim visibleFields As New ArrayList
        whereValues.Add(ruleVersion)
        dt = dbconn.connectToDB("tblVersionRules") 'gets complete table
        visibleFields.Add("tableID")            'setting cols which should be shown
        visibleFields.Add("qryID")
        dt = dtm.selectRows(dt, "VersionID", whereValues, visibleFields)      'passing cols for selection wise condn and cols which should be shown
        Return dt
    End Function


    ''' *********************************************************************************************************
    '''Function Name  :getRulesForTable()
    '''Vers \ Date    :version 1     10 May 2004 
    '''Input          : 
    ''' param1        :The datatable containing the rules for all tables
    ''' param2        :Name of the table for which the rules should be fetched from param1 
    '''Output         : arraylist containing the rules for tblName
    '''Calls          : several methods in dtmaker class and dbconnector class
    '''Description    :
    '''getting all the Rules that belong to the table specified by tblName 
    ''*********************************************************************************************************
    <Welvevik.VB.Comments.VBXmlComment("getting all the Rules that belong to the table specified by tblName", ""), _
     Welvevik.VB.Comments.VBXC_Param("dtRules", "The datatable containing the rules for all tables"), _
     Welvevik.VB.Comments.VBXC_Param("tblName", "Name of the table for which the rules should be fetched from param1")> _
    Public Function getRulesForTable(ByVal dtRules As DataTable, ByVal tblName As String) As ArrayList
        Dim dt As DataTable
        Dim op As Integer
        Dim tableID As String

        Dim tblList As New ArrayList
        tblList.Add(tblName)
        Dim ConStr As String = [Global].Options.getInstance("", True).BVERulesPath
        Dim dbconn As New dbConnector(ConStr)
        Dim dtm As New dtMaker

        ' Resolves the table name to its ID through tblTableNames. If the name is absent, Rows(0)
        ' throws.
        dt = dbconn.connectToDB("tblTableNames")
        dt = dtm.selectRows(dt, "Table Name", tblName, False)
        tableID = dt.Rows(0).Item(0).ToString
        ' The rules are then narrowed to that tableID. The first column of each resulting row is
        ' returned as a string, in row order.
        dt = dtm.selectRows(dtRules, "tableID", tableID, "qryID", ",", True, False)
        Dim qrylist As New ArrayList
        For op = 0 To dt.Rows.Count - 1
            qrylist.Add(dt.Rows(op).Item(0).ToString)
        Next
        getRulesForTable = qrylist
    End Function

    ''' *********************************************************************************************************
    '''Function Name  :hashCategory()
    '''Vers \ Date    :version 1     11 May 2004 
    '''Input          : none
    '''Output         :  
    '''Calls          : several methods in dbconnector class
    '''Description    :
    ''' hashing Category IDs to Category Names
    ''*********************************************************************************************************
    Public Sub hashCategory()
        Dim walker As Integer
        Dim dt As New DataTable
        Dim dbconn As New dbConnector(visualrulesdbpath)
        dt = dbconn.connectToDB("tblCategory")    'complete table
        For walker = 0 To dt.Rows.Count - 1
            ' Keyed by category name, valued by category ID. Hashtable.Add throws on a repeated
            ' name, and also when the table is already filled.
            _hstCategory.Add(dt.Rows(walker).Item("Category Name"), dt.Rows(walker).Item("Category ID"))
        Next
    End Sub

    ''' *********************************************************************************************************
    '''Function Name  :hashRequriedTablesForEachCategory()
    '''Vers \ Date    :version 1     11 May 2004 
    '''Input          : none
    '''Output         :  
    '''Calls          : several methods in dbconnector class
    '''Description    :
    ''hashing the Category ID to Require Table ID 
    ''*********************************************************************************************************
    Public Sub hashRequriedTablesForEachCategory()
        Dim walker As Integer
        Dim dt As New DataTable
        Dim dbconn As New dbConnector(visualrulesdbpath)

        dt = dbconn.connectToDB("tblCategoryTableRelation")      'complete cols
        For walker = 0 To dt.Rows.Count - 1
            ' First column is the category ID, second the table ID. A category listed twice makes
            ' Add throw.
            _hstCatTables.Add(dt.Rows(walker).Item(0).ToString, dt.Rows(walker).Item(1).ToString)
        Next
    End Sub

    ''' *********************************************************************************************************
    '''Function Name  :hashFilterIdsToFilterNames()
    '''Vers \ Date    :version 1     11 May 2004 
    '''Input          :
    ''' param1        : list of filters which could be used on the current version number
    '''Output         :
    '''Calls          : several methods in dbconnector class
    '''Description    :
    ''' hashing the filterIDs to the corresponding FilterNames
    ''*********************************************************************************************************
    Public Sub hashFilterIdsToFilterNames(ByVal listOfFiltersForThisVersion As ArrayList)
        'hashtable created that can be used to convert a filterID to a filter name
        Dim walker As Integer
        Dim dt As New DataTable
        Dim dbconn As New dbConnector(visualrulesdbpath)
        ' Only rows whose filter ID is in the given list are read. Column 0 is the ID and column 1
        ' the name.
        dt = dbconn.connectToDB(listOfFiltersForThisVersion, "tblFilterNames", "filter ID")
        For walker = 0 To dt.Rows.Count - 1
            _hstFilterIdToFilterName.Add(dt.Rows(walker).Item(0).ToString, dt.Rows(walker).Item(1).ToString)
        Next

    End Sub
    ''' *********************************************************************************************************
    '''Function Name  :hashFilterNamesToFilterIds()
    '''Vers \ Date    :version 1     12 May 2004 
    '''Input          :
    ''' 
    '''Output         : hashtable containing filterNAme as key and filterID as Value
    '''Calls          : none
    '''Description    :
    ''' hashing the filterNames to the corresponding filterIDs
    ''*********************************************************************************************************
    Public Sub hashFilterNamesToFilterIds()
        Dim key As String

        ' Inverts _hstFilterIdToFilterName, so it must run after that table is filled. Two IDs
        ' sharing one name make Add throw.
        For Each key In _hstFilterIdToFilterName.Keys
            _hstFilterNameToFilterId.Add(_hstFilterIdToFilterName.Item(key).ToString, key)
        Next

    End Sub

    ''' *********************************************************************************************************
    '''Function Name  :hashFilterInfoToCreateFilterGUI()
    '''Vers \ Date    :version 1     12 May 2004 
    '''Input          :
    ''' param1        : list of filters which could be used on the current version number
    '''Output         : hashtable containing filterNAme as key and filterID as Value
    '''Calls          : several methods in dbconnector class
    '''Description    :
    ''' 
    ''*********************************************************************************************************
    Public Sub hashFilterInfoToCreateFilterGUI(ByVal listOfFiltersForThisVersion As ArrayList)
        'called from along with other methods from show GUI

        Dim objFilterCreater As New filterCreater
        ' Both tables are replaced by the creator's objects rather than merged, so earlier entries
        ' are not kept.
        objFilterCreater.createFilterHashTables(listOfFiltersForThisVersion)
        _hstFilterToSQL = objFilterCreater.filterToSQL
        _hstCategoryToFilterList = objFilterCreater.categoryToFilterList
    End Sub
    ''' *********************************************************************************************************
    '''Function Name  :CreateClassifierFilterHashTable()
    '''Vers \ Date    :version 1     18 May 2004 
    '''Input          :
    ''' param1        : version
    ''*********************************************************************************************************
    <Welvevik.VB.Comments.VBXmlComment(""), _
     Welvevik.VB.Comments.VBXC_Param("versionID", "Version of rules to be used for creating the filters")> _
    Public Sub CreateClassifierFilterHashTable(ByVal versionID As Integer)

    End Sub


    ''' <summary>
    ''' Empties every lookup table but keeps the same instances and the filterable array. Code
    ''' holding references to them sees them empty.
    ''' </summary>
    Private Sub ClearHashTables()
        'clear all the data from previous hashtables
        If _arryhstFiltarable IsNot Nothing AndAlso _arryhstFiltarable.Length > 0 Then
            For i As Integer = 0 To _arryhstFiltarable.Length - 1
                _arryhstFiltarable(i).Clear()
            Next
        End If
        _hstFilterCols.Clear()
        _hstFilterIdToFilterName.Clear()
        _hstFilterNameToFilterId.Clear()
        _hstFilterToSQL.Clear()
        _hstCategoryToFilterList.Clear()
        _hstClassifierFilters.Clear()
        _hstCategory.Clear()
        _hstCatTables.Clear()

    End Sub

    Public Sub ReconnectToBVERules()
        ' Forces a rebuild for the run-results rule version, whatever state the tables are in.
        createGUIHashTables(VersionManager.getRunResultsVersionID(), True)
    End Sub

    ''' *********************************************************************************************************
    '''Function Name  :createGUIHashTables()
    '''Vers \ Date    :version 1     14 May 2004 
    '''Input          :
    ''' param1        : version
    '''Calls          : several methods in dbconnector class
    '''Description    :
    'Creating the Hashtables with which the GUI will be working. Please NOTE that GUI name
    'does not necceasarily mean a Form or a visual Windowed control
    ''*********************************************************************************************************
    Public Sub createGUIHashTables(ByVal ruleVersion As Integer, Optional ByVal reConnectToRRDB As Boolean = False)
        'Called the first time the GUI is opened for creating all hashTables and connections with the resultsRules db are made
        'Called again for each action (in the GUI) that would cause the version to change.

        Static alreadyCalled As Boolean = True 'initialized once.

        ' alreadyCalled starts as True, meaning the tables still need building. After one
        ' successful build, later calls without reConnectToRRDB do nothing, even with a different
        ' ruleVersion.
        Try
            If alreadyCalled = True Or reConnectToRRDB Then

                _hstCatTables.Clear()
                _hstFilterIdToFilterName.Clear()
                _hstFilterNameToFilterId.Clear()
                Dim dtRulesForThisVersion As DataTable = getRules(ruleVersion)
                'a need to hash the requried tables for eacheach categoy for the sql
                hashRequriedTablesForEachCategory()

                hashFilterIdsToFilterNames(getRulesForTable(dtRulesForThisVersion, "tblFilterNames"))

                hashFilterInfoToCreateFilterGUI(getRulesForTable(dtRulesForThisVersion, "tblFilterNames"))

                ' Must follow hashFilterIdsToFilterNames, which supplies the keys it inverts.
                hashFilterNamesToFilterIds()

                alreadyCalled = False
            End If
        Catch ex As Exception
            MsgBox([Global].StringUtilities.GetStringResource("ErrorCreatingGUIHashTables") + vbCrLf + vbCrLf + ex.Message)
            ' On any failure all tables are emptied and the flag is reset, so the next call
            ' retries the full build.
            ClearHashTables()

            alreadyCalled = True
        End Try

    End Sub

    ''' <summary>
    ''' ANDs a filter condition onto the query's WHERE clause. It works on a copy built with the
    ''' SqlObject constructor, so the query passed in is not modified.
    ''' </summary>
    <Welvevik.VB.Comments.VBXmlComment("")> _
    Public Function SQLStringANDFilterString(ByVal sql As SqlObject, ByVal filterString As String) As SqlObject
        Dim result As SqlObject = New SqlObject(sql)
        ' /// If we have verified both sql and filter String is nothing or empty just return
        If result Is Nothing OrElse result.ToString().Trim() = "" OrElse filterString Is Nothing OrElse filterString.Trim() = "" Then
            Return result
        ElseIf result.sWhere <> Nothing AndAlso result.sWhere.Trim() <> "" Then
            ' The existing condition is parenthesised so an OR inside it cannot bind to the
            ' filter. For example, "A=1 OR B=2" and "C=3" give "(A=1 OR B=2) AND C=3".
            result.sWhere = "(" & result.sWhere & ") AND " & filterString
        Else
            ' /// This is the first condition
            result.sWhere = filterString
        End If
        Return result
    End Function

    ''' *********************************************************************************************************
    '''Function Name  :  Public Function SQLStringANDFilterString(ByVal sql As SqlObject, ByVal appliedFiltersList As ArrayList) As SqlObject
    '''Vers \ Date    :version 1     14 May 2004 
    '''Input          :
    ''' param1        : sql object
    ''' param2        : arraylist having applied filters list
    '''             
    '''Output         :sql as an sql object
    '''Calls          : SQLStringANDFilterString
    '''Description    :
    'sql string and filters are all logicalANDed togeher
    ''*********************************************************************************************************
    Public Function SQLStringANDFilterString(ByVal sql As SqlObject, ByVal appliedFiltersList As ArrayList, ByVal rrdbFullPathnName As String) As SqlObject
        ' Each non-empty rule is wrapped in parentheses, with negated ones prefixed by NOT, and
        ' all are joined by AND. Rules that come back empty are skipped.
        Dim appliedFilterString As String = ""
        Dim appliedFilter As AppliedFilter
        If (Not appliedFiltersList Is Nothing) AndAlso appliedFiltersList.Count > 0 Then
            For Each appliedFilter In appliedFiltersList
                ' /// We need to make sure the rule(criteria pass in) is not empty   
                Dim filterString As String = appliedFilter.Rule(rrdbFullPathnName)
                If filterString IsNot Nothing AndAlso filterString.Trim() <> "" Then
                    If appliedFilter.IsNegated() = True Then
                        appliedFilterString &= "NOT (" & appliedFilter.Rule(rrdbFullPathnName) & ") AND "
                    Else
                        appliedFilterString &= "(" & appliedFilter.Rule(rrdbFullPathnName) & ") AND "
                    End If
                End If
            Next
            ' /// Need to verify if the rules is not empty. If yes clip the last AND 
            If appliedFilterString IsNot Nothing AndAlso appliedFilterString.Trim() <> "" Then
                ' Only the trailing AND is removed, because it was appended last. For example, a
                ' negated "X=1" and a plain "Y=2" give "NOT (X=1) AND (Y=2)" followed by spaces.
                appliedFilterString = appliedFilterString.Remove(appliedFilterString.LastIndexOf("AND"), "AND".Length)
            End If
        End If
        ' With no usable filters the string stays empty, and the query copy is returned unchanged.
        Return SQLStringANDFilterString(sql, appliedFilterString)
    End Function
End Module
