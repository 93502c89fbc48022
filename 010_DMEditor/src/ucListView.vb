#Region "Option and Import Statements"
Option Explicit On

Imports StringUtilities
Imports System.Windows.Forms
Imports InventoryDefinitionDataset
Imports ArchiveIndexDataset
Imports DisturbanceMatrixDataset
Imports Logger

#End Region

Partial Public Class ucListView
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "


    Private lvToolTip As ToolTip

#End Region
#Region " Global Declarations "

    ' Declaration of instance variables and class level variables
    Private _distMatrixName As String
    Private _distMatrixId, _distMatrixStructureId As Short
    'Source and Sink name Dataviews
    Private dvSourceNames, dvSinkNames As DataView
    'Values Dataview
    Private dvDistMatrixValues As DataView
    Private sinkName As String
    ''' <summary>
    ''' Sum of the proportions shown for the selected source. It is compared with 1 to decide
    ''' whether Add or Remove is offered.
    ''' </summary>
    Private distMatrixValue As Decimal
    ''' <summary>
    ''' Set to True once the source list is filtered to incomplete sources.
    ''' </summary>
    Private _completionView As Boolean
    Private initStageDone As Boolean

    ''' <summary>
    ''' Maps trimmed sink description to column. It is rebuilt on each right-click on empty sink
    ''' space and read by menuAddSink.
    ''' </summary>
    Private hsSinkCol As Hashtable

    ''' <summary>
    ''' Chooses GeneratedDataset or ArchiveIndexDataset. Reads and every Add, Update and Delete
    ''' below follow the same flag, so they always act on one store.
    ''' </summary>
    Private targetProject As Boolean

#End Region
#Region "Constructor, Init"
    '==================================================================================
    'Name:          New(parentCtrl As ctrDMListGrid)
    'Inputs:        parentCtrl - Disturbance matrix control which creates this control
    'Outputs:       None
    'Description:   Initialization of listview
    '================================================================================

    'Additionals:Constructor
    Protected Friend Sub New(ByVal parentCtrl As ctrDMListGrid)
        'Change current culture of current thread
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        Try
            ' Blocks lbSources_SelectedIndexChanged while the listboxes are being bound.
            initStageDone = False
            'Assign argument passed into this control to class level variables
            _distMatrixName = parentCtrl.DistMatrixName
            _distMatrixStructureId = parentCtrl.DistMatrixStructureID
            _distMatrixId = parentCtrl.DistMatrixID
            targetProject = parentCtrl.targetProject

            'Get Source name dataview and Sink name dataview
            GetSourceSinkDataViews()
            'Bind sources and sinks to listboxes
            BindDMSourceSinks()
            'Set tool tips
            SetToolTips()
            _completionView = False

            initStageDone = True
            If lstSources.Items.Count > 0 Then
                'Display Values and default Sink
                lstSources.SelectedIndex = -1
                ' Binding set the index while initStageDone was still False, so the handler
                ' ignored it; going to -1 and then 0 forces SelectedIndexChanged to fire now that
                ' the guard is open, which loads the first source's values.
                lstSources.SelectedIndex = 0
            End If

        Catch f As Exception
            Log.WriteLine(f.ToString, Logger.EnumModule.LogIcons.Err)
        End Try
    End Sub

#End Region
#Region "Get Source Sink Dataviews, Update Dist Matrix Values Dataview"

    '==================================================================================
    'Name:          GetSourceSinkDataViews()
    'Inputs:        
    'Outputs:       _dvSourceNames, _dvSinkNames dataviews (member variables)
    'Process:       Initializes _dvSourceNames and _dvSinkNames from the database    
    'Dependencies:  Calls function that reads data from database
    'Description:   
    'Additionals:   
    '================================================================================
    Private Sub GetSourceSinkDataViews()
        Try

            'Initializes _dvSinkNames
            Dim dtSink As DataTable = ArchiveIndexDataset.Utilities.ExecuteQuery("SELECT * FROM tblSinkName")
            dvSinkNames = New DataView(dtSink)
            ' lvValues rows are ordered by DMColumn ascending and dvSinkNames is filtered to those
            ' same columns in the same order, so row i of the listview maps to dvSinkNames(i).
            ' This holds only if each DMColumn matches exactly one sink name row.
            dvSinkNames.Sort = "Column ASC"

            'Initializes _dvSourceNames
            Dim dtSource As DataTable = ArchiveIndexDataset.Utilities.ExecuteQuery("SELECT * FROM tblSourceName")
            dvSourceNames = New DataView(dtSource)
            ' Only sources of this matrix structure are listed.
            dvSourceNames.RowFilter = "[DMStructureID] = " & _distMatrixStructureId

        Catch f As Exception
            Log.WriteLine(f.ToString, Logger.EnumModule.LogIcons.Err)
        End Try
    End Sub 'GetSourceSinkDataViews

    '==================================================================================
    'Name:          BindDMSourceSinks()
    'Inputs:        
    'Outputs:       
    'Process:       binds sources and sinks to listboxes
    'Dependencies:  
    'Description:    
    'Additionals:   
    '================================================================================
    Private Sub BindDMSourceSinks()
        Try
            lstSources.Sorted = False
            lstSources.DataSource = dvSourceNames
            lstSources.DisplayMember = "Description"
            ' SelectedValue of lstSources is the source's Row and of lstSinks the sink's Column.
            ' Both are converted with CByte, so values above 255 throw.
            lstSources.ValueMember = "Row"

            lstSinks.Sorted = False
            lstSinks.DataSource = dvSinkNames
            lstSinks.DisplayMember = "Description"
            lstSinks.ValueMember = "Column"

        Catch e As Exception
            Log.WriteLine(e.ToString, Logger.EnumModule.LogIcons.Err)
        End Try
    End Sub


    '==================================================================================
    'Name:          UpdateDistMatrixValue()
    'Inputs:        
    'Outputs:       dataview of disturbance matrix values
    'Process:       Update Dist Matrix Values Dataview    
    'Dependencies:    
    'Description:       
    'Additionals: 
    '================================================================================
    Public Sub UpdateDistMatrixValue()
        Dim dvFilter As String
        Try
            'Build the filter
            If targetProject Then
                ' Each call builds a new view over the shared table, so this filter does not
                ' affect other views of it.
                dvDistMatrixValues = New DataView(GeneratedDataset.DMValuesLookupForm.Table)
            Else
                dvDistMatrixValues = New DataView(ArchiveIndexDataset.DMValuesLookupForm.Table)
            End If


            ' Keeps only the values of this matrix and the selected source's row. With nothing
            ' selected this throws and is logged, so callers check the selection first.
            dvFilter = "[DMID] = " & _distMatrixId & " AND [DMRow] = " & lstSources.SelectedItem.Item("Row")

            'Set dataview properties
            dvDistMatrixValues.RowFilter = dvFilter
            dvDistMatrixValues.Sort = "DMColumn ASC"
        Catch e As Exception
            Log.WriteLine(e.ToString, Logger.EnumModule.LogIcons.Err)
        End Try
    End Sub 'UpdateDistMatrixValue

    '==================================================================================
    'Name:          GetSinksAndProportionForSelectedSource
    'Inputs:        
    'Outputs:       void, filters sink dataview so that only names of columns
    '               of src&column ==true  are disp ed. 
    'Process:       loops through the dvDistMtxValue table, concatenates all column numbers
    '               that are under column val. into a string
    '               adds the row infor 2 the listview
    'Dependencies:  lvValues
    'Description:   all data from the db does not get loaded and use the ones you shud
    '               displayed @ a given time
    'Additionals:   
    '================================================================================
    Private Sub GetSinksAndProportionForSelectedSource()
        Try
            'Clear listview each time it st the begin of a new source
            lvValues.Items.Clear()

            If lstSources.SelectedItems.Count < 1 Then
                Exit Sub
            End If


            'Concatenate all the sinks
            Call UpdateDistMatrixValue()
            Dim sink As New Text.StringBuilder("(")
            Dim item As DataRowView
            Dim listItem As ListViewItem
            Dim enum1 As IEnumerator = dvDistMatrixValues.GetEnumerator
            Do While enum1.MoveNext
                item = CType(enum1.Current, DataRowView)

                'Set value for ListViewItem proportion 
                listItem = New ListViewItem(item.Row.Item("Proportion").ToString)
                'Add ListViewItem to ListView
                lvValues.Items.Add(listItem)
                'Add dmColumn string to string sink
                sink.Append(item.Row.Item("DMColumn").ToString + ",")
            Loop
            ' Swaps the trailing comma for a closing bracket, e.g. columns 2 and 5 give "(2,5,"
            ' then "(2,5)". With no values the lone "(" becomes ")", the length stays 1, and no
            ' column list is built.
            sink.Chars(sink.Length - 1) = ")"

            If sink.Length > 1 Then
                sinkName = "Column in " & sink.ToString
            Else
                sinkName = Nothing
            End If

            ' Limits the sinks to this structure as well as to the columns present.
            If Not IsNothing(sinkName) Then sinkName += " AND DMStructureID = " & _distMatrixStructureId
            If Not sinkName Is Nothing Then
                dvSinkNames.RowFilter = sinkName
                dvSinkNames.Sort = "Column ASC"
            Else
                ' Replaces the previous source's sink filter, so sinks of the earlier source are
                ' not left showing against an empty value list.
                dvSinkNames.RowFilter = " DMStructureID  = -9"
            End If

            UpdateProportionSum()

        Catch a As Exception
            Log.WriteLine(a.ToString, Logger.EnumModule.LogIcons.Err)
        End Try
    End Sub

#End Region
#Region "SetToolTips()"
    Private Sub SetToolTips()
        Try
            lvToolTip = New ToolTip
            lvToolTip.AutoPopDelay = 5000
            lvToolTip.InitialDelay = 500
            lvToolTip.ReshowDelay = 500
            lvToolTip.ShowAlways = True
            'Declare Tooltips
            lvToolTip.SetToolTip(Me.mpbOne, StringUtilities.GetStringResource("ttMpbOne"))
            lvToolTip.SetToolTip(Me.lstSources, StringUtilities.GetStringResource("ttLbSources"))
            lvToolTip.SetToolTip(Me.lstSinks, StringUtilities.GetStringResource("ttLbSinks"))
        Catch f As Exception
            Log.WriteLine(f.ToString, Logger.EnumModule.LogIcons.Err)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Totals the proportions currently in the listview and shows the total, rounded to 2 places,
    ''' on the progress bar.
    ''' </summary>
    Public Sub UpdateProportionSum()
        Try
            Dim sum As IEnumerator = Me.lvValues.Items.GetEnumerator

            ' Nothing resets the Decimal to 0 before summing.
            distMatrixValue = Nothing

            Do While sum.MoveNext()
                If IsNumeric(sum.Current.text) Then
                    ' Items whose text is not numeric are skipped. Each value passes through
                    ' Single before being added to the Decimal total.
                    distMatrixValue += CSng(sum.Current.text)
                End If
            Loop

            ' Only the bar value is rounded, e.g. 0.333+0.333+0.334 shows 1.00. The unrounded
            ' distMatrixValue is what the Add/Remove menu compares with 1.
            mpbOne.value = Decimal.Round(distMatrixValue, 2)
        Catch f As Exception
            Log.WriteLine(f.ToString, Logger.EnumModule.LogIcons.Err)
        End Try
    End Sub

#Region "lbSinks_mouseUp"
    '==================================================================================
    'Name:          lbSinks_mouseUp (ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSinks.MouseUp
    'Inputs:        Sender, EvnArgs, control lstSinks
    'Outputs:       Context menu item for lstSinks
    'Process:       Finds the item for where the selection is made
    'Dependencies:  Nothing 
    'Description:   
    'Additionals:   Popcontext menu based on selection in sink
    '================================================================================
    Private Sub lbSinks_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSinks.MouseUp
        'Declaration of variables
        Dim popDMSinks As New ContextMenu 'Create a new context menu
        Dim index As Int16 'to store the index of the listbox where the mouse is hovering
        Dim miSinkMain As MenuItem 'to store the main item of the context menu
        Dim sinkNames As String 'to store the current sink names that exist
        Dim sinkNamesView As DataView 'to remove items already displayed
        'procedure
        Try
            If e.Button = MouseButtons.Right Then
                ''get the INDEX of the item in the listbox where the mouse hovers over using the  
                'pass in the co-ordinates of mousehover
                '-1 id returned if mouse not pointing to any listbox item
                index = CShort(lstSinks.IndexFromPoint(New System.Drawing.Point(e.X, e.Y)))
                ' IndexFromPoint returns -1 on empty space. A click on an item offers Remove for
                ' that sink; a click elsewhere offers Add for the sinks still missing.
                If index <> -1 Then
                    Me.lstSinks.SelectedIndex = index
                    'contextmenu.menuitems type has the add method
                    'add m_menuitem
                    popDMSinks.MenuItems.Add(StringUtilities.GetStringResource("mcRemoveSink") & " " & Me.lstSinks.SelectedItem.item("Description"), AddressOf menuRemoveSink)
                Else 'if an item in the listbox is not selected
                    miSinkMain = New MenuItem(StringUtilities.GetStringResource("mcAddSink"))

                    'get the sink names that exist
                    sinkNames = dvSinkNames.RowFilter
                    sinkNamesView = New DataView(dvSinkNames.Table)
                    If Not sinkNames = "" Then
                        ' Negates the current sink filter so the Add menu offers only sinks the
                        ' source does not have yet, and never 'NO2'. For example, the filter
                        ' "Column in (2,5) AND DMStructureID = 7" becomes "DMStructureID = 7 and
                        ' not (Column in (2,5) AND DMStructureID = 7) and Description <> 'NO2'".
                        sinkNamesView.RowFilter = "DMStructureID = " & _distMatrixStructureId & " and not (" & sinkNames & ") and Description <> 'NO2'"
                    Else
                        sinkNamesView.RowFilter = "DMStructureID = " & _distMatrixStructureId & " and Description <> 'NO2'"
                    End If

                    hsSinkCol = New Hashtable

                    Dim item As DataRowView
                    Dim enum1 As IEnumerator = sinkNamesView.GetEnumerator
                    Do While enum1.MoveNext
                        item = CType(enum1.Current, DataRowView)
                        ' The key is the trimmed description, which menuAddSink looks up again.
                        ' Two sinks with the same trimmed description make Add throw, and the menu
                        ' is then not shown.
                        hsSinkCol.Add(item.Row.Item("Description").trim, item.Item("Column"))

                        miSinkMain.MenuItems.Add(CStr(item.Row.Item("Description")), AddressOf menuAddSink)
                    Loop

                    popDMSinks.MenuItems.Add(miSinkMain)
                End If
                ''use the show method to popup
                popDMSinks.Show(Me.lstSinks, New System.Drawing.Point(e.X, e.Y))
            End If
        Catch e1 As Exception
            'Display error message
            Log.WriteLine(e1.ToString, Logger.EnumModule.LogIcons.Err)
        End Try
    End Sub
#End Region
#Region "menuRemoveSink & menuAddSink, checkCompletion5/16"
    ''' <summary>
    ''' Deletes the selected source/sink value, then reloads the listview and sink list so their
    ''' indices stay aligned.
    ''' </summary>
    Private Sub menuRemoveSink(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim delete As Boolean = False
            Dim colDeletedSinkName As Byte = CByte(lstSinks.SelectedValue)
            Dim rowSource As Byte = CByte(lstSources.SelectedValue)

            If targetProject Then
                delete = GeneratedDataset.DMValuesLookupForm.DeleteRow(_distMatrixId, rowSource, colDeletedSinkName, True, True)
            Else
                delete = ArchiveIndexDataset.DMValuesLookupForm.DeleteRow(_distMatrixId, rowSource, colDeletedSinkName, True, True)
            End If

            GetSinksAndProportionForSelectedSource()
            RaiseEvent EventDistProportionChanged()
        Catch f As Exception
            Log.WriteLine(StringUtilities.GetStringResource("msgErrorMiRem"), Logger.EnumModule.LogIcons.Err)
            Log.WriteLine(f.ToString, Logger.EnumModule.LogIcons.Err)
        End Try
    End Sub

    Private Sub menuAddSink(ByVal sender As Object, ByVal e As System.EventArgs)
        'Declaration
        Try

            Dim delete As Boolean = False
            Dim colAddedSinkName As Byte
            Dim rowSource As Byte
            Dim Sink As String

            rowSource = CByte(lstSources.SelectedValue)

            ' MenuItem.ToString ends with "Text: " plus the item text, so taking what follows the
            ' last colon yields the description. A description that contains a colon would not
            ' match its hashtable key.
            Sink = sender.ToString.Substring(1 + sender.ToString.LastIndexOf(":")).Trim

            colAddedSinkName = CByte(hsSinkCol(Sink))

            'Add to dataset
            If targetProject Then
                ' A new sink starts at proportion 0, so adding it leaves the source's total
                ' unchanged.
                delete = GeneratedDataset.DMValuesLookupForm.AddRow(_distMatrixId, rowSource, colAddedSinkName, 0, True, True)
            Else
                delete = ArchiveIndexDataset.DMValuesLookupForm.AddRow(_distMatrixId, rowSource, colAddedSinkName, 0, True, True)
            End If

            dvDistMatrixValues.Sort = "DMRow, DMColumn ASC"
            GetSinksAndProportionForSelectedSource()
            RaiseEvent EventDistProportionChanged()
        Catch f As Exception
            Log.WriteLine(f.ToString, Logger.EnumModule.LogIcons.Err)
        End Try
    End Sub

    Public Event EventDistProportionChanged()

    ''' <summary>
    ''' Filters the source list to sources whose proportions do not total exactly 1, or clears the
    ''' filter when every source totals 1. The message appears only when popup is True.
    ''' </summary>
    Public Sub checkCompletion(ByVal popup As Boolean)
        ' Date: 5/16/06
        Try
            Dim value As DataRow
            ' Needs dvDistMatrixValues to exist, which it does once a source has been shown.
            ' Otherwise this throws and the exception is logged.
            Dim dvHelp As New DataView(dvDistMatrixValues.Table)
            Dim count As Decimal
            Dim proportionRows As IEnumerator
            Dim newFilter As New Text.StringBuilder("(") 'check completion

            Dim sourceRows As IEnumerator = New DataView(dvSourceNames.Table, "[DMStructureID] = " & _distMatrixStructureId, "", DataViewRowState.CurrentRows).GetEnumerator
            Do While sourceRows.MoveNext
                value = CType(sourceRows.Current, DataRowView).Row
                count = 0
                dvHelp.RowFilter = "[DMID] = " & _distMatrixId & " AND DMRow = " & value.Item("Row")
                proportionRows = dvHelp.GetEnumerator
                Do While proportionRows.MoveNext
                    count += CDec(proportionRows.Current.item("Proportion"))
                Loop
                ' Decimal comparison is exact, so 0.5 + 0.4 = 0.9 marks the source as incomplete.
                ' A source with no value rows sums to 0 and is also listed.
                If Not count = 1 Then
                    newFilter.Append(value.Item("Row") & ",")
                End If
            Loop

            If newFilter.Length > 1 Then
                newFilter.Chars(newFilter.Length - 1) = ")"
                ' Shows only the incomplete sources, e.g. "Row in (3,8)".
                dvSourceNames.RowFilter = "[DMStructureID] = " & _distMatrixStructureId & " AND Row in " & newFilter.ToString
                GetSinksAndProportionForSelectedSource()
                Me._completionView = True
            Else
                If popup Then
                    MessageBox.Show(StringUtilities.GetStringResource("msgAllCompleted"), "", MessageBoxButtons.OK)
                End If
                dvSourceNames.RowFilter = "[DMStructureID] = " & _distMatrixStructureId
                GetSinksAndProportionForSelectedSource()
            End If
        Catch f As Exception
            Log.WriteLine(f.ToString, Logger.EnumModule.LogIcons.Err)
        End Try
    End Sub
#End Region

#Region "Event Handler for lvDMValues - Mouse Up"

    Private Sub lvValues_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvValues.MouseUp
        Dim popAdd As ContextMenu 'Declare context menu to add sink names
        Try
            'checks whether there r values displayed in the lvListview
            If lvValues.Items.Count > 0 Then
                'Check whether the mouse click is left or right click
                If e.Button = MouseButtons.Left Or e.Button = MouseButtons.Right Then
                    Try
                        ' With no listview item selected, SelectedIndices(0) throws and the click
                        ' is ignored.
                        lstSinks.SelectedValue = dvSinkNames(lvValues.SelectedIndices(0)).Row.Item("Column")
                    Catch ex As Exception
                    End Try
                End If
                'Check whether the mouse click is right
                If e.Button = MouseButtons.Right Then
                    popAdd = New ContextMenu 'Create a new context menu
                    'Check whether the sum of the dmvalues is greater than 1
                    If distMatrixValue > 1 Then
                        ' Both entries call addremaining, which takes its direction from the sign
                        ' of 1 minus the sum.
                        popAdd.MenuItems.Add(StringUtilities.GetStringResource("mcRemove") & " " & Me.lstSinks.SelectedItem.item("Description"), AddressOf addremaining)
                    ElseIf distMatrixValue < 1 Then
                        'Checks whether the required number to get a sum of 1 already exists
                        popAdd.MenuItems.Add(StringUtilities.GetStringResource("mcAdd") & " " & Me.lstSinks.SelectedItem.item("Description"), AddressOf addremaining)
                    End If
                    'Display the new context menu
                    popAdd.Show(Me.lvValues, New System.Drawing.Point(e.X, e.Y))
                    Exit Sub
                End If
            End If
        Catch g As Exception
            Log.WriteLine(g.ToString, Logger.EnumModule.LogIcons.Err)
        End Try
    End Sub

    '==================================================================================
    'Name:          addremaining (ByVal sender As Object, ByVal e As System.EventArgs)
    'Inputs:        Sender and EventArgs
    'Outputs:       void
    'Process:                
    'Description:   Makes the listview, listbox and matrix values consistent after select menu Add/Remove click   
    'Additionals:   
    '================================================================================
    Private Sub addremaining(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim proportionAdjusted As Single
        Dim oldProportion As Single
        Dim newProportion As Single
        Dim colSink, rowSource As Byte
        Dim update As Boolean = False

        Try
            'calculates the proportion to be added by ->
            proportionAdjusted = CSng(1 - distMatrixValue)
            ' An exact total of 1 needs no change.
            If proportionAdjusted = 0 Then Exit Sub

            'The following code checks whether the sum is greater than 1
            oldProportion = CSng(lvValues.SelectedItems(0).Text)
            newProportion = 0
            newProportion = oldProportion + proportionAdjusted

            'The following code checks whether the remaining value doesn't take the sum below 0
            If newProportion < 0 Then
                MessageBox.Show(StringUtilities.GetStringResource("ucGVinvalidProportionValueNoeSaved"), StringUtilities.GetStringResource("ucGVeditDisturbanceProportionValue"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' The listview text is changed first because UpdateProportionSum recomputes the total
            ' from the listview items, not from the dataset.
            lvValues.SelectedItems(0).Text = CStr(newProportion)

            'modify dmvalues based on listview index
            rowSource = CByte(lstSources.SelectedValue)
            ' Maps the selected listview row to its sink through that shared ascending column
            ' order.
            colSink = CByte(dvSinkNames(lvValues.SelectedIndices(0)).Row.Item("Column"))

            If targetProject Then
                update = GeneratedDataset.DMValuesLookupForm.UpdateRow(_distMatrixId, rowSource, colSink, newProportion, True, True)
            Else
                update = ArchiveIndexDataset.DMValuesLookupForm.UpdateRow(_distMatrixId, rowSource, colSink, newProportion, True, True)
            End If

            UpdateProportionSum()
            RaiseEvent EventDistProportionChanged()
        Catch f As Exception
            Log.WriteLine(f.ToString, Logger.EnumModule.LogIcons.Err)
        End Try
    End Sub
#End Region

#Region "Event Handlers for Val listbox Edit label"
    ''' <summary>
    ''' Event handler for validating the values entered in the values listbox
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lvValues_Edited(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lvValues.AfterLabelEdit

        'Declare variables   
        Dim updatedValue As Single '-- updatedValue
        Dim the_disturbanceMatrixId As Short = _distMatrixId
        'Get the current row and column names
        Dim rowSource As Byte = CByte(lstSources.SelectedValue)
        ' Relies on the edited item being selected. This is evaluated before the Try, so a failure
        ' here is not logged by this handler.
        Dim colSink As Byte = CByte(dvSinkNames(lvValues.SelectedIndices(0)).Row.Item("Column"))
        Try
            If Not IsNothing(e.Label) Then
                'get cell value entered 

                updatedValue = System.Single.Parse(e.Label)

                ' Accepts 0 to 1 inclusive. A value outside that range is neither stored nor
                ' shown.
                If updatedValue < 0 Or updatedValue > 1 Then
                    MessageBox.Show(StringUtilities.GetStringResource("ucGVinvalidProportionValueNoeSaved"), _
                                        StringUtilities.GetStringResource("ucGVeditDisturbanceProportionValue"), _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.CancelEdit = True
                    Exit Sub
                Else
                    'OK
                    If targetProject Then
                        GeneratedDataset.DMValuesLookupForm.UpdateRow(the_disturbanceMatrixId, rowSource, colSink, updatedValue, True, True)
                    Else
                        ArchiveIndexDataset.DMValuesLookupForm.UpdateRow(the_disturbanceMatrixId, rowSource, colSink, updatedValue, True, True)
                    End If

                    GetSinksAndProportionForSelectedSource()
                    UpdateProportionSum()
                    RaiseEvent EventDistProportionChanged()
                End If
            End If
        Catch f As Exception
            Log.WriteLine(f.ToString, Logger.EnumModule.LogIcons.Err)
        End Try
    End Sub
#End Region

#Region "lbSources_SelectedIndexChanged"
    '==================================================================================
    'Name:          lbSources_SelectedIndexChanged (ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSources.SelectedIndexChanged
    'Inputs:        Sender, EvnArgs, control lstSources
    'Outputs:       UpdateDatview ofsources and sinks
    'Process:       updates the datagrid, sets link to other controls
    'Dependencies:  Nothing 
    'Description:   source is updated here
    'Additionals:   
    '================================================================================
    Private Sub lbSources_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSources.SelectedIndexChanged

        'Declaration of variables
        If Not initStageDone Then Exit Sub 'Don't do anything until all the datasets are initialised

        'Clear listview
        lvValues.Clear()
        ' Clear already removes the items; this also blanks the listview text before the values
        ' are reloaded.
        lvValues.ResetText()

        'Select the respective dimensions based on the dm selected
        'lbDmSelected click reqd coz source names r not the same
        GetSinksAndProportionForSelectedSource()
    End Sub
#End Region

End Class
