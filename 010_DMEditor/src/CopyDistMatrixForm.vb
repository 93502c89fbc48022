' Dialog that duplicates a DM row and its lookup values under a name and description the user can
' edit. The targetProject flag picks GeneratedDataset when True and ArchiveIndexDataset when
' False, and InitCopyForm and btnCopy_Click branch on it the same way. The outcome is left in the
' public copied and newDMID fields for the caller to read.
Imports System.Threading
Imports Logger
Imports StringUtilities

Public Class CopyDistMatrixForm

    Private originalDMId As Short
    Public newDMID As Short
    Public copied As Boolean
    Private targetProject As Boolean

    Public Sub New(ByVal DMID As Short, ByVal targetProject As Boolean)

        ' The UI culture is set before InitializeComponent so the designer-built controls are
        ' created under it.
        Thread.CurrentThread.CurrentUICulture = ci


        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        originalDMId = DMID
        Me.targetProject = targetProject

        ' This must run after the fields are assigned, because InitCopyForm reads targetProject
        ' and originalDMId.
        InitCopyForm()

    End Sub

    Private Sub InitCopyForm()
        Try
            If targetProject Then
                Dim DM As GeneratedDataset.DMData.tblDMRow = GeneratedDataset.DMForm.Table.FindByDMID(originalDMId)
                ' The prefix is the localized CopyOf resource plus a space, so a source named Base
                ' becomes that text followed by " Base". If the lookup yields no row, the member
                ' access throws and the Catch logs it, leaving the boxes empty.
                Me.txtName.Text = GetStringResource("CopyOf") & " " & DM.Name
                Me.txtDesciption.Text = GetStringResource("CopyOf") & " " & DM.Description
            Else
                Dim DM As ArchiveIndexDataset.DMData.tblDMRow = ArchiveIndexDataset.DMForm.Table.FindByDMID(originalDMId)
                Me.txtName.Text = GetStringResource("CopyOf") & " " & DM.Name
                Me.txtDesciption.Text = GetStringResource("CopyOf") & " " & DM.Description
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Error)
        End Try
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Try
            Dim DMName, DMDescription As String
            DMName = Me.txtName.Text.Trim()
            DMDescription = Me.txtDesciption.Text.Trim()
            ' The new row keeps the source's DMStructureID. Lookup values are copied only when the
            ' row was added, so copied ends False if either step fails.
            If targetProject Then
                Dim DM As GeneratedDataset.DMData.tblDMRow = GeneratedDataset.DMForm.Table.FindByDMID(originalDMId)
                copied = GeneratedDataset.DMForm.AddRow(newDMID, DMName, DMDescription, DM.DMStructureID, True, True)
                If copied Then
                    copied = GeneratedDataset.DMValuesLookupForm.CopyDistMatrixLookup(originalDMId, newDMID)
                End If
            Else
                Dim DM As ArchiveIndexDataset.DMData.tblDMRow = ArchiveIndexDataset.DMForm.Table.FindByDMID(originalDMId)
                copied = ArchiveIndexDataset.DMForm.AddRow(newDMID, DMName, DMDescription, DM.DMStructureID, True, True)
                If copied Then
                    copied = ArchiveIndexDataset.DMValuesLookupForm.CopyDistMatrixLookup(originalDMId, newDMID)
                End If
            End If


            ' OK is set whenever nothing throws, even when copied is False, so copied holds the
            ' real outcome. On an exception the dialog stays open.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Error)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
