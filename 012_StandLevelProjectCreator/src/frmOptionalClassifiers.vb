' Provides a single-instance dialog for adding, editing and deleting optional classifiers, meaning
' those whose ClassifierID is above 3, together with their values. The constructor builds an empty
' two-column grid table and binds the list to the filtered classifiers view. Picking a list entry
' copies that classifier's values into the grid and switches to edit mode. Add New clears the grid
' and switches to add mode. Save then either inserts a new classifier with a wildcard value plus
' the grid rows, or rewrites the selected classifier's values in place.
Option Explicit On 

Imports System.ComponentModel
Imports System.Threading
Public Class frmOptionalClassifiers
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Working table behind the grid; it is replaced on every selection or reset, and its rows are
	''' copied into the dataset on save.
	''' </summary>
	Private dtNewClassifiers As DataTable
	''' <summary>
	''' Incremented once per successful add while this instance lives.
	''' </summary>
	Private optionalClassifierCount As Byte
	''' <summary>
	''' Instance handed out by GetInstance and cleared by btnClose, so closing forces a fresh build
	''' and binding next time.
	''' </summary>
	Private Shared _me As frmOptionalClassifiers

	Private dvAddtionalClassifier As DataView
	''' <summary>
	''' Shared flag that stops InitBinding from deleting the project's additional classifiers again
	''' once they have been cleared.
	''' </summary>
	Public Shared UpdatedClassifiers As Boolean

	Private Sub New()
		MyBase.New()
		Thread.CurrentThread.CurrentUICulture = ci
		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		BuildOptionalClassifierSchema()
		InitBinding()

		Call setToolTips()
	End Sub

	''' <summary>
	''' Setting SelectedIndex to -1 and then 0 makes SelectedIndexChanged fire even if binding
	''' already selected row 0, which loads the first classifier's values into the grid; isInitDone
	''' is already True at this point.
	''' </summary>
	Public Shared Function GetInstance() As frmOptionalClassifiers

		If _me Is Nothing Then
			_me = New frmOptionalClassifiers()
			If _me.lstClassifiers.Items.Count > 0 Then
				_me.lstClassifiers.SelectedIndex = -1
				_me.lstClassifiers.SelectedIndex = 0
			End If
		End If
		Return _me
	End Function
	''' <summary>
	''' True after Add New and False after a list selection; it decides whether Save inserts a new
	''' classifier or rewrites the selected one.
	''' </summary>
	Private forAdding As Boolean
	Private dvClassifierValues As DataView
	''' <summary>
	''' Blocks SelectedIndexChanged events raised while DataSource is being assigned, before the row
	''' filter exists.
	''' </summary>
	Private isInitDone As Boolean
	Private Sub InitBinding()

		'Create a new dataview on ClassifierValues Table
		If frmStep2.stepInBackStatus And _
				 frmStep4.stepInBackStatus And _
				 Not UpdatedClassifiers Then
			'delete all classifier data associated with user project
			Call ProjectRecords.DeleteAdditionalClassifiers()
			UpdatedClassifiers = True
		End If
		' The list and the grid loader share these default views, so a filter set here also
		' affects other users of the same views.
		dvClassifierValues = GeneratedDataset.ClassifierValuesForm.Table.DefaultView
		dvAddtionalClassifier = GeneratedDataset.ClassifiersForm.Table.DefaultView

		Me.lstClassifiers.DataSource = dvAddtionalClassifier
		Me.lstClassifiers.DisplayMember = "Name"
		Me.lstClassifiers.ValueMember = "ClassifierID"
		' The filter is applied after binding, so with IDs 1 to 5 the list shows only 4 and 5.
		dvAddtionalClassifier.RowFilter = "ClassifierID > " & MinimumAdditionalClassifierValue
		isInitDone = True
	End Sub

	''' <summary>
	''' Each call discards unsaved grid edits. The table name must match the style's MappingName
	''' "tblOptionClassifiers", or the custom columns are not applied.
	''' </summary>
	Private Sub BuildOptionalClassifierSchema()
		'while the grid is being setup don't allow sorting it will
		'throw a system exception
		Me.dgClassifierValues.DataSource = Nothing

		'Get a new data table for the grid
		Me.dtNewClassifiers = New DataTable("tblOptionClassifiers")
		dtNewClassifiers.Columns.Add("Name", Type.GetType("System.String"))
		dtNewClassifiers.Columns.Add("Description", Type.GetType("System.String"))

		SetTableStyleForOptionClassifiers()

		Me.dgClassifierValues.DataSource = Me.dtNewClassifiers

	End Sub
	Private Sub SetTableStyleForOptionClassifiers()
		Me.dgClassifierValues.TableStyles.Clear()
		Dim GridTableStyle As DataGridTableStyle = New DataGridTableStyle()

		With GridTableStyle
			.AlternatingBackColor = Color.GhostWhite
			.GridLineColor = Color.LightBlue
			.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular)
			.SelectionBackColor = Color.Teal
			.SelectionForeColor = Color.PaleGreen
			.MappingName = "tblOptionClassifiers"
			.PreferredColumnWidth = 35
			.PreferredRowHeight = 15
			' Disable sorting in grids. We may decide in future to allow 
			' limited sorting. 
			.AllowSorting = False

		End With

		'Setup the Name column
		Dim ColTextColumn As DataGridTextBoxColumn
		ColTextColumn = New DataGridTextBoxColumn
		With ColTextColumn
			.HeaderText = GetStringResource("Name")
			.MappingName = "Name"
			.Width = 125
		End With

		Dim DescTextColumn As DataGridTextBoxColumn
		DescTextColumn = New DataGridTextBoxColumn
		With DescTextColumn
			.HeaderText = GetStringResource("Description")
			.MappingName = "Description"
			.Width = 130

		End With

		'Add the Column to the Grid Table Style
		GridTableStyle.GridColumnStyles.AddRange(New DataGridColumnStyle() {ColTextColumn, DescTextColumn})

		Me.dgClassifierValues.TableStyles.Add(GridTableStyle)
	End Sub

	''' <summary>
	''' The index is a list position, and it matches the view position because the list is bound to
	''' this same filtered view. The filter is re-applied before indexing.
	''' </summary>
	Private Sub UpdateDtNewClassifiers(ByVal index As Integer)
		If dvAddtionalClassifier.Count = 0 Then Exit Sub
		Call BuildOptionalClassifierSchema()
		dvAddtionalClassifier.RowFilter = "ClassifierID > " & MinimumAdditionalClassifierValue
		Dim rowView As DataRowView = dvAddtionalClassifier.Item(index)
		Dim classifierValue As Int16 = CShort(rowView.Row("ClassifierID"))

		dvClassifierValues.RowFilter = "ClassifierID = " & classifierValue
		dvClassifierValues.Sort = "ClassifierID ASC"
		Dim dr As DataRow = Nothing
		If dvClassifierValues.Count > 0 Then

			For Each dataRowV As DataRowView In dvClassifierValues

				' The "?" wildcard row is created with value ID 1 when a classifier is added.
				' Keeping it out of the grid stops it from being saved again as a user value. For
				' example, values "?", "A", "B" load as A and B.
				If dataRowV.Row("Name") <> "?" Then
					dr = dtNewClassifiers.NewRow()
					dr("Name") = dataRowV.Row("Name")
					dr("Description") = dataRowV.Row("Description")
					dtNewClassifiers.Rows.Add(dr)
				End If

			Next
		End If
	End Sub

	''' <summary>
	''' Puts the form into add mode with an empty grid and a prompt in the name box.
	''' </summary>
	Private Sub ResetForAdding()

		BuildOptionalClassifierSchema()
		Me.txtNewClassifier.Text = GetStringResource("EnterClassifierName")
		Me.txtNewClassifier.Select()
		Me.txtNewClassifier.Focus()
	End Sub

	Private Sub setToolTips()

		Call SetToolTip(Me.tips, Me.btnAddNew, GetStringResource("tipAddOptionalClassifier"))
		Call SetToolTip(Me.tips, Me.btnSave, GetStringResource("tipSaveOptionClassifier"))
		Call SetToolTip(Me.tips, Me.btnClose, GetStringResource("tipCancelOptionClassier"))
	End Sub

	Private Const MinimumAdditionalClassifierValue As Int16 = 3

	''' <summary>
	''' Handles btnSave. It needs a non-empty name and at least one grid row before doing anything.
	''' </summary>
	Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
		Dim addClassifierCaption As String = GetStringResource("AddOptionalClassifiers")
		Dim tempString As String = txtNewClassifier.Text.Trim
		If CType(Me.dgClassifierValues.DataSource, DataTable).Rows.Count = 0 Or _
		Len(tempString) = 0 Then
			MessageBox.Show(GetStringResource("EnterClassifierNameValue"), _
			addClassifierCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Exit Sub
		End If

		' The limit counts every optional classifier already in the project when adding.
		If forAdding And dvAddtionalClassifier.Count >= 5 Then
			MessageBox.Show(GetStringResource("FiveOptionClassifiers"), _
				addClassifierCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Exit Sub
		End If

		' Single quotes are doubled so that a name containing an apostrophe forms a valid Select
		' filter expression.
		If forAdding And GeneratedDataset.ClassifiersForm.Table.Select("Name = '" & tempString.Replace("'", "''") & "'").Length > 0 Then
			MessageBox.Show("Give classifier a unique name", addClassifierCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Me.txtNewClassifier.Select()
			Me.txtNewClassifier.Focus()
			Exit Sub

		End If

		Dim classifierId As Int16
		Dim success As Boolean

		If forAdding Then
			' The new ID comes from GetNextIndex and is also passed as the row's three other ID
			' arguments.
			classifierId = CType(GeneratedDataset.Utilities.GetNextIndex(GeneratedDataset.ClassifiersForm.Table), Int16)
			success = GeneratedDataSetWrapper.ClassifiersForm.AddRow(classifierId, txtNewClassifier.Text, classifierId, classifierId, classifierId)
			If success Then
				GeneratedDataSetWrapper.ClassifierValuesForm.AddRow(classifierId, 1, _
					"?", "Wildcard")
				' User values are numbered from this start upward by one per grid row, so three
				' rows receive start, start+1 and start+2.
				Dim i As Int16 = CLASSIFIER_VALUE_OFFSET + DEFAULT_KEY
				For Each row As DataRow In dtNewClassifiers.Rows
					' success is overwritten on each row, so the confirmation below depends on the
					' last value added.
					success = GeneratedDataSetWrapper.ClassifierValuesForm.AddRow(classifierId, i, row("Name"), row("Description"))
					i += 1S
				Next
				optionalClassifierCount += 1
			End If
			If success Then
				MessageBox.Show(GetStringResource("OptionalClassifierAdded"), _
				   addClassifierCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
				' Selecting the new ID raises SelectedIndexChanged, which reloads the grid from
				' the dataset and clears forAdding, so a second Save edits rather than adds again.
				Me.lstClassifiers.SelectedValue = classifierId
			End If
		Else ' for Editing
			' Values are rewritten by position: an existing value with the same ID is deleted,
			' then re-added with the grid's text.
			classifierId = CType(Me.lstClassifiers.SelectedValue, Int16)
			Dim i As Int16 = CLASSIFIER_VALUE_OFFSET + DEFAULT_KEY
			For Each row As DataRow In dtNewClassifiers.Rows
				If Not IsNothing(GeneratedDataset.ClassifierValuesForm.Table.FindByClassifierIDClassifierValueID(classifierId, i)) Then
					success = GeneratedDataSetWrapper.ClassifierValuesForm.DeleteRow(classifierId, i)
				End If
				success = GeneratedDataSetWrapper.ClassifierValuesForm.AddRow(classifierId, i, row("Name"), row("Description"))
				i += 1S
			Next
			' Values left over beyond the rewritten rows were removed in the grid.
			For Each oldRow As DataRow In GeneratedDataset.ClassifierValuesForm.Table.Select("ClassifierID = " & classifierId & " AND ClassifierValueID >= " & i)
				success = GeneratedDataSetWrapper.ClassifierValuesForm.DeleteRow(classifierId, CShort(oldRow("ClassifierValueID")))
			Next
			' Saves the possibly renamed classifier name.
			success = GeneratedDataset.ClassifiersForm.UpdateRow(classifierId, _
					  txtNewClassifier.Text, classifierId, classifierId, classifierId)


		End If
		CLASSIFIER_ID_OFFSET = 0

	End Sub

	Private Sub lstClassifiers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstClassifiers.SelectedIndexChanged

		If isInitDone = False Or dvAddtionalClassifier.Count = 0 _
		Or lstClassifiers.SelectedIndex = -1 Then
			Exit Sub
		End If

		forAdding = False

		UpdateDtNewClassifiers(lstClassifiers.SelectedIndex)

		Dim classifierID As Int16 = CType(lstClassifiers.SelectedValue, Int16)

		' Filling the name box also raises TextChanged, which enables Save.
		txtNewClassifier.Text = GeneratedDataset.ClassifiersForm.Table.FindByClassifierID(classifierID).Name
	End Sub


	Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
		forAdding = True
		Call ResetForAdding()
	End Sub

	Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
		Call Me.Close()
		_me = Nothing
	End Sub

	Private Sub dgClassifierValues_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgClassifierValues.KeyDown
		' The bounds check skips the grid's new-row placeholder, whose index equals the row count.
		If e.KeyCode = Keys.Delete Then
			'delete the value in the data grid
			If Me.dgClassifierValues.CurrentRowIndex >= 0 AndAlso Me.dgClassifierValues.CurrentRowIndex < dtNewClassifiers.Rows.Count Then
				dtNewClassifiers.Rows(Me.dgClassifierValues.CurrentRowIndex).Delete()
			End If
		End If
	End Sub

	Private Sub lstClassifiers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstClassifiers.KeyDown
		If e.KeyCode = Keys.Delete Then
			' The default button is No, so pressing Enter does not delete the classifier.
			If MessageBox.Show(GetStringResource("ConfirmDelteOptionClassifier"), _
									  GetStringResource("DeleteOpionalClassifier"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
				Dim classifierId As Int16 = CType(Me.lstClassifiers.SelectedValue, Int16)
				'Delete the optional classifier selected.
				Dim success As Boolean = GeneratedDataset.ClassifiersForm.DeleteRow(classifierId)
				dvAddtionalClassifier.RowFilter = "ClassifierID > 3"
				' When no optional classifier remains, the form falls back to the add prompt with
				' an empty grid.
				If dvAddtionalClassifier.Count = 0 Then
					ResetForAdding()

				End If
			End If
		End If

	End Sub


	Private Sub txtNewClassifier_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewClassifier.TextChanged
		' Any edit to the name re-enables Save.
		btnSave.Enabled = True

	End Sub

End Class
