' Lets the user define a new optional classifier by typing its name and entering its values in a
' grid backed by an in-memory two-column table. The constructor builds that table and its grid
' style before binding it. On save, the classifier row goes to ClassifiersForm first, and only if
' that succeeds are the grid rows written to ClassifierValuesForm under the same shared
' NewClassifier key. The form allows at most five saves per instance.
Imports System.Windows.Forms
Imports GeneratedDataset
Imports GeneratedDataset.Utilities
Imports GeneratedDataset.ClassifierValuesForm
Imports GeneratedDataset.ClassifiersForm
Imports StringUtilities
Imports System.threading

Public Class frmAddingClassifiers
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        System.Threading.Thread.CurrentThread.CurrentUICulture = ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        BuildOptionalClassifierSchema()
        ' Binding happens after the schema is built, so the grid shows the Name and Description
        ' columns from the start.
        dgClassifierValues.DataSource = tblNewClassifiers

    End Sub

#End Region

    Private tblNewClassifiers As DataTable
    ''' <summary>
    ''' Counts successful classifier saves for this form instance only; it starts at zero with each
    ''' new form.
    ''' </summary>
    Private optionalClassifierCount As Byte
    Public Shared NewClassifier As Short

    Private Sub BuildOptionalClassifierSchema()
        tblNewClassifiers = New DataTable("tblOptionClassifiers")
        tblNewClassifiers.Columns.Add("Name", Type.GetType("System.String"))
        tblNewClassifiers.Columns.Add("Description", Type.GetType("System.String"))
        SetTableStyleForOptionClassifiers()
    End Sub

    Private Sub SetTableStyleForOptionClassifiers()

        Try
            Dim tsStandard As New DataGridTableStyle
            With tsStandard
                .AlternatingBackColor = Color.GhostWhite
                .GridLineColor = Color.LightBlue
                .HeaderFont = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
                .SelectionBackColor = Color.Teal
                .SelectionForeColor = Color.PaleGreen
                ' Must equal the DataTable name set in BuildOptionalClassifierSchema, or the grid
                ' ignores this style and shows default columns.
                .MappingName = "tblOptionClassifiers"
                .PreferredColumnWidth = 35
                .PreferredRowHeight = 15
                .AllowSorting = False
            End With

            Dim tsCNameText As New DataGridTextBoxColumn()
            With tsCNameText
                .HeaderText = GetStringResource("Name")
                .MappingName = "Name"
                .Width = 125
            End With

            Dim tsCDescText As New DataGridTextBoxColumn()
            With tsCDescText
                .HeaderText = GetStringResource("Description")
                .MappingName = "Description"
                .Width = 130
            End With

            tsStandard.GridColumnStyles.AddRange(New DataGridColumnStyle() {tsCNameText, tsCDescText})
            dgClassifierValues.TableStyles.Add(tsStandard)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sTitle As String = GetStringResource("AddOptionalClassifiers")
        Dim NextIndex As Int16
        Dim NewClassifierName As String

        Try
            Dim NewClassifierDataRow As DataRow
            NewClassifierName = txtNewClassifier.Text.Trim()
            ' Both an empty values grid and a blank or whitespace-only name block the save,
            ' because the name was trimmed above.
            If CType(dgClassifierValues.DataSource, DataTable).Rows.Count = 0 Or Len(NewClassifierName) = 0 Then
                MessageBox.Show(GetStringResource("EnterClassifierNameValue"), sTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            If optionalClassifierCount = 5 Then
                MessageBox.Show(GetStringResource("FiveOptionClassifiers"), sTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            'We can use this function because each classifier has a 
            'valid value of ´-1´ designated for the nullable value 
            'of 0.
            NextIndex = GetNextIndex(ClassifiersForm.Table)
            ' The same NextIndex is passed for all three index arguments, and value rows are
            ' written only when this classifier row is saved.
            Dim blnSaveClassifier As Boolean = ClassifiersForm.AddRow(NewClassifier, NewClassifierName, NextIndex, NextIndex, NextIndex)
            If blnSaveClassifier = True Then
                ' Value codes are numbered from 101 in grid order, so three rows get 101, 102 and
                ' 103.
                Dim CurClassifierValue As Int16 = 101
                For Each NewClassifierDataRow In tblNewClassifiers.Rows
                    ' Any value row that fails clears blnSaveClassifier, so the message below
                    ' is shown only when every value row was saved.
                    If Not ClassifierValuesForm.AddRow(NewClassifier, CurClassifierValue, NewClassifierDataRow("Name"), NewClassifierDataRow("Description")) Then
                        blnSaveClassifier = False
                    End If
                    CurClassifierValue += 1
                Next
                ' Incremented once the classifier row is saved, even if some value rows failed.
                optionalClassifierCount += 1
            End If

            If blnSaveClassifier = True Then
                MessageBox.Show(GetStringResource("OptionalClassifierAdded"), sTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Rows already added before an exception are not removed here.
            MessageBox.Show(ex.Message, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub dgClassifierValues_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgClassifierValues.KeyDown
        ' CurrentRowIndex is -1 when no row is current, so the range check keeps Delete on an
        ' existing row.
        If e.KeyCode = Keys.Delete AndAlso dgClassifierValues.CurrentRowIndex >= 0 AndAlso dgClassifierValues.CurrentRowIndex < tblNewClassifiers.Rows.Count Then
            tblNewClassifiers.Rows(dgClassifierValues.CurrentRowIndex).Delete()
        End If
    End Sub

    Private Sub txtNewClassifier_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewClassifier.TextChanged
        ' Any edit re-enables saving; whether the name is blank is checked only on click.
        btnSave.Enabled = True
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
