' A user control for defining age classes. A list shows each age class, and a grid shows the
' age-to-class lookup rows, through two DataViews over GeneratedDataset tables. Picking a class in
' the list narrows the grid to that class and loads its description for editing and saving. The
' add handler builds a whole series of classes from a start age, finish age and class size, and
' the delete handler removes every class. Both then save, reload and rebind the controls, and they
' switch the series inputs on or off depending on whether classes exist.
Option Explicit On
Option Strict On

Imports System.Threading
Imports Logger

Public Class frmAgeClass
    Inherits System.Windows.Forms.UserControl

    Private dtAgeClass As DataTable
    ''' <summary>
    ''' dvExistingAgeClasses feeds the list with class rows; dvAgeClass feeds the grid with lookup
    ''' rows. Both hide IDs of 0 and below.
    ''' </summary>
    Private dvAgeClass, dvExistingAgeClasses As DataView
    ''' <summary>
    ''' Stays False until the list first gets focus, so the selection events raised while binding in
    ''' the constructor are ignored.
    ''' </summary>
    Private okToHandleIndexChanges As Boolean = False

    Public Sub New()
        MyBase.New()

		' Set before InitializeComponent so that designer resources load in this culture.
		Thread.CurrentThread.CurrentUICulture=stringutilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ''set up data for a dropdown of existing age classes
        dvExistingAgeClasses = New DataView(GeneratedDataset.AgeClassForm.Table)
        dvExistingAgeClasses.RowFilter = "AgeClassID > 0"
        lstExistingAgeClasses.DataSource = dvExistingAgeClasses
        lstExistingAgeClasses.DisplayMember = "Description"
        lstExistingAgeClasses.ValueMember = "AgeClassID"

        ''we don't show the agecclass id on the view_agedefinition_l view
        GeneratedDataset.AgeClassLookupForm.Table.Columns("AgeClassID").ColumnMapping = MappingType.Hidden

        ''set up data for a datagrid to view ageclass info
        dvAgeClass = New DataView(GeneratedDataset.AgeClassLookupForm.Table)
        ' The grid shows lookup rows only; it cannot be used to add them.
        dvAgeClass.AllowNew = False
        dvAgeClass.RowFilter = "AgeClassID > 0"
        dvAgeClass.Sort = "Age ASC"

        dgAgeClass.DataSource = dvAgeClass

        ' Classes already exist, so series creation is switched off until they are all deleted.
        If lstExistingAgeClasses.Items.Count > 0 Then
            UpdateAgeClassSeriesStatus(False)
        End If

    End Sub

	''' <summary>
	''' Passing True enables the start, finish and size boxes and the add button and shows
	''' GroupBox1; passing False disables and hides them.
	''' </summary>
	private sub UpdateAgeClassSeriesStatus(status as boolean)
		try
			txtStartAge.Enabled = status
			txtFinishAge.Enabled = status
			txtAgeClassSize.Enabled = status
			btnAddAgeClassSeries.Enabled = status
			GroupBox1.Visible = status
		Catch ex As Exception
			Logger.Log.WriteLine(ex.ToString(), LogIcons.AlertMessage)
		end try

	end sub

	private sub lstExistingAgeClasses_SelectedIndexChanged(sender as object, e as eventargs) handles lstExistingAgeClasses.selectedindexchanged
		try
			If (okToHandleIndexChanges = True) Then
				' Looks up the class row for the selected value, which is cast to Short. A missing
				' row raises an exception here, and the Catch logs it.
				dim acID as integer = GeneratedDataset.AgeClassForm.Table.FindByAgeClassID(CType(lstExistingAgeClasses.selectedValue,short)).AgeClassID

				Dim rowFilter As String = String.Format("[AgeClassID] = {0}", acID)
				' Narrows the grid to the lookup rows of this one class, so it no longer shows
				' every class.
				dvAgeClass.RowFilter = rowFilter
				txtACDescription.Text = GeneratedDataset.AgeClassForm.Table.FindByAgeClassID(CType(acID,short)).Description
			End If
		Catch ex As Exception
			Logger.Log.WriteLine(ex.ToString(), LogIcons.AlertMessage)
		End Try

	end sub

    Private Sub btnAddAgeClassSeries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddAgeClassSeries.Click
        Try
            Dim classSize As Short
            Dim start, finish As Short
            Dim desc As String
            Dim endAge As Integer

            ' Counts the rows the grid view currently shows under its filter, so more than one
            ' visible lookup row blocks a new series.
            If dvAgeClass.Count > 1 Then
                MsgBox("You must remove all existing ageclasses before adding a new series!", MsgBoxStyle.Information, "Unable to Add New Age Classes")
                Exit Sub
            End If

            If txtStartAge.text = "" OrElse txtFinishAge.Text = "" OrElse txtAgeClassSize.Text = "" Then
                MsgBox("Please enter a value for the start age, finish age and size of the age class range.", MsgBoxStyle.Information, "Missing Age class series parameters")
                Exit Sub
            End If

            ' Detaching the controls stops them reacting to each row as it is added.
            lstExistingAgeClasses.DataSource = Nothing
            dgAgeClass.DataSource = Nothing

            ' Text that is not a valid Short throws here, and the Catch rebinds the controls.
            start = CType(txtStartAge.Text, Short)
            finish = CType(txtFinishAge.Text, Short)
            classSize = CType(txtAgeClassSize.Text, Short)

            desc = Nothing

            ' Only the lower bound is tested, so the last class always spans a full classSize. For
            ' example, start 0, finish 12 and size 5 gives Age 0, Age 1 - 5, Age 6 - 10 and Age 11
            ' - 15.
            While start < finish
                ' Age 0 gets a class of its own (ID 1, number 0, size 0) before the first range is
                ' added. With start 0 and size 5, that range becomes ID 2, number 1, covering ages
                ' 1 to 5.
                If start = 0 Then
                    desc = "Age " & start

                    ''name the ageclass form entry
                    GeneratedDataset.AgeClassForm.AddRowDirect(1, 0, 0, desc, 0, 0)

                    ''name the ageclass lookup form (age on left, agerownum on right)
                    '0, 1
                    GeneratedDataset.AgeClassLookupForm.AddRow(0, 1)

                    ' start \ classSize is integer division, so IDs run consecutively for any
                    ' start.
                    endAge = start + classSize
                    ' A classSize of 0 makes the integer division below throw, which ends in the
                    ' Catch.
                    desc = "Age " & (start + 1) & " - " & (start + classSize)

                    ''name the ageclass form entry
                    GeneratedDataset.AgeClassForm.AddRowDirect(CType(start \ classSize + 2, Short), CType(start \ classSize + 1, Short), classSize, desc, start + 1, CType(start + classSize, Integer))

                    ''name the ageclass lookup form
                    Dim i1 As Integer

                    ' Age #, AgeClassRow
                    For i1 = start + 1 To endAge
                        ' Maps every age in the range to this class's ID, so each lookup row ties
                        ' one age to one class.
                        GeneratedDataset.AgeClassLookupForm.AddRow(CType(i1, Short), CType(start \ classSize + 2, Short))
                    Next

                    start += classSize
                Else
                    endAge = start + classSize
                    desc = "Age " & (start + 1) & " - " & (start + classSize)

                    ''name the ageclass form entry
                    GeneratedDataset.AgeClassForm.AddRowDirect(CType(start \ classSize + 2, Short), CType(start \ classSize + 1, Short), classSize, desc, start + 1, CType(start + classSize, Integer))

                    ''name the ageclass lookup form
                    Dim i2 As Integer

                    ' Same as the age 0 branch but without the extra Age 0 class. With start 5 and
                    ' size 5, the class gets ID 3, number 2, and covers ages 6 to 10.
                    For i2 = CType(start + 1, Integer) To endAge
                        GeneratedDataset.AgeClassLookupForm.AddRow(CType(i2, Short), CType(start \ classSize + 2, Short))
                    Next

                    start += classSize
                End If

            End While

            ' A series now exists, so the series inputs are locked.
            UpdateAgeClassSeriesStatus(False)

            ''save some space on the table
            GeneratedDataset.AgeClassForm.GetInstance.UpdateDataSet()
            GeneratedDataset.AgeClassLookupForm.GetInstance.UpdateDataSet()

            ''refresh the datatable
            GeneratedDataset.AgeClassForm.GetInstance.LoadDataSet()
            ' Reloads after both tables are saved, so the views rebind to the stored rows.
            GeneratedDataset.AgeClassLookupForm.GetInstance.LoadDataSet()

            ''reset the datasources for the controls
            lstExistingAgeClasses.DataSource = dvExistingAgeClasses
            lstExistingAgeClasses.DisplayMember = "Description"
            lstExistingAgeClasses.ValueMember = "AgeClassID"

            dgAgeClass.DataSource = dvAgeClass
            dgAgeClass.Refresh()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString(), LogIcons.AlertMessage)
            ' Rebinds after a failure so the list and grid are not left empty.
            lstExistingAgeClasses.DataSource = dvExistingAgeClasses
            lstExistingAgeClasses.DisplayMember = "Description"
            lstExistingAgeClasses.ValueMember = "AgeClassID"
            dgAgeClass.DataSource = dvAgeClass
        End Try

    End Sub

    Private Sub btnDeleteAgeClass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteAgeClass.Click
        Try
            Dim dr As GeneratedDataset.AgeClassData.tblAgeClassRow
            Dim aList As ArrayList
            Dim i As Integer


            ' Nothing is removed unless the user answers Yes.
            If MsgBox("Warning!  This will cause all of the ageclasses and related information to be removed.  Are you sure you want to continue?", MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                ''Start by removing the listbox data source to avoid the firing of that controls itemchanged event
                ''for the next couple of actions
                lstExistingAgeClasses.DataSource = Nothing
                dgAgeClass.DataSource = Nothing

                aList = New ArrayList
                ' The IDs are collected first so that the Rows collection is not changed while For
                ' Each walks it. The row with ID -1 is kept.
                For Each dr In GeneratedDataset.AgeClassForm.Table.Rows
                    If dr.AgeClassID <> -1 Then
                        aList.Add(dr.AgeClassID)
                    End If
                Next

                For i = 0 To aList.Count - 1
                    GeneratedDataset.AgeClassForm.DeleteRow(CType(aList.Item(i), Short))
                Next

                ''save some space on the table
                GeneratedDataset.AgeClassForm.GetInstance.UpdateDataSet()
                GeneratedDataset.AgeClassLookupForm.GetInstance.UpdateDataSet()

                ' When the list holds no items, series creation is switched back on.
                If lstExistingAgeClasses.Items.Count = 0 Then
                    UpdateAgeClassSeriesStatus(True)
                End If

                ''refresh the datatable
                GeneratedDataset.AgeClassForm.GetInstance.LoadDataSet()
                GeneratedDataset.AgeClassLookupForm.GetInstance.LoadDataSet()

                ''reset the datasources for the controls
                lstExistingAgeClasses.DataSource = dvExistingAgeClasses
                lstExistingAgeClasses.DisplayMember = "Description"
                lstExistingAgeClasses.ValueMember = "AgeClassID"

                dgAgeClass.DataSource = dvAgeClass
                dgAgeClass.Refresh()
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString(), LogIcons.AlertMessage)
        End Try

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Dim tmpRow As GeneratedDataset.AgeClassData.tblAgeClassRow

            ' Uses the list's current selection. If nothing is selected, the cast or the missing
            ' row throws, and the exception is logged.
            tmpRow = GeneratedDataset.AgeClassForm.Table.FindByAgeClassID(CType(lstExistingAgeClasses.SelectedValue, Short))

            ' Only the description changes; the ID, number, size and age bounds are written back
            ' unchanged.
            GeneratedDataset.AgeClassForm.UpdateRow(tmpRow.AgeClassID, tmpRow.AgeClassNo, tmpRow.AgeClassSize, txtACDescription.text, tmpRow.StartingAge, tmpRow.EndingAge)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString(), LogIcons.AlertMessage)
        End Try

    End Sub

    Private Sub lstExistingAgeClasses_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstExistingAgeClasses.GotFocus
        Try
            ' From here on, selection changes filter the grid.
            Me.okToHandleIndexChanges = True
            ' Selecting index 1 and then 0 makes SelectedIndexChanged fire for the first item even
            ' if it was already selected. With a single item, index 1 throws and the exception is
            ' logged.
            Me.lstExistingAgeClasses.SelectedIndex = 1
            Me.lstExistingAgeClasses.SelectedIndex = 0
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString(), LogIcons.AlertMessage)
        End Try
    End Sub

    Private Sub lblExistingAgeClasses_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblExistingAgeClasses.Click

    End Sub
End Class
