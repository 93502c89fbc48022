' A dialog that adds or renames an administrative or ecological boundary, each tied to a default
' boundary picked from a combo box. The constructor stores the mode flags and keys, binds both
' combo boxes to DataViews over the default tables, then selects the matching tab and fills in the
' name. Picking a default on one tab looks up its pairings in SPUDefaultForm.Table and narrows the
' other tab's combo list to the paired IDs. The add buttons write through AddRow or UpdateRow, and
' only an update raises EventUpdateTree.
Imports System.Threading
Imports GeneratedDataset
Imports ArchiveIndexDataset
Imports StringUtilities

Public Class frmAddingAdminEco
    Private _IsAddNew, _IsAdmin As Boolean
    Private _DefautBoundaryKey As Short
    Private _BoundaryKey As Short
    Private dvDefaultEcos As DataView
    Private dvDefaultAdms As DataView
    ''' <summary>
    ''' ID lists rebuilt on each combo selection: the eco IDs paired with the chosen admin default,
    ''' and the admin IDs paired with the chosen eco default.
    ''' </summary>
    Private lstDefEcosByDefAdmin, lstDefAdmByDefEco As ArrayList

    Public Event EventUpdateTree()

    Public Sub New(ByVal IsAddNew As Boolean, ByVal IsAdmin As Boolean, Optional ByVal DefaultBoundaryId As Short = 1, _
                   Optional ByVal BoundaryKeyId As Short = 1)
        Thread.CurrentThread.CurrentUICulture = ci

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        _IsAddNew = IsAddNew
        _IsAdmin = IsAdmin
        _DefautBoundaryKey = DefaultBoundaryId
        _BoundaryKey = BoundaryKeyId

        ' Binding must come first, because SelectedValue only resolves through ValueMember once
        ' DataSource is set.
        Call InitialBinding()

        If IsAdmin Then
            btnAddAdm.Enabled = True
            tabCtrlAdmEco.SelectedIndex = 0
            cbAdminDef.SelectedValue = DefaultBoundaryId
            cbAdminDef.SelectedValue = DefaultBoundaryId
            ' The name is assigned after SelectedValue because the selection handler copies the
            ' combo text into the name box, so this assignment is the one that remains. New
            ' boundaries start from the default's name and edits start from the stored name.
            If _IsAddNew Then
                txtAdmName.Text = AdminBoundaryDefaultForm.Table.FindByAdminBoundaryID(DefaultBoundaryId).AdminBoundaryName
            Else
                txtAdmName.Text = AdminBoundaryForm.Table.FindByAdminBoundaryID(_BoundaryKey).AdminBoundaryName
            End If
        Else 'Eco
            btnAddEco.Enabled = True
            cbEcoDef.SelectedValue = DefaultBoundaryId
            cbEcoDef.SelectedValue = DefaultBoundaryId
            tabCtrlAdmEco.SelectedIndex = 1
            If _IsAddNew Then
                txtEcoName.Text = EcoBoundaryDefaultForm.Table.FindByEcoBoundaryID(DefaultBoundaryId).EcoBoundaryName
            Else
                txtEcoName.Text = EcoBoundaryForm.Table.FindByEcoBoundaryID(_BoundaryKey).EcoBoundaryName
            End If
        End If
    End Sub
    Private Sub InitialBinding()
        dvDefaultAdms = New DataView(AdminBoundaryDefaultForm.Table)

        cbAdminDef.DataSource = dvDefaultAdms
        cbAdminDef.DisplayMember = "AdminBoundaryName"
        cbAdminDef.ValueMember = "AdminBoundaryID"

        dvDefaultEcos = New DataView(EcoBoundaryDefaultForm.Table)

        cbEcoDef.DataSource = dvDefaultEcos
        cbEcoDef.DisplayMember = "EcoBoundaryName"
        cbEcoDef.ValueMember = "EcoBoundaryID"
    End Sub

    Private Sub btnAdmDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAdm.Click
        If Len(txtAdmName.Text) = 0 Then
            MessageBox.Show(String.Format(GetStringResource("NeedNameMessage"), "administrative"), String.Format(GetStringResource("AddBoundaryTitle"), "Administrative"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim BoundaryName As String
        Dim DefaultBoundaryKey As Short

        BoundaryName = txtAdmName.Text.Trim
        ' SelectedValue is an Object converted to Short; with nothing selected it is Nothing and
        ' converts to 0.
        DefaultBoundaryKey = cbAdminDef.SelectedValue

        If _IsAddNew Then
            ' Additions pass 1 as the first argument rather than _BoundaryKey, and they do not
            ' raise EventUpdateTree.
            AdminBoundaryForm.AddRow(1, BoundaryName, DefaultBoundaryKey)
        Else
            AdminBoundaryForm.UpdateRow(_BoundaryKey, BoundaryName, DefaultBoundaryKey)

            RaiseEvent EventUpdateTree()
        End If
    End Sub

    Private Sub btnAddEco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddEco.Click
        Dim BoundaryName As String
        Dim DefaultBoundaryKey As Short

        ' Unlike the administrative handler, an empty name is ignored without a message.
        If Len(txtEcoName.Text) > 0 Then
            BoundaryName = txtEcoName.Text.Trim
            DefaultBoundaryKey = cbEcoDef.SelectedValue

            If _IsAddNew Then
                EcoBoundaryForm.AddRow(1, BoundaryName, DefaultBoundaryKey)

            Else
                EcoBoundaryForm.UpdateRow(_BoundaryKey, BoundaryName, DefaultBoundaryKey)

                RaiseEvent EventUpdateTree()
            End If
        End If
    End Sub

    Private Sub btnCancelAdm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelAdm.Click
        ' The add button is disabled and the mode flags are cleared before the form closes.
        btnAddAdm.Enabled = False
        _IsAddNew = False
        _IsAdmin = False

        Me.Close()
    End Sub

    Private Sub btnCloseEco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseEco.Click
        btnAddEco.Enabled = False
        _IsAddNew = False
        _IsAdmin = False

        Me.Close()
    End Sub

    Private Sub cbAdminDef_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAdminDef.SelectedIndexChanged
        ' While DataSource is being assigned and ValueMember is not yet set, SelectedValue is a
        ' DataRowView, so the Short conversion can throw. The empty Catch swallows that and any
        ' other error.
        Try
            Dim defAdmId As Short
            Dim Ecos As DataRow()
            Dim defAdm As DataRow
            Dim filterStr As String

            ' Choosing a default overwrites whatever name the user typed.
            txtAdmName.Text = cbAdminDef.Text
            defAdmId = cbAdminDef.SelectedValue
            lstDefEcosByDefAdmin = New ArrayList
            ' For example, defAdmId 3 gives "[AdminBoundaryID] = 3", which matches every pairing
            ' row for that admin default.
            filterStr = "[AdminBoundaryID] = " & defAdmId
            Ecos = SPUDefaultForm.Table.Select(filterStr)

            If Ecos.Length > 0 Then
                For Each defAdm In Ecos
                    lstDefEcosByDefAdmin.Add(defAdm("EcoBoundaryID"))
                Next
            End If

            ' If no rows match, the list stays empty and the filter is built from an empty list.
            filterStr = GeneratedDataset.Utilities.SetDataviewRowFilterStr("EcoBoundaryID", lstDefEcosByDefAdmin)
            ' Changing RowFilter rebuilds the view and can move cbEcoDef's selection, which fires
            ' its handler and refilters the admin list. The comparison avoids reapplying an
            ' unchanged filter.
            If dvDefaultEcos.RowFilter <> filterStr Then dvDefaultEcos.RowFilter = filterStr

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the administrative handler with the roles of the two tables reversed.
    ''' </summary>
    Private Sub cbEcoDef_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEcoDef.SelectedIndexChanged
        Try
            Dim defEcoId As Short
            Dim Admins As DataRow()
            Dim defAdm As DataRow
            Dim filterStr As String

            txtEcoName.Text = cbEcoDef.Text
            defEcoId = cbEcoDef.SelectedValue
            lstDefAdmByDefEco = New ArrayList
            filterStr = "[EcoBoundaryID] = " & defEcoId
            Admins = SPUDefaultForm.Table.Select(filterStr)

            If Admins.Length > 0 Then
                For Each defAdm In Admins
                    lstDefAdmByDefEco.Add(defAdm("AdminBoundaryID"))
                Next
            End If

            filterStr = GeneratedDataset.Utilities.SetDataviewRowFilterStr("AdminBoundaryID", lstDefAdmByDefEco)
            ' This filters the list behind cbAdminDef, so each combo can narrow the other in turn.
            If dvDefaultAdms.RowFilter <> filterStr Then dvDefaultAdms.RowFilter = filterStr

        Catch ex As Exception
        End Try
    End Sub

    Private Sub tabCtrlAdmEco_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabCtrlAdmEco.SelectedIndexChanged
        ' Switching tabs resets that tab's name box to its combo text and discards any typed name.
        ' Other indexes change nothing.
        Select Case tabCtrlAdmEco.SelectedIndex
            Case 0
                txtAdmName.Text = cbAdminDef.Text
            Case 1
                txtEcoName.Text = cbEcoDef.Text
            Case Else

        End Select
    End Sub

End Class
