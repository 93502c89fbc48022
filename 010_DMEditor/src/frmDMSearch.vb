' Search form of disturbance matrices: project matrices (frmDMSearch) or the archive defaults (frmDMDefaultSearch).
Imports System.Threading
Imports Logger

''' <summary>
''' Lists disturbance matrices from one of two sources, chosen once at construction: the project
''' tables or the archive index defaults. The targetProject flag picks the disturbance type list,
''' the matrix view and the association table, and it is passed on to the edit, copy and associate
''' dialogs. Search builds the list, and the Edit, Copy and Associate buttons act on the row
''' selected in it. Until the first search, the list has no data source.
''' </summary>
Public Class frmDMSearch

    Public Event EventEditDistMatrixClicked(ByVal matrixEditor As ctrDMListGrid)

    Private targetProject As Boolean
    Private dvDMs As DataView

    Public Sub New()
        Me.New(True)
    End Sub

    Protected Sub New(ByVal targetProject As Boolean)
        ' The culture is set before InitializeComponent so the controls are built under it.
        Thread.CurrentThread.CurrentUICulture = ci
        InitializeComponent()
        Me.targetProject = targetProject
        Try
            If targetProject Then
                cbDistType.DataSource = GeneratedDataset.DisturbanceTypeForm.Table
                dvDMs = New DataView(GeneratedDataset.DMForm.Table)
            Else
                Me.Text = "Default Disturbance Matrix Search"
                cbDistType.DataSource = ArchiveIndexDataset.DisturbanceTypeDefaultForm.Table
                dvDMs = New DataView(ArchiveIndexDataset.DMForm.Table)
            End If
            cbDistType.DisplayMember = "DistTypeName"
            cbDistType.ValueMember = "DistTypeID"
            ' The combo stays disabled until chkDistType is checked.
            cbDistType.Enabled = False
        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Error)
        End Try
    End Sub

    Private Sub chkDistType_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDistType.CheckedChanged
        cbDistType.Enabled = chkDistType.Checked
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        Try
            ' Without the checkbox or a selected type, the filter is cleared and every matrix is
            ' shown.
            If chkDistType.Checked AndAlso Not cbDistType.SelectedValue Is Nothing Then
                Dim rows() As DataRow
                If targetProject Then
                    rows = GeneratedDataset.DMAssociationForm.Table.Select("DistTypeID = " & CInt(cbDistType.SelectedValue))
                Else
                    ' The default association table is keyed by DefaultDisturbanceTypeID instead
                    ' of DistTypeID.
                    rows = ArchiveIndexDataset.DMAssociationDefaultForm.Table.Select("DefaultDisturbanceTypeID = " & CInt(cbDistType.SelectedValue))
                End If
                ' The "-1" seed keeps the IN list well formed when no association matches. For
                ' example, DMIDs 3 and 7 give "DMID IN (-1,3,7)", and no match gives "DMID IN
                ' (-1)".
                Dim ids As String = "-1"
                For Each row As DataRow In rows
                    ids &= "," & CStr(row("DMID"))
                Next
                dvDMs.RowFilter = "DMID IN (" & ids & ")"
            Else
                dvDMs.RowFilter = ""
            End If
            lstDMs.DataSource = dvDMs
            lstDMs.DisplayMember = "Name"
            lstDMs.ValueMember = "DMID"
        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Error)
        End Try
    End Sub

    Private Function SelectedDM() As DataRowView
        ' Returns Nothing when no item is selected, including before the first search.
        Return TryCast(lstDMs.SelectedItem, DataRowView)
    End Function

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click
        Dim dm As DataRowView = SelectedDM()
        If dm Is Nothing Then Exit Sub
        ' Subscribers run before Hide, because RaiseEvent calls them synchronously.
        RaiseEvent EventEditDistMatrixClicked(New ctrDMListGrid(CShort(dm("DMID")), CStr(dm("Name")), CShort(dm("DMStructureID")), targetProject))
        Me.Hide()
    End Sub

    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCopy.Click
        Dim dm As DataRowView = SelectedDM()
        If dm Is Nothing Then Exit Sub
        Dim copyForm As New CopyDistMatrixForm(CShort(dm("DMID")), targetProject)
        If copyForm.ShowDialog(Me) = DialogResult.OK AndAlso copyForm.copied Then
            ' The filter is cleared first so that the new matrix is in the view before it is
            ' selected by its ID.
            dvDMs.RowFilter = ""
            lstDMs.SelectedValue = copyForm.newDMID
        End If
    End Sub

    Private Sub btnAssociate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAssociate.Click
        Dim dm As DataRowView = SelectedDM()
        ' The combo's value is used even when chkDistType is unchecked and the combo is disabled.
        If dm Is Nothing OrElse cbDistType.SelectedValue Is Nothing Then Exit Sub
        Try
            Dim association As New frmDMAssociation(CShort(dm("DMID")), CInt(cbDistType.SelectedValue), targetProject)
            association.ShowDialog(Me)
        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Error)
        End Try
    End Sub

End Class
