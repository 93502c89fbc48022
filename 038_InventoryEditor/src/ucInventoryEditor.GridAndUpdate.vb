Imports System.Text
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports Logger
Imports [Global].StringUtilities
Imports RetrieverFunctions

Partial Public Class ucInventoryEditor
    Inherits System.Windows.Forms.UserControl


    'Get data to the dataset

    Public Sub FillDataSet(ByVal dataSet As DataSet)
        'Tell the adapter to not throw any exception on constraint checking
        dataSet.EnforceConstraints = False
        'Get data from tables 
        'tblclassifiersets and qryinventoryeditor will be filled depending on user validations  on the grid

        Try
            ' Opened once so all adapters share one open connection instead of each opening and
            ' closing it.
            cn.Open()
            OleDbDataAdapter1.Fill(dataSet, "tblAgeClass")
            OleDbDataAdapter2.Fill(dataSet, "tblClassifiers")
            OleDbDataAdapter3.Fill(dataSet, "tblClassifierSets")
            OleDbDataAdapter4.Fill(dataSet, "tblClassifierSetValues")
            OleDbDataAdapter5.Fill(dataSet, "tblClassifierValues")
            OleDbDataAdapter6.Fill(dataSet, "tblInventory")
            OleDbDataAdapter7.Fill(dataSet, "tblSPU")
            OleDbDataAdapter10.Fill(dataSet, "tblAdminBoundary")
            OleDbDataAdapter11.Fill(dataSet, "tblEcoBoundary")


        Catch eFill As Exception
            MsgBox(eFill.Message)
        Finally
            cn.Close()
            ' Turning constraints back on checks every loaded row and throws if any row violates
            ' them.
            dataSet.EnforceConstraints = True
        End Try
    End Sub

    ''' <summary>
    ''' Loads the grid with all the inventory rows of the selected tract
    ''' </summary>
    Private Sub loadGrid()
        'building the string, this is actually the where clause
        'the part which follows the statement "where" in the sql statement 
        'does not include the word "where" or the ";" at the end
        'I need this string to select a stand from tblSPU
        Dim strSelect As String = "AdminBoundaryID = " & (intSelectedIndexCboAdmin + 1) & " AND EcoBoundaryID = " & (intSelectedIndexCboEco + 1)
        Dim drSelected() As Data.DataRow
        drSelected = ds.Tables("tblSPU").Select(strSelect)
        Try
            ' Exactly one SPU must match; none or several clear the grid table and stop.
            If drSelected.Length = 1 Then
                intCurrSPUID = drSelected(0)("SPUID")
            Else
                MsgBox(GetStringResource("ucIEnoInfoLoaded"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetStringResource("clasIEinventoryEditor"))
                ds.Tables("qryInventoryEditor").Clear()
                Exit Sub
            End If

            ' The table is removed rather than cleared because its classifier columns were
            ' renamed. Filling the old table would add new numeric-named columns beside them.
            If ds.Tables("qryInventoryEditor") IsNot Nothing Then
                ds.Tables.Remove("qryInventoryEditor")
            End If
            'now fill the dataset ds with the above selected stand 
            Dim dataAd As New System.Data.OleDb.OleDbDataAdapter
            Dim selectCommand As New System.Data.OleDb.OleDbCommand
            selectCommand.CommandText = "SELECT qryCSet_CrossTab.*, [tblInventory].[Area], [tblInventory].[Age], [tblInventory].[PolygonID]," &
                                        " [tblInventory].[SPUID], [tblInventory].[ClassifierSetID], [tblInventory].[InventoryID]" &
                                        " FROM qryCSet_CrossTab INNER JOIN tblInventory ON [qryCSet_CrossTab].[ClassifierSetIDCroseTab]=[tblInventory].[ClassifierSetID]" &
                                        " WHERE SPUID = " & intCurrSPUID
            selectCommand.Connection = cn
            dataAd.SelectCommand = selectCommand
            dataAd.Fill(ds, "qryInventoryEditor")
            ds.Tables("qryInventoryEditor").DefaultView.Sort = "Age"
            ds.Tables("qryInventoryEditor").DefaultView.ApplyDefaultSort = True
            ' Seven columns are not classifiers: the six tblInventory columns in the SELECT and
            ' the crosstab's ClassifierSetIDCroseTab key. For example, 12 columns give 5
            ' classifiers.
            intCntClassifiers = ds.Tables("qryInventoryEditor").Columns.Count - 7

            'Name the classifier columns, hide the listed columns and put in the datasource
            Dim colName As Object
            Dim strItemToHide As String
            Dim cntTemp As Integer
            For cntTemp = 0 To ds.Tables("qryInventoryEditor").Columns.Count - 1
                colName = ds.Tables("qryInventoryEditor").Columns(cntTemp).ColumnName
                ' Numeric names are crosstab classifier columns; they take the name
                ' GetClassifierName returns.
                If IsNumeric(colName) Then
                    ds.Tables("qryInventoryEditor").Columns(cntTemp).ColumnName = GetClassifierName(colName)
                End If
                For Each strItemToHide In strArrColumnsToHide
                    ' colName holds the name from before the renaming above, so
                    ' strArrColumnsToHide must list the raw crosstab names of classifier columns.
                    If colName = strItemToHide Then
                        ds.Tables("qryInventoryEditor").Columns(cntTemp).ColumnMapping = System.Data.MappingType.Hidden
                    End If
                Next
            Next
            intNumberOfColumnsInQryInventoryEditor = ds.Tables("qryInventoryEditor").Columns.Count

            DataGridInventory.DataSource = ds.Tables("qryInventoryEditor")
            DataGridInventory.CaptionVisible = False
            DataGridInventory.AllowSorting = True
            ' Cleared so each reload adds a single table style.
            DataGridInventory.TableStyles.Clear()

            Dim colTableStyle As New DataGridTableStyle

            Dim colStandID As New DataGridTextBoxColumn
            With colStandID
                .HeaderText = GetStringResource("ucInventoryStandIDColumnHeader")
                ' Mapping names must equal the column names left after the renaming loop.
                .MappingName = "Stand ID"
            End With
            Dim colLeadingSpecies As New DataGridTextBoxColumn
            With colLeadingSpecies
                .HeaderText = GetStringResource("ucInventoryLeadingSpeciesColumnHeader")
                .MappingName = "Leading Species"
            End With
            Dim colLandCover As New DataGridTextBoxColumn
            With colLandCover
                .HeaderText = GetStringResource("ucInventoryLandCoverColumnHeader")
                .MappingName = "Land Cover"
            End With
            Dim colArea As New DataGridTextBoxColumn
            With colArea
                .HeaderText = GetStringResource("ucInventoryStandAreaColumnHeader")
                .MappingName = "Area"
            End With
            Dim colAge As New DataGridTextBoxColumn
            With colAge
                .HeaderText = GetStringResource("ucInventoryStandAgeColumnHeader")
                .MappingName = "Age"
            End With

            colTableStyle.GridColumnStyles.AddRange(New DataGridColumnStyle() {colStandID, colLeadingSpecies, colLandCover, colArea, colAge})

            DataGridInventory.TableStyles.Add(colTableStyle)

            Exit Sub
        Catch ex As Exception
            ' Errors here are only logged, at Information level; the user sees no message.
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try

    End Sub
    ''' <summary>
    ''' Loads a hash table with 
    ''' KEY = name of classifier set
    ''' VALUE = classifier set Id for that set
    ''' The hash table will be loaded with the current database state
    ''' when the user reruns this form
    ''' </summary>
    Private Sub loadHash()
        Dim dr As Data.DataRow
        Try
            htClassifierSets.Clear()
            For Each dr In ds.Tables("tblClassifierSets").Rows
                ' Column 1 is the set name and column 0 its ID. Hashtable.Add throws on a repeated
                ' name, which ends the loop and leaves later sets out.
                htClassifierSets.Add(dr.Item(1), dr.Item(0)) 'key= classifiersetName  value = classifiersetid
            Next
            Exit Sub
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub loadComboBoxesAdminEco()
        'load the combo boxes for AdminBoundary and EcoBoundary using the same logic
        'cboAdminBoundary.DisplayMember is the text, cboAdminBoundary.ValueMember is the value
        'it is possible for the two of them to be different columns in the table
        'please note that the datamember property needs to be set for 
        'tables with more than one column
        Try
            cboAdminBoundary.DataSource = ds.Tables("tblAdminBoundary")
            cboAdminBoundary.DisplayMember = "AdminBoundaryName"
            cboAdminBoundary.ValueMember = "AdminBoundaryID"

            cboEcoBoundary.DataSource = ds.Tables("tblEcoBoundary")
            cboEcoBoundary.DisplayMember = "EcoBoundaryName"
            cboEcoBoundary.ValueMember = "EcoBoundaryID"

            ' Automatically the first EcoBoundary and AdminBoundary will be selected
            If cboAdminBoundary.Items.Count <> 0 Then
                cboAdminBoundary.SelectedIndex = 0
                cboEcoBoundary.SelectedIndex = 0
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Adds tooltip text to all the buttons and drop down list
    ''' </summary>
    Private Sub AddToolTips()
        Try
            Dim toolTip As New ToolTip()
            toolTip.SetToolTip(cboAdminBoundary, GetStringResource("clasIETTselectAdminBoundary"))
            toolTip.SetToolTip(cboEcoBoundary, GetStringResource("clasIETTselectEcoBoundary"))
            toolTip.SetToolTip(btnLoad, GetStringResource("clasIETTloadDatagrid"))
            toolTip.SetToolTip(btnUpdate, GetStringResource("clasIETTreflectChangesToDB"))
            toolTip.SetToolTip(btnCancelCurrentRow, GetStringResource("clasIETTcancelChangesMadeToRow "))
            toolTip.SetToolTip(btnCancelAll, GetStringResource("clasIETTcancelAllChangesMade"))



        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Try
            mycombo.Visible = False
            UpdateDataSet()
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub
    Public Sub UpdateDataSet()
        Try
            Dim dsChange As New DataSet
            dsChange = ds.Clone
            ' Commits the row the grid is still editing; without it GetChanges would miss that
            ' row.
            Me.BindingContext(ds, "qryInventoryEditor").EndCurrentEdit()
            ' GetChanges returns Nothing when there is nothing to save.
            dsChange = ds.GetChanges()
            If Not (dsChange Is Nothing) Then
                'ask the user for confirmation of the update
                Dim userInput As MsgBoxResult = MsgBox(GetStringResource("ucIEchangesWillBeReflectedToDB"), MsgBoxStyle.YesNo +
                 MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, GetStringResource("clasIEinventoryEditor"))
                ' No is the default button, so pressing Enter saves nothing.
                If Not userInput = MsgBoxResult.Yes Then Exit Sub
                If isInWizard Then
                    ' Defaults go in before validation so wizard rows pass the empty-field check.
                    ' They travel with dsChange into updateAdd.
                    AddDefaultValues(dsChange)
                End If
                If Not isInputsOK(dsChange) Then Exit Sub
                ' False means an exception escaped. Per-row failures show their own message and
                ' still count as success here.
                If Not updateAllTables(dsChange) Then
                    MsgBox(GetStringResource("ucIEnotAllUpatesSucceeded"), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                End If
            Else
                MsgBox(GetStringResource("ucIEnoChangeToUpdate"), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
            End If

        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Adds tree classification default values of "Forest" for Land Use and "Not Applicable" for Cover Type  
    ''' </summary>
    Private Sub AddDefaultValues(ByVal dsChange As DataSet)
        Try
            Dim rowTemp As DataRow
            For Each rowTemp In dsChange.Tables("qryInventoryEditor").Rows
                If rowTemp.RowState = DataRowState.Added Then
                    ' Positions 1 and 2 depend on the crosstab column order, as isInputsOK does.
                    rowTemp(1) = "Forest"
                    rowTemp(2) = "Not Applicable"
                End If
            Next
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Updates all database tables from the changes done to the dataset
    ''' </summary>
    ''' <param name="dsChange"></param>
    Private Function updateAllTables(ByVal dsChange As DataSet) As Boolean
        Try
            Dim blnAddedRows, blnModifiedRows, blnDeletedRows As Boolean
            blnAddedRows = False
            blnModifiedRows = False
            blnDeletedRows = False
            Dim sbMessage As New StringBuilder
            Dim intCurrentMaxKeyValue As Integer

            If Not (dsChange Is Nothing) Then
                'check to see what kind of chagnes are present
                'inside the dataset 
                Dim dr As DataRow
                ' Row kinds are collected first so each reload runs at most once per save.
                For Each dr In dsChange.Tables("qryInventoryEditor").Rows
                    If dr.RowState = DataRowState.Deleted Then
                        blnDeletedRows = True
                    End If
                    If dr.RowState = DataRowState.Added Then
                        blnAddedRows = True
                    End If
                    If dr.RowState = DataRowState.Modified Then
                        blnModifiedRows = True
                    End If
                Next

                'handle deleted rows first
                If blnDeletedRows Then
                    Dim dtChange As DataTable
                    ' A copy of the whole grid table from ds, row states included, so deleted rows
                    ' still carry their original values.
                    dtChange = ds.Tables("qryInventoryEditor").Copy
                    intCurrentMaxKeyValue = getCurrentMaxKeyIdValue(ds, "tblInventory", "InventoryID")
                    updateDelete(dtChange, intCurrentMaxKeyValue)
                    'clear dataset and refill it
                    updateDSAndReloadGrid()
                End If
                'already checkd for added and modified rows
                For Each dr In dsChange.Tables("qryInventoryEditor").Rows
                    ' A failed row shows a message, and the loop goes on with the next one.
                    If dr.RowState = DataRowState.Added Then
                        If Not updateAdd(dr) Then MsgBox(GetStringResource("UCIEupdatingRowFailed"), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                    End If

                    If dr.RowState = DataRowState.Modified Then
                        If Not updateModify(dr) Then MsgBox(GetStringResource("UCIEupdatingModifiedRowFailed"), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                    End If
                Next
                ' Edits that updateAdd and updateModify make to ds tables reach the database only
                ' when this reload passes ds to UpdateDataSource.
                If blnAddedRows Or blnModifiedRows Then
                    'clear dataset and refill it
                    updateDSAndReloadGrid()
                End If

            End If

            updateAllTables = True

        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
            updateAllTables = False
        End Try

    End Function
    ''' <summary>
    ''' The following code checks that the inputs entered by the user satisfy the 
    ''' requirements of a particular data field(to avoid database integrity violations)
    ''' </summary>
    ''' <param name="dsChange"></param>
    Private Function isInputsOK(ByVal dsChange As DataSet) As Boolean
        Try
            Dim dr As DataRow
            Dim drS() As DataRow
            Dim intColIndex, intCntEndCol As Integer
            Dim strClassifierValue As String
            'the dataset does not contain the columns :inventoryID column , Polygon, the Area and the Age 
            '(it is done in loadGrid() function
            'not the stand id column either (not yet cause it is not valid)
            'this code depends on the ordering of the crosstab columns , if the columns have been altered then
            'the code in the function pSPUT_CrossTab_ord will also need to be updated
            isInputsOK = True
            'checks if any fields are empty,
            If blnPolygonIDInGrid Then
                ' The range covers the classifier columns, Area and Age, plus PolygonID when it is
                ' shown. For example, 5 classifiers with PolygonID give columns 1 to 8.
                intCntEndCol = intCntClassifiers + 3
            Else
                intCntEndCol = intCntClassifiers + 2
            End If
            If Array.IndexOf(strArrColumnsToHide, "Age") <> -1 Then
                intCntEndCol = intCntEndCol - 1
            End If
            For Each dr In dsChange.Tables("qryInventoryEditor").Rows
                For intColIndex = 1 To intCntEndCol
                    ' Deleted rows are skipped because their current values cannot be read.
                    If (dr.RowState.ToString = "Added") Or (dr.RowState.ToString = "Modified") Then
                        If Convert.IsDBNull(dr(intColIndex)) Then
                            MsgBox(GetStringResource("ucIEnoEmptyFields"), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                            Return False
                        ElseIf CStr(dr(intColIndex)) = "" Then
                            MsgBox(GetStringResource("ucIEnoEmptyFields"), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                            Return False
                        Else
                            ' Trimmed so surrounding spaces do not fail the lookup.
                            strClassifierValue = Trim(dr(intColIndex).ToString)
                            If intColIndex <= intCntClassifiers Then
                                ' Classifier column k is checked against ClassifierID k, so
                                ' classifier IDs must run 1..n in crosstab column order. Single
                                ' quotes are doubled to keep the Select filter literal intact.
                                drS = ds.Tables("tblClassifierValues").Select("ClassifierID = " & intColIndex & " AND  Name = '" & Replace(strClassifierValue, "'", "''") & "'")
                                If drS.Length = 0 Then
                                    'the value entered is not in the combo box
                                    MsgBox(GetStringResource("ucIEinputMustBeFromComboBoxes"), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                                    Return False
                                End If
                            End If
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
            isInputsOK = False
        End Try
    End Function
    ''' <summary>
    ''' Reloads the dataset 
    ''' </summary>
    Private Sub updateDSAndReloadGrid()
        'clear dataset and refill it     
        UpdateDataSource(ds)
        ' UpdateDataSource must run on the old ds before it is replaced, or its pending edits
        ' would be lost with it.
        ds = Nothing
        ds = New DataSet
        FillDataSet(ds)
        loadGrid()
        RaiseEvent DatesetIsUpdated()
    End Sub

    ''' <summary>
    ''' updates tblClassifierSetvalues and tblInventory tables
    ''' and optionally tblClassifierSets if required
    ''' new ids are handled at the data level, in this case tblInventory.InventoryID
    ''' </summary>
    ''' <param name="rowAdded"></param>
    Private Function updateAdd(ByVal rowAdded As DataRow) As Boolean
        Try
            Dim strCSetDef As String
            Dim intAge, intPolyID As Integer
            Dim dblArea As Double
            Dim intCurrentMaxKeyValue, intNewClassifierSet, intInventoryRecordID, intClassifierSetID As Integer

            Dim blnReplaceOrAddUp As Boolean
            Dim blnNoAction As Boolean

            'get age
            If isInWizard Then
                ' In the wizard every row gets age 0, so duplicates are found by classifier set
                ' and polygon alone.
                intAge = 0
            Else
                intAge = rowAdded.Item("Age")
            End If
            'get polygonID
            If blnPolygonIDInGrid Then
                intPolyID = Trim(rowAdded.Item("PolygonID"))
            Else
                ' Without a PolygonID column, every row goes to polygon 1.
                intPolyID = 1
            End If

            'get classifierset definition
            strCSetDef = getClassifierSetString(rowAdded)

            'now check if the classifierset already exists in tblClassifierSets table, if it does get its id
            If thisClassifierSetExists(intClassifierSetID, intNewClassifierSet, strCSetDef) Then
                'classifierset already exists
                'check if inventory record exists with same age and classifierset
                If thisInventoryRecordExists(intInventoryRecordID, intCurrentMaxKeyValue, intCurrSPUID, intClassifierSetID, intAge, intPolyID) Then
                    Dim objC As New InventoryRecordExists
                    objC.Label1.Text = "An inventory record already exists with the same classifier values and age.  Please indicate how you would like to handle these two records from the options below:"
                    objC.RadioAddArea.Text = "Merge the two records by summing their areas"
                    objC.RadioReplace.Text = "Replace the existing record with the new record"
                    objC.RadioNoAction.Text = "Keep the existing record and discard the new record"

                    dblArea = rowAdded.Item("Area")
                    ' When the dialog leaves none of its three flags set, both flags stay False
                    ' and updateInventoryRecord sums the areas.
                    getUserDecision(objC, blnReplaceOrAddUp, blnNoAction)

                    'if something to be done then do it
                    'otherwise ...no action is to be taken
                    If Not blnNoAction Then
                        ' Changes only the in-memory tblInventory row, which the later reload
                        ' saves.
                        If Not (updateInventoryRecord(blnReplaceOrAddUp, intCurrSPUID, intClassifierSetID, intAge, intPolyID, dblArea) = True) Then
                            MsgBox(GetStringResource("ucIEfailedToUpdateTblInventory"), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                            Return False
                        End If
                    End If

                Else
                    'just add it as this is a new value not existing in tblinventory

                    dblArea = rowAdded.Item("Area")
                    If Not (addInventoryRecord(intInventoryRecordID, intCurrSPUID, intClassifierSetID, intAge,
                     dblArea, intPolyID)) Then
                        MsgBox(String.Format(GetStringResource("ucIEfailedToAddRecordTo"), GetStringResource("ucIEtblInventory")), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                        Return False
                    End If
                End If

            Else
                'classifierset does not exist
                'add it to tblclasifierset and , tblclassifiersetvalues
                'this code assumes that the SetName will be made up and be unique
                'Please note:the adding of a classifier set is done here because of tracking reasons
                'we could have allowed addClassifierAndItsValuesToDB to do it which would eliminate this code
                'but if the classifierset name does not have to be unique, then this unique conatrint 
                'would be lost if we allow adddClassifierandItsValued..function to make up a unique name
                'because then there is no way of incrementing the set name
                Dim drTemp As DataRow
                drTemp = ds.Tables("tblClassifierSets").NewRow
                ' The set is stored before its values and the inventory row, which refer to its
                ' ID.
                If Not (addRecordClassifierSets(intNewClassifierSet, strCSetDef, False)) Then
                    MsgBox(String.Format(GetStringResource("ucIEfailedToAddRecordTo"), GetStringResource("ucIEtblClassSets")), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                    Return False
                End If
                'add classifierset values those values for that classifierset are added to tblClassifierSetvalues
                'the argument rowAdded is a DataRow from the dataset
                If Not (addRecordsClassifierSetValues(intNewClassifierSet, rowAdded)) Then
                    MsgBox(String.Format(GetStringResource("ucIEfailedToAddRecordTo"), GetStringResource("ucIEtblClassSetValues")), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                    Return False
                End If
                dblArea = rowAdded.Item("Area")
                'check  if this is a new record or just one that already exist in the inventory table
                'if this inventory is previously defined dont add the inventory but add its corresponding classifier set values if not previously defined
                'for example , for spu 533 there is a record defining the inventory for a polyID = 3
                'coniferous area of 10 ha , age 40, the next record for polyID 8 could be Deciduos area =10 age= 30, here both records refer to completely
                'differenet inventories for the same tract but use the same classifier set values to define the area and age since that classifier
                'set is used for both of them
                If Not (thisInventoryRecordExists(intInventoryRecordID, intCurrentMaxKeyValue, intCurrSPUID, intNewClassifierSet, intAge, intPolyID)) Then
                    If Not (addInventoryRecord(intInventoryRecordID, intCurrSPUID, intNewClassifierSet, intAge, dblArea, intPolyID)) Then
                        MsgBox(String.Format(GetStringResource("ucIEfailedToAddRecordTo"), GetStringResource("ucIEtblInventory")), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                        Return False
                    End If
                End If

            End If
            updateAdd = True
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
            updateAdd = False

        End Try
    End Function
    ''' <summary>
    ''' Late bound: objC must expose blnAddArea, blnReplaceWithNewArea and blnNoAction. The flags
    ''' are tested in that order, so adding area wins if more than one is set.
    ''' </summary>
    Private Sub getUserDecision(ByVal objC As Object, ByRef blnReplaceOrAddUp As Object, ByRef blnNoAction As Object)
        objC.ShowDialog()
        If objC.blnAddArea Then
            blnReplaceOrAddUp = False
        ElseIf objC.blnReplaceWithNewArea Then
            blnReplaceOrAddUp = True
        ElseIf objC.blnNoAction Then
            blnNoAction = True
        End If
    End Sub
    ''' <summary>
    ''' updates the tblInventory table only
    ''' </summary>
    ''' <param name="blnReplaceOrAddUp"></param>
    ''' <param name="intCurrSPUID"></param>
    ''' <param name="intClassifierSetID"></param>
    ''' <param name="Age"></param>
    ''' <param name="intPolygonID"></param>
    ''' <param name="dblArea"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function updateInventoryRecord(ByVal blnReplaceOrAddUp As Boolean, ByVal intCurrSPUID As Integer, ByVal intClassifierSetID As Integer, ByVal Age As Integer, ByVal intPolygonID As Integer, ByVal dblArea As Double) As Boolean
        Try
            Dim drTemp() As DataRow
            Dim strSelect As String
            'building the string , this is actually the where clause
            'the part which follows the statement "where" in the sql statement 
            'does not include the word "where" or the ";" at the end
            'I need this string to select the record from tblInventory

            strSelect = "Age = " & Age & " AND ClassifierSetID = " & intClassifierSetID & " AND PolygonID =" & intPolygonID & " AND SPUID =  " & intCurrSPUID
            drTemp = ds.Tables("tblInventory").Select(strSelect)
            'means that user decided to replace area of existing inventory record witht the one just inputted by him
            'e.g user changed a 10 ha area t0 6 ha
            If blnReplaceOrAddUp Then
                If drTemp.Length = 1 Then
                    drTemp(0).Item("Area") = dblArea
                Else
                    MsgBox(GetStringResource("ucIEnoMatchingRecord"), MsgBoxStyle.OkOnly, GetStringResource("clasIEinventoryEditor"))
                    Return False
                End If
            Else
                'means that user decided to Add area of existing inventory record to the one just inputted by him
                'ea. if the user is inserting a row with ["Area"] = 6 ha when there is already on existing inventory record of 10 ha
                'the net result in the inventory will be 16 ha
                If drTemp.Length = 1 Then
                    drTemp(0).Item("Area") = dblArea + drTemp(0).Item("Area")


                Else
                    MsgBox(GetStringResource("ucIEnoMatchingRecord"), MsgBoxStyle.OkOnly, GetStringResource("clasIEinventoryEditor"))
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the largest key among the table's in-memory rows; IDs 4, 9, 2 give 9. An empty table
    ''' makes a zero-length array, so reading its last element throws and 0 is returned after
    ''' logging.
    ''' </summary>
    Private Function getCurrentMaxKeyIdValue(ByVal ds As DataSet, ByVal tblname As String, ByVal strKeyColumnName As String) As Integer
        Try
            Dim TaskDataRows As DataRowCollection = ds.Tables(tblname).Rows
            Dim sizeOfTable As Integer
            sizeOfTable = TaskDataRows.Count

            Dim AllTasksIDs(sizeOfTable - 1) As Integer
            Dim i As Integer = 0
            getCurrentMaxKeyIdValue = 0

            For i = 0 To sizeOfTable - 1
                AllTasksIDs(i) = TaskDataRows(i)(strKeyColumnName)
            Next i

            Array.Sort(AllTasksIDs)
            getCurrentMaxKeyIdValue = AllTasksIDs(sizeOfTable - 1)
            Exit Function
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
            Exit Function
        End Try
    End Function


End Class
