Imports System.Data.OleDb
Imports System.Text
Imports [Global].StringUtilities

Partial Public Class ucInventoryEditor
    Inherits System.Windows.Forms.UserControl

#Region " Variable declarations "

    ' Collection to hold the ClassifierSetID number and its corresponding string of concatenated ClassifierValues.
#End Region

    Private Function updateDelete(ByVal qryInventoryEditorC As DataTable, _
                                    ByVal intMaxInventoryID As Integer) As Boolean
        Dim intInventoryID As Integer
        Dim rowTblInventory As DataRow
        Dim rowsQryInventoryEditorC() As DataRow
        Try
            For Each rowTblInventory In ds.Tables("tblInventory").Select("SPUID = " & intCurrSPUID)
                intInventoryID = CInt(rowTblInventory("InventoryID"))
                ' Rows with an InventoryID above intMaxInventoryID are kept even when absent from
                ' qryInventoryEditorC, since those IDs are above the range the query table is
                ' checked against. Only rows of the current SPUID are considered.
                If intInventoryID <= intMaxInventoryID Then
                    rowsQryInventoryEditorC = qryInventoryEditorC.Select("InventoryID = " & intInventoryID)
                    If rowsQryInventoryEditorC.Length = 0 Then
                        ' Rows deleted before an exception stay deleted; the False result does not
                        ' roll them back.
                        rowTblInventory.Delete()
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
            Return False
        End Try
    End Function

    Private Function updateModify(ByVal rowModified As DataRow) As Boolean
        Dim Age As Integer, intInventoryID As Integer
        Dim Area As Double, intPolygonID As Integer
        Dim intExistingCSetID As Integer
        Dim intNewCSetID As Integer
        Dim Name As String
        Dim blnUserCancelled As Boolean = False
        Dim blnNewRecordCreated As Boolean
        Dim intNewInventoryID As Integer
        Dim intExistingInventoryID As Integer
        Dim frmIRE As InventoryRecordExists
        Dim rowsTblInventory() As DataRow
        Dim blnNew As Boolean
        Dim rowsTblInventory2() As DataRow
        Try
            ' Get the relevant info from the row that was modified
            Age = CInt(rowModified("Age"))
            intInventoryID = CInt(rowModified("InventoryID"))
            intPolygonID = CInt(rowModified("PolygonID"))
            Area = CDbl(rowModified("Area"))
            ' The concatenated classifier values decide whether an existing classifier set can be
            ' reused.
            Name = getClassifierSetString(rowModified)
            ' Does this ClassifierSet exist ?
            If thisClassifierSetExists(intExistingCSetID, intNewCSetID, Name) Then
                ' Yes it does.  Does the inventory record exist ?
                If thisInventoryRecordExists(intNewInventoryID, intExistingInventoryID, intCurrSPUID, intExistingCSetID, Age, intPolygonID) Then
                    ' Yes, this inventory exists.  Is our editing row the current row ?
                    frmIRE = New InventoryRecordExists()
                    ' When the only match is the edited row itself, there is no duplicate to
                    ' resolve, so the record is updated without asking the user.
                    If intExistingInventoryID = intInventoryID Then
                        ' Yes it is.  Set blnNewRecordCreated to True just to make things easier as when creatign a brand new record.
                        blnNewRecordCreated = True
                        updateInventoryRecord(blnNewRecordCreated, intCurrSPUID, intExistingCSetID, Age, intPolygonID, Area)
                    Else
                        ' No it is not.  Ask the user what he wants to do.
                        ' Set labels and radio labels.
                        frmIRE.Label1.Text = "The inventory record you modified matches an existing record in table tblInventory.  Please select from one of the following options:"
                        frmIRE.RadioAddArea.Text = "Combine the modified record with the matching record."
                        frmIRE.RadioReplace.Text = "Replace the matching record with the modified record."
                        frmIRE.RadioNoAction.Text = "Do nothing – this is a mistake."
                        ' Note that "RadioAddArea" means to Combine the Areas.
                        getUserDecision(frmIRE, blnNewRecordCreated, blnUserCancelled)
                        ' On cancel nothing is changed, and the modified row stays as edited.
                        If Not blnUserCancelled Then
                            ' Update the existing record with info from the current row as per user's choice.
                            If Not updateInventoryRecord(blnNewRecordCreated, intCurrSPUID, intExistingCSetID, Age, intPolygonID, Area) Then
                                MsgBox(GetStringResource("ucIEfailedToUpdateTblInventory"), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                            Else
                                ' Get the current row again and delete it from tblInventory.
                                rowsTblInventory = ds.Tables("tblInventory").Select("InventoryID = " & rowModified("InventoryID"))
                                If rowsTblInventory.Length = 1 Then
                                    rowsTblInventory(0).Delete()
                                Else
                                    MsgBox(GetStringResource("ucIEerrorTryingToDeleteRow"), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                                End If
                            End If
                        End If
                    End If
                Else
                    ' No, the inventory record does not exist yet.
                    ' Update the values of the current row to match the existing ClassifierSetID.
                    rowsTblInventory2 = ds.Tables("tblInventory").Select("InventoryID = " & intInventoryID)
                    ' When no single row has this InventoryID, nothing is written, yet the
                    ' function still returns True.
                    If rowsTblInventory2.Length = 1 Then
                        rowsTblInventory2(0)("Age") = Age
                        rowsTblInventory2(0)("Area") = rowModified("Area")
                        rowsTblInventory2(0)("PolygonID") = rowModified("PolygonID")
                        rowsTblInventory2(0)("ClassifierSetID") = intExistingCSetID
                    End If
                End If
            Else
                ' No the ClassifierSet does not exist.
                ' So, add this set to tblClassifierSets.
                addRecordClassifierSets(intNewCSetID, Name, blnNew)
                ' Add values to tblClassifierSetValues.
                addRecordsClassifierSetValues(intNewCSetID, rowModified)
                ' Update values of the current row to match the newly calculated value in intNewCSetID.
                rowsTblInventory2 = ds.Tables("tblInventory").Select("InventoryID = " & intInventoryID)
                If rowsTblInventory2.Length = 1 Then
                    rowsTblInventory2(0)("Age") = Age
                    rowsTblInventory2(0)("Area") = rowModified("Area")
                    rowsTblInventory2(0)("PolygonID") = rowModified("PolygonID")
                    rowsTblInventory2(0)("ClassifierSetID") = intNewCSetID
                End If
            End If
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the key used in htClassifierSets and stored as the set Name: columns 1 to
    ''' intCntClassifiers, trimmed and joined by commas. Column 0 is skipped. For example, " A", "B
    ''' " and "C" give "A,B,C". On an exception the result is Nothing.
    ''' </summary>
    Private Function getClassifierSetString(ByVal rowAdded As DataRow) As String
        Dim cntr As Integer
        Dim aStrBdr As New StringBuilder
        Try
            ' Concatenate the numeric values into a string.
            For cntr = 1 To intCntClassifiers
                ' The last value gets no trailing comma, so the same values always produce the
                ' same key.
                If cntr = intCntClassifiers Then
                    aStrBdr.AppendFormat("{0}", Trim(CStr(rowAdded(cntr))))   ' Convert the values to strings and add them in sequence.
                Else
                    aStrBdr.AppendFormat("{0},", Trim(CStr(rowAdded(cntr))))   ' Convert the values to strings and add them in sequence.
                End If
            Next
            Return aStrBdr.ToString
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
            ' There was a problem.
        End Try
    End Function

    ''' <summary>
    ''' Sets only one of the two ByRef outputs: the existing ID on a match, otherwise a proposed new
    ''' ID. An exception is logged and passed on to the caller.
    ''' </summary>
    Private Function thisClassifierSetExists(ByRef intExistingCSetID As Integer, ByRef intNewCSetID As Integer, _
                                ByVal strClassifierSet As String) As Boolean
        Try
            ' Check if a specific ClassifierSetID exists in the hashtable htClassifierSets.
            If htClassifierSets.ContainsKey(strClassifierSet) Then
                ' Yes it does.  Return the intExistingCSetID and Return True.
                intExistingCSetID = CInt(htClassifierSets(strClassifierSet))
                Return True
            Else
                Dim iMaxClassifierSetID As Integer = getCurrentMaxKeyIdValue(ds, "tblClassifierSets", "ClassifierSetID")
                ' The new ID is max plus one but is not reserved. For example, a max of 41 gives
                ' 42, and a second call before the set is added proposes 42 again.
                intNewCSetID = iMaxClassifierSetID + 1
                Return False
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
            ' There was a problem.
            Throw
        End Try
    End Function

    Private Function thisInventoryRecordExists(ByRef intNewInventoryID As Integer, ByRef intInventoryID As Integer, _
                    ByVal intSPUID As Integer, ByVal classifierSetID As Integer, _
                    ByVal Age As Integer, ByVal intPolygonID As Integer) As Boolean
        Dim rowsTblInventory() As DataRow
        Dim intMaxInventoryID As Integer

        Try
            ' A record's identity is SPUID, ClassifierSetID, Age and PolygonID; Area is not part
            ' of it. When several rows match, the first one found is used.
            rowsTblInventory = ds.Tables("tblInventory").Select("SPUID = " & intSPUID & _
                                                                " AND ClassifierSetID = " & classifierSetID & _
                                                                " AND Age = " & Age & _
                                                                " AND PolygonID = " & intPolygonID)
            If rowsTblInventory.Length = 0 Then
                ' The record does not exist.
                ' Get the current max value of the Key Id but do not add it to the data set yet.
                intMaxInventoryID = getCurrentMaxKeyIdValue(ds, "tblInventory", "InventoryID")
                ' Like the classifier set ID, this is max plus one and is not added to the table
                ' here.
                intNewInventoryID = intMaxInventoryID + 1
                Return False
            Else
                ' The record exists.
                ' Get the relevant existing Inventory ID.
                intInventoryID = CInt(rowsTblInventory(0)("InventoryID"))
                Return True
            End If

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
            ' There was a problem.
        End Try
    End Function

    Private Function addInventoryRecord(ByVal intNewInventoryID As Integer, _
                                ByVal SPUID As Integer, ByVal intClassifierSetID As Integer, _
                                ByVal Age As Integer, ByVal dblArea As Double, _
                                ByVal intPolygonID As Integer) As Boolean
        ' Add an inventory record to tblInventory.
        ' This should be necessarily a new record and therefore will need a new inventoryID.

        Dim qryInventoryEditorRow As DataRow

        ' NewRow sits outside the Try, so a missing tblInventory table throws to the caller
        ' instead of returning False.
        qryInventoryEditorRow = ds.Tables("tblInventory").NewRow()
        Try
            qryInventoryEditorRow("InventoryID") = intNewInventoryID
            qryInventoryEditorRow("SPUID") = SPUID
            qryInventoryEditorRow("ClassifierSetID") = intClassifierSetID
            qryInventoryEditorRow("Age") = Age
            qryInventoryEditorRow("Area") = dblArea
            qryInventoryEditorRow("PolygonID") = intPolygonID
            ds.Tables("tblInventory").Rows.Add(qryInventoryEditorRow)
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
            Return False
        End Try
    End Function

    Private Function addRecordClassifierSets(ByVal intNewClassifierSetID As Integer, _
                                ByVal strName As String, ByVal blnWildcard As Boolean) As Boolean
        Dim qryInventoryEditorRow As DataRow
        qryInventoryEditorRow = ds.Tables("tblClassifierSets").NewRow()
        Try
            qryInventoryEditorRow("ClassifierSetID") = intNewClassifierSetID
            qryInventoryEditorRow("Name") = strName
            qryInventoryEditorRow("HasGrowthCurve") = blnWildcard
            ' Add the row to the table tblClassifierSets.
            ds.Tables("tblClassifierSets").Rows.Add(qryInventoryEditorRow)
            ' Add an entry to the hashtable.
            htClassifierSets.Add(strName, intNewClassifierSetID)
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
            Return False
        End Try
    End Function

    Private Function addRecordsClassifierSetValues(ByVal intNewClassifierSetID As Integer, _
                ByVal rowAdded As DataRow) As Boolean
        Dim cntr As Integer, intClassifierValueID As Integer
        Dim rowsTblClassifierValues() As DataRow
        Dim strClassifierValueName As String, strSelect As String
        Dim qryInventoryEditorRow As DataRow
        Try
            ' Add values to tblClassifierSetValues.
            For cntr = 1 To intCntClassifiers
                ' Create a new row.
                qryInventoryEditorRow = ds.Tables("tblClassifierSetValues").NewRow()
                strClassifierValueName = Trim(CStr(rowAdded(cntr)))
                ' Obtain the classifierValueID for cntr and strClassifierValueName from tblClassifierValues
                strSelect = "ClassifierID = " & cntr & " AND Name = '" & strClassifierValueName.Replace("'", "''") & "'"
                rowsTblClassifierValues = ds.Tables("tblClassifierValues").Select(strSelect)
                ' If the value name has no match in tblClassifierValues, indexing row 0 throws and
                ' False is returned. Rows already added for earlier classifiers remain.
                intClassifierValueID = CInt(rowsTblClassifierValues(0)("ClassifierValueID"))

                ' Add values to the dataset ds's table tblClassifierSetValues.
                qryInventoryEditorRow("ClassifierSetID") = intNewClassifierSetID
                ' The classifier ID is taken to be the column position, the same numbering
                ' getClassifierSetString uses.
                qryInventoryEditorRow("ClassifierID") = cntr
                qryInventoryEditorRow("ClassifierValueID") = intClassifierValueID
                ds.Tables("tblClassifierSetValues").Rows.Add(qryInventoryEditorRow)
            Next
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
            Return False
        End Try
    End Function

    Private Sub btnLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                    Handles btnLoad.Click
        Try
            ' Check to see that the Admin Boundary and Eco Boundary are not empty.
            If cboAdminBoundary.Items.Count = 0 Or _
               cboEcoBoundary.Items.Count = 0 Then
                MsgBox(GetStringResource("ucIEoperationCannotContinueWithEmptyAdminEcoBoundary"), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                Exit Sub
            End If

            ' Load the grid for the StandDevelopmentUnit that the users have selected in the form ListSelection.
            loadGrid()
            ' The edit buttons are enabled only after a grid has been loaded, so there are rows to
            ' update or cancel.
            btnUpdate.Enabled = True
            btnCancelAll.Enabled = True
            btnCancelCurrentRow.Enabled = True
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
        End Try
    End Sub

    Private Sub btnCancelAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                Handles btnCancelAll.Click
        ' Undo all changes.
        ds.RejectChanges()
    End Sub

    Private Sub btnCancelCurrentRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                Handles btnCancelCurrentRow.Click
        Dim intCurrentRow As Integer
        Try
            ' The row is taken from the grid's binding position, which follows sorting and deletions.
            intCurrentRow = DataGridInventory.CurrentCell.RowNumber
            ' Undo changes for current row only.
            CType(DataGridInventory.BindingContext(DataGridInventory.DataSource, DataGridInventory.DataMember).Current, DataRowView).Row.RejectChanges()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
        End Try
    End Sub

    Public Sub UpdateDataSource(ByVal ChangedRows As DataSet)
        ' Requires: a ChangedRows dataset
        ' Modifies: Nothing
        ' Effects:  calls data adapter's update method to write updated 
        '           values in the changed rows back to the database

        Try
            ' make sure there actually are changes

            If Not (ChangedRows Is Nothing) Then

                ' The connection is opened once, so all three adapters share it instead of each
                ' opening and closing its own.
                cn.Open()
                ' An exception in one adapter skips the ones after it; tables already updated stay
                ' written. Finally still closes the connection.
                OleDbDataAdapter3.Update(ChangedRows)
                OleDbDataAdapter4.Update(ChangedRows)
                OleDbDataAdapter6.Update(ChangedRows)


            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, GetStringResource("clasIEinventoryEditor"))
            Exit Sub
        Finally
            cn.Close()
        End Try
    End Sub
    Private Sub cboAdminBoundary_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAdminBoundary.SelectedIndexChanged
        intSelectedIndexCboAdmin = cboAdminBoundary.SelectedIndex
        ' The edit buttons stay off after a boundary change until Load succeeds again.
        btnUpdate.Enabled = False
        btnCancelAll.Enabled = False
        btnCancelCurrentRow.Enabled = False
        loadGrid()

    End Sub

    Private Sub cboEcoBoundary_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEcoBoundary.SelectedIndexChanged
        Try
            intSelectedIndexCboEco = cboEcoBoundary.SelectedIndex
            btnUpdate.Enabled = False
            btnCancelAll.Enabled = False
            btnCancelCurrentRow.Enabled = False
            loadGrid()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
        End Try
    End Sub

    Private Function GetClassifierName(ByVal strColumnName As Object) As String
        Dim rowsTblClassifiers() As DataRow
        ' Obtain the classifier name from the table tblClassifiers using the column name (now converted to an ID).
        rowsTblClassifiers = ds.Tables("tblClassifiers").Select("ClassifierID = " & strColumnName)
        ' The name is read from the second column of tblClassifiers.
        Return CStr(rowsTblClassifiers(0).Item(1))
    End Function

#Region " Variable declarations "
    ' Programatically create a combo box for Classifier Value combos.
#End Region

    Private Sub ucInventoryEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mycombo.Name = "MyCombo"
            mycombo.Visible = False
            mycombo.Height = DataGridInventory.PreferredRowHeight
            mycombo.MaxDropDownItems = 20
            'Add the combobox to the DataGrid's Controls collection
            DataGridInventory.Controls.Add(mycombo)
            AddToolTips()
            btnUpdate.Enabled = True
            btnCancelAll.Enabled = True
            btnCancelCurrentRow.Enabled = True
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
        End Try
    End Sub


#Region " Variable declarations "
#End Region

    Private Sub DataGridInventory_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridInventory.CurrentCellChanged
        ' blnGridClicked is set in the grid's MouseDown, so the combo appears only when the cell
        ' change came from a click and not from keyboard navigation.
        If blnGridClicked = True Then
            showGrid()
            blnGridClicked = False
        End If
    End Sub

    Private Sub Ctrls_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Column 0 is never written from the combo text.
            If DataGridInventory.CurrentCell.ColumnNumber = 0 Then Exit Sub
            DataGridInventory.Item(DataGridInventory.CurrentCell) = mycombo.Text
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
        End Try
    End Sub

    Private Sub DataGridInventory_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridInventory.Scroll
        mycombo.Visible = False
    End Sub

    Private Function getDataSourceForCombo(ByVal intCurrentColumn As Integer) As DataTable
        ' Clone copies only the schema, so the returned table holds just the values of one
        ' classifier. On an exception it returns Nothing.
        Dim tblClassifiers As DataTable = ds.Tables("tblClassifierValues").Clone()
        Dim row As DataRow
        Dim strClassifierName As String
        Dim intClassifierID As Integer
        Dim rowsTblClassifiers() As DataRow
        Dim rows() As DataRow

        Try
            ' Obtain the classifier number from tblClassifiers.
            strClassifierName = ds.Tables("qryInventoryEditor").Columns(intCurrentColumn + 1).Caption.ToString()
            rowsTblClassifiers = ds.Tables("tblClassifiers").Select("Name = '" & strClassifierName.Replace("'", "''") & "'")
            intClassifierID = CInt(rowsTblClassifiers(0)(0))

            rows = ds.Tables("tblClassifierValues").Select("ClassifierID = '" & intClassifierID & "'")
            For Each row In rows
                tblClassifiers.ImportRow(row)
            Next
            Return tblClassifiers
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
        End Try
    End Function

    Private Sub mycombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles mycombo.SelectionChangeCommitted
        Try
            DataGridInventory.Item(DataGridInventory.CurrentCell) = mycombo.Text
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
        End Try
    End Sub

    Private Sub DataGridInventory_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridInventory.MouseDown
        ' The MouseDown event occurs before the SelectionChanged or CurrentCellChanged events,
        ' so if the DataGrid is about to scroll or change the current cell we can hide the combo box.
        ' Use HitTest to determine where the user clicked.
        Dim hti As DataGrid.HitTestInfo
        Try
            hti = DataGridInventory.HitTest(e.X, e.Y)
            Select Case hti.Type
                ' The first click on a cell only sets the flag; the combo opens on the cell change
                ' or on a click inside the current cell.
                Case DataGrid.HitTestType.Cell
                    ' Note that we require two clicks - one on the row and a second on the cell.
                    blnGridClicked = True
                    ' If the user clicked in the current cell, show the combo box.
                    If hti.Type = DataGrid.HitTestType.Cell And _
                        hti.Row = DataGridInventory.CurrentCell.RowNumber And _
                        hti.Column = DataGridInventory.CurrentCell.ColumnNumber Then
                        showGrid()
                        Exit Sub
                    End If
                Case Else
                    mycombo.Visible = False
            End Select
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
        End Try
    End Sub

    Private Sub showGrid()
        Dim intColNo As Integer
        If isInWizard Then
            ' In the wizard the grid shows two fewer leading columns, so two is added. The table
            ' column read below is one further on. For example, grid column 1 maps to table column
            ' 2 outside the wizard and to column 4 inside it.
            intColNo = DataGridInventory.CurrentCell.ColumnNumber + 2
        Else
            intColNo = DataGridInventory.CurrentCell.ColumnNumber
        End If
        Dim strValue As String
        Dim tblClassifiers As DataTable
        Try
            strValue = ds.Tables("qryInventoryEditor").Columns(intColNo + 1).Caption.ToString()

            ' DataSource is cleared before Items.Clear below, because a ComboBox refuses changes
            ' to Items while DataSource is set.
            mycombo.DataSource = Nothing
            mycombo.Visible = False

            mycombo.DropDownStyle = ComboBoxStyle.DropDownList

            mycombo.Width = 0

            ' Do not create a dropdown box for measurement columns i.e. Area, Age, PolygonID.
            If strValue = "Area" Or _
                strValue = "PolygonID" Or _
                strValue = "Age" Then
                mycombo.Width = 0
                mycombo.Height = 0
                mycombo.Visible = False
                mycombo.Enabled = False
            Else

                mycombo.Left = DataGridInventory.GetCurrentCellBounds().Left
                mycombo.Top = DataGridInventory.GetCurrentCellBounds().Top
                mycombo.Width = DataGridInventory.GetCurrentCellBounds().Width
                ' Appending an empty string gives a String even when the cell holds Nothing.
                mycombo.SelectedText = DataGridInventory.Item(DataGridInventory.CurrentCell) & ""
                mycombo.Items.Clear()
                mycombo.Enabled = True
                mycombo.Visible = True

                ' Assign Data Source by calling the function getDataSourceForCombo(intColNo).
                If intColNo < intCntClassifiers Then
                    tblClassifiers = getDataSourceForCombo(intColNo)
                    mycombo.DataSource = tblClassifiers
                    mycombo.DisplayMember = "Name"
                End If

                mycombo.DroppedDown = True
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
        End Try
    End Sub

    Private Sub MyCombo_MouseDown(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.MouseEventArgs) Handles mycombo.MouseDown
        ' Drop the combo down and select the first item in the list.
        mycombo.DroppedDown = True
        ' Each click on the combo resets the choice to the first item in the list.
        If mycombo.Items.Count > 0 Then mycombo.SelectedIndex = 0
    End Sub

#Region " Variable declarations "
#End Region

    ''' <summary>
    ''' The parameter has the same name as the field, so inside this method htDefaultPreTypeLookUp
    ''' refers to the argument.
    ''' </summary>
    Public Sub AssignDOMPoolValues(ByRef htDefaultPreTypeLookUp As Hashtable)
        Try
            ' Fill the hashtable htPreType with information from htDefaultPreTypeLookUp.
            LoadHashPreType()

            ' Assign the passed hashtable to htPreType.
            htPreType = htDefaultPreTypeLookUp

            ' Call the four functions required to fill in the DataSet dsDOMPool and update the database.
            InitializeComponentDOMPool()
            FillDataSetDOMPool(dsDOMPool)
            ' On failure the method exits before the database update, and dsDOMPool is not
            ' released.
            If Not FillTablesSVLAttributesAndSVLBySpeciesType() Then
                MsgBox(GetStringResource("ucIEoperationFailed"), MsgBoxStyle.Information, GetStringResource("clasIEinventoryEditor"))
                Exit Sub
            End If
            UpdateDataSourceDOMPool()

            ' Releases the DOM pool dataset once it has been written.
            dsDOMPool = Nothing
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LOGFILE_ERROR)
        End Try
    End Sub

End Class
