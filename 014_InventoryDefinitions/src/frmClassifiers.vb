' A user control that lists classifiers and shows the values of the selected classifier in a grid.
' The grid switches between a read-only view and an edit view. InitBinding binds the list, then
' opens the read-only view through DisableEditView. Edit calls EnableEditView, while Cancel and a
' successful Save call DisableEditView. Both views rebuild a sorted view of the shared
' classifier-values table, filtered to the selected classifier and to value IDs above 99. Row
' change and delete events on either shared table go to UpdateButtons, which flags pending changes
' on Save.
Imports System.Threading
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Resources
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Public Class frmClassifiers
    Inherits System.Windows.Forms.UserControl
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        ' The culture is set before InitializeComponent, so localized resources that the designer
        ' code reads on this thread resolve with that culture.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitBinding()

    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

    ''' <summary>
    ''' Each WithEvents table feeds its RowChanged and RowDeleted events to UpdateButtons for as
    ''' long as the field holds the table.
    ''' </summary>
    Private WithEvents classifiersTable As GeneratedDataset.ClassifiersData.tblClassifiersDataTable = GeneratedDataset.ClassifiersForm.Table
    Private WithEvents classifierValuesTable As GeneratedDataset.ClassifierValuesData.tblClassifierValuesDataTable = GeneratedDataset.ClassifierValuesForm.Table
    'Defined dataview object
    Private dvClassifierValues As DataView
    ''' <summary>
    ''' Stays False until the list first gets focus. Setting the list's DataSource in InitBinding
    ''' raises SelectedIndexChanged before dvClassifierValues exists, and this flag keeps the
    ''' handler from touching the view at that point.
    ''' </summary>
    Private okToHandleIndexChanges As Boolean = False
    ''' <summary>
    ''' The classifier ID last recorded by the selection handler. btnSave_Click selects it again
    ''' after the view is rebuilt.
    ''' </summary>
    Private selClassifierValue As Short

    Private Sub InitBinding()
        Try
            ' A private BindingContext gives the list its own currency manager, so its position
            ' does not move with other controls bound to the same table through the control's
            ' context.
            lstClassifier.BindingContext = New BindingContext()
            lstClassifier.DataSource = New DataView(GeneratedDataset.ClassifiersForm.Table)
            lstClassifier.DisplayMember = "Name"
            lstClassifier.ValueMember = "ClassifierID"

            ' Opening in the read-only view means the grid is filtered and styled for the first
            ' selected classifier before the user does anything.
            DisableEditView()
            SetTableStyleForOptionClassifiers()

        Catch e As Exception
            Logger.Log.WriteLine(e.ToString, Logger.EnumModule.LogIcons.LogError)
        End Try
    End Sub

    Private Sub EnableEditView()
        Try
            ' The grid is detached before the column mappings change and a new view replaces the
            ' old one.
            dgClassifierValues.DataSource = Nothing

            ' set the DataGrid table style here
            GeneratedDataset.ClassifierValuesForm.Table.Columns("ClassifierID").ColumnMapping = MappingType.Hidden
            GeneratedDataset.ClassifierValuesForm.Table.Columns("ClassifierValueID").ColumnMapping = MappingType.Hidden
            dvClassifierValues = New DataView(GeneratedDataset.ClassifierValuesForm.Table)
            dvClassifierValues.Sort = "ClassifierValueID ASC"
            ' filter by selected classifier ID
            Dim classID As Short = lstClassifier.SelectedValue
            ' For classifier 3 the filter reads "ClassifierID = 3 AND ClassifierValueID > 99". IDs
            ' 1 to 99 never appear, and values added through btnAddCV start at 101. A
            ' SelectedValue of Nothing converts to 0 in the Short above.
            dvClassifierValues.RowFilter = "ClassifierID = " & classID & " AND ClassifierValueID > 99"
            ' show the recordset
            dgClassifierValues.DataSource = dvClassifierValues

            btnSave.Enabled = True
            btnCancel.Enabled = True
            btnAddCV.Enabled = True
            btnEdit.Enabled = False
            dgClassifierValues.ReadOnly = False
            Dim cm As Windows.Forms.CurrencyManager
            ' The currency manager is fetched through the same BindingContext the grid uses, so
            ' turning off AllowNew on its list stops the grid's own new-row line. New values then
            ' come only from btnAddCV with computed IDs.
            cm = Me.BindingContext(dgClassifierValues.DataSource, dgClassifierValues.DataMember)
            CType(cm.List, DataView).AllowNew = False
            ' The table style is applied again after every DataSource swap.
            SetTableStyleForOptionClassifiers()
        Catch e As Exception
            Logger.Log.WriteLine(e.ToString, Logger.EnumModule.LogIcons.LogError)
        End Try
    End Sub

    Private Sub DisableEditView()
        Try
            dgClassifierValues.DataSource = Nothing

            ' set the DataGrid table style here
            GeneratedDataset.ClassifierValuesForm.Table.Columns("ClassifierID").ColumnMapping = MappingType.Hidden
            GeneratedDataset.ClassifierValuesForm.Table.Columns("ClassifierValueID").ColumnMapping = MappingType.Hidden
            dvClassifierValues = New DataView(GeneratedDataset.ClassifierValuesForm.Table)
            dvClassifierValues.Sort = "ClassifierValueID ASC"
            ' filter by selected classifier ID
            Dim classID As Short = lstClassifier.SelectedValue
            dvClassifierValues.RowFilter = "ClassifierID = " & classID & " AND ClassifierValueID > 99"
            ' The read-only view sets AllowNew directly on the view it has just built, which the
            ' grid's list then reflects.
            dvClassifierValues.AllowNew = False
            ' show the recordset
            dgClassifierValues.DataSource = dvClassifierValues

            ' Restores the normal Save colors that UpdateButtons swaps for the Info colors.
            btnSave.BackColor = SystemColors.ActiveCaption
            btnSave.ForeColor = SystemColors.ActiveCaptionText

            btnSave.Enabled = False
            btnCancel.Enabled = False
            btnAddCV.Enabled = False
            btnEdit.Enabled = True
            dgClassifierValues.ReadOnly = True

            SetTableStyleForOptionClassifiers()
        Catch e As Exception
            Logger.Log.WriteLine(e.ToString, Logger.EnumModule.LogIcons.LogError)
        End Try
    End Sub

    Private Sub SetTableStyleForOptionClassifiers()
        Try
            ' Each view switch calls this method, so the old style is cleared first. The grid's
            ' collection rejects a second style with the same MappingName.
            dgClassifierValues.TableStyles.Clear()

            Dim myGridTableSty As New DataGridTableStyle()
            With myGridTableSty
                .AlternatingBackColor = Color.GhostWhite
                .GridLineColor = Color.LightBlue
                .HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)
                .SelectionBackColor = Color.Teal
                .SelectionForeColor = Color.PaleGreen
                .MappingName = GeneratedDataset.ClassifierValuesForm.Table.TableName
                .PreferredColumnWidth = 35
                .PreferredRowHeight = 15
                ' With sorting off, the grid keeps the "ClassifierValueID ASC" order set on the
                ' view.
                .AllowSorting = False
            End With

            ' style for Name
            Dim ColNameCVTextCol As New DataGridTextBoxColumn
            With ColNameCVTextCol
                .HeaderText = StringUtilities.GetStringResource("Name")
                .MappingName = "Name"
                .Width = 125
            End With

            ' style for Description
            Dim ColDescCVTextCol As New DataGridTextBoxColumn
            With ColDescCVTextCol
                .HeaderText = StringUtilities.GetStringResource("Description")
                .MappingName = "Description"
                .Width = 130
            End With

            ' add the column styles to the table style...
            myGridTableSty.GridColumnStyles.AddRange(New DataGridColumnStyle() {ColNameCVTextCol, ColDescCVTextCol})

            ' add the table style to the grid
            ' NOTE: the MappingName for each table style must correspond to the table name in the dataset
            dgClassifierValues.TableStyles.Add(myGridTableSty)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Switching to edit rebuilds the view and unlocks the grid, but leaves the list selection
    ''' unchanged.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            EnableEditView()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LogError)
        End Try
    End Sub

    ''' <summary>
    ''' Cancel only rebuilds the read-only view and restores the buttons. It does not undo row edits
    ''' in the shared table.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            DisableEditView()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LogError)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            'Basically the end-user has just updated a record in the classifier values dataset
            'This will be reflected back into the database instantly through the GetInstance object
            GeneratedDataset.ClassifierValuesForm.GetInstance.UpdateDataSet()

            'We reached because there were NO errors during save
            DisableEditView()

            'Since we applied SORT on datagrid earlier we must specify which record to select after
            'making edits AND saving the DB
            'Re-set the selected classifier in the list
            lstClassifier.SelectedValue = selClassifierValue

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LogError)
        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim frm As New frmAddingClassifiers()
            frm.ShowDialog()
            ' After the dialog closes, whatever its result, the list selects the value held in the
            ' dialog's shared NewClassifier member.
            lstClassifier.SelectedValue = frmAddingClassifiers.NewClassifier
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LogError)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim sTitle As String = ""
        Dim sMsg As String = ""
        Try
            Dim classID As Short = lstClassifier.SelectedValue
            'remove the row from the classifier tables and also remove related rows from the classifier-value tables
            sMsg = String.Format(StringUtilities.GetStringResource("ConfirmToDeleteInventory"), StringUtilities.GetStringResource("Classifier"))
            sTitle = String.Format(StringUtilities.GetStringResource("DelteInventoryTitle"), StringUtilities.GetStringResource("frmIDClassifiers"))
            ' Button2 (No) is the default, so pressing Enter on the prompt does not delete.
            If (MessageBox.Show(sMsg, sTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) Then
                GeneratedDataset.ClassifiersForm.DeleteRow(classID)
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LogError)
        End Try

    End Sub

    Private Sub lstClassifier_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstClassifier.SelectedIndexChanged
        Try
            If okToHandleIndexChanges = True Then

                ' This branch is left empty on purpose, so no filter change is made when nothing
                ' is selected.
                If lstClassifier.SelectedValue Is Nothing Then 'Possible when dataset is empty and there are 0 records
                Else
                    Dim classID As Short = lstClassifier.SelectedValue
                    ' Only the existing view's filter changes, so the grid follows the new
                    ' classifier without being rebuilt or restyled.
                    dvClassifierValues.RowFilter = "[ClassifierID] = " & classID & " AND ClassifierValueID > 99"
                    'Record currently selected by the END-User in Classifier list
                    selClassifierValue = classID
                End If

            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LogError)
        End Try
    End Sub

    Private Sub frmClassifiers_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Setting a WithEvents field to Nothing detaches its Handles-based event handlers from the
        ' table.
        classifiersTable = Nothing
        classifierValuesTable = Nothing
    End Sub

    Private Sub classifiersTable_tblClassifiersRowChanged(ByVal sender As Object, ByVal e As GeneratedDataset.ClassifiersData.tblClassifiersRowChangeEvent) Handles classifiersTable.tblClassifiersRowChanged
        UpdateButtons()
    End Sub

    Private Sub classifiersTable_tblClassifiersRowDeleted(ByVal sender As Object, ByVal e As GeneratedDataset.ClassifiersData.tblClassifiersRowChangeEvent) Handles classifiersTable.tblClassifiersRowDeleted
        UpdateButtons()
    End Sub

    Private Sub classifierValuesTable_tblClassifierValuesRowChanged(ByVal sender As Object, ByVal e As GeneratedDataset.ClassifierValuesData.tblClassifierValuesRowChangeEvent) Handles classifierValuesTable.tblClassifierValuesRowChanged
        UpdateButtons()
    End Sub

    Private Sub classifierValuesTable_tblClassifierValuesRowDeleted(ByVal sender As Object, ByVal e As GeneratedDataset.ClassifierValuesData.tblClassifierValuesRowChangeEvent) Handles classifierValuesTable.tblClassifierValuesRowDeleted
        UpdateButtons()
    End Sub

    ''' <summary>
    ''' Marks pending changes by enabling Save and Cancel and giving Save the Info colors.
    ''' DisableEditView turns both back. This runs on every table event, even when the grid is in
    ''' its read-only view.
    ''' </summary>
    Private Sub UpdateButtons()
        Try
            btnSave.Enabled = True
            btnCancel.Enabled = True
            btnSave.BackColor = SystemColors.Info
            btnSave.ForeColor = SystemColors.InfoText
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LogError)
        End Try
    End Sub

    Private Sub btnAddCV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddCV.Click
        Try
            Dim classID As Short = lstClassifier.SelectedValue
            ' The new ID is one above the highest existing ID, but never below 101. If classifier
            ' 3 already has 100, 101 and 105, the loop ends at 105 and the new row gets 106. With
            ' no rows above 100, it gets 101.
            Dim classValue As Short = 100

            ' find the highest classifier value in use
            Dim rows() As DataRow
            Dim row As GeneratedDataset.ClassifierValuesData.tblClassifierValuesRow
            ' This query has no "> 99" condition, but lower IDs cannot raise classValue above its
            ' starting 100.
            rows = GeneratedDataset.ClassifierValuesForm.Table.Select("ClassifierID=" & classID)
            For Each row In rows
                If row.ClassifierValueID > classValue Then
                    classValue = row.ClassifierValueID
                End If
            Next
            classValue = classValue + 1

            ' add a record for the selected classifier
            GeneratedDataset.ClassifierValuesForm.AddRow(classID, classValue, "new classifier value", "new classifier value description")
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LogError)
        End Try
    End Sub

    Private Sub lstClassifier_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstClassifier.GotFocus
        Try
            ' Every time the list gets focus, the filter and the stored value follow the current
            ' classifier. With an empty list nothing is selected and nothing changes.
            okToHandleIndexChanges = True
            ' Calling the handler directly, with the flag now set, brings the filter and
            ' selClassifierValue in line with any selection made before focus arrived.
            lstClassifier_SelectedIndexChanged(lstClassifier, EventArgs.Empty)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.LogError)
        End Try
    End Sub

End Class
