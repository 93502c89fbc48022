' Dialog that frmDType opens to add a disturbance type copied from an archive default.
Public Class FrmAddingDistType
    ''' <summary>
    ''' The archive default this dialog copies from. It is Nothing when the ID matches no default,
    ''' and then the Add button stays disabled.
    ''' </summary>
    Private defaultRow As ArchiveIndexDataset.DisturbanceTypeDefaultData.tblDisturbanceTypeDefaultRow

    Public Sub New(ByVal defaultDistTypeID As Int16)
        ' The UI culture is set before InitializeComponent builds the controls.
        System.Threading.Thread.CurrentThread.CurrentUICulture = ci
        InitializeComponent()
        defaultRow = ArchiveIndexDataset.DisturbanceTypeDefaultForm.Table.FindByDistTypeID(defaultDistTypeID)
        If defaultRow IsNot Nothing Then
            txtName.Text = defaultRow.DistTypeName
            ' Description can be null in the default row. In that case the box stays empty.
            If Not defaultRow.IsDescriptionNull Then txtDescription.Text = defaultRow.Description
        End If
        ' btnAdd_Click reads defaultRow without a null check, so Add must stay disabled when no
        ' default was found.
        btnAdd.Enabled = defaultRow IsNot Nothing
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Dim name As String = txtName.Text.Trim()
        ' A blank name and a name already used by a disturbance type get the same message, and the
        ' dialog stays open.
        If name.Length = 0 OrElse GeneratedDataset.DisturbanceTypeForm.DistTypeNameDefined(name) Then
            MessageBox.Show(GetStringResource("SelectDefaultDistTypeForAdding"), Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Dim newDistTypeID As Short
        With defaultRow
            ' The copy takes the typed name and description. It keeps the default's switch,
            ' stand-replacing and multi-year values and its DistTypeID.
            GeneratedDataset.DisturbanceTypeForm.AddRow(newDistTypeID, name, .OnOffSwitch, txtDescription.Text, .DistTypeID, _
                                                         .IsStandReplacing, .IsMultiYear, .MultiYearCount, False, False, False)
        End With
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub
End Class
