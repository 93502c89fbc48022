' Editor of the archive index DB's default input tables (*Default), opened from Tools > Data Editors > Default Data.
Imports System.Reflection
Imports System.Threading
Imports ArchiveIndexDataset
Imports Logger

Public Class FrmDefaultInputEditor

    ''' <summary>
    ''' Raised by the Edit DM button; this form does not edit matrices itself.
    ''' </summary>
    Public Event EditDmEvent()
    Public Event FrmColsedEvent()

    ''' <summary>
    ''' The list index maps to this array's index, so the order here is the order shown. Each type
    ''' must expose a public static GetInstance property, which may be inherited.
    ''' </summary>
    Private Shared ReadOnly DefaultForms() As Type = { _
        GetType(AdminBoundaryDefaultForm), GetType(AfforestationPreTypeDefaultForm), GetType(BiomassToCarbonDefaultForm), _
        GetType(ClimateDefaultForm), GetType(ClimateEffectsDefaultForm), GetType(CompilationScenarioLookupDefaultForm), _
        GetType(DisturbanceTypeDefaultForm), GetType(DMAssociationDefaultForm), GetType(DMAssociationSPUDefaultForm), _
        GetType(DOMParametersDefaultForm), GetType(EcoBoundaryDefaultForm), GetType(ForestTypeDefaultForm), _
        GetType(GenusTypeDefaultForm), GetType(PeatDefaultForm), GetType(SPUDefaultForm), GetType(SpeciesTypeDefaultForm), _
        GetType(SVLAttributesDefaultAfforestationForm)}

    ''' <summary>
    ''' Each form instance shown so far, with no duplicates. Save calls UpdateDataSet on all of
    ''' them, so edits to tables viewed earlier are saved as well.
    ''' </summary>
    Private editedForms As New ArrayList

    Public Sub New()
        Thread.CurrentThread.CurrentUICulture = ci
        InitializeComponent()
        For Each formType As Type In DefaultForms
            ' Drops the trailing "Form", so "PeatDefaultForm" is listed as "PeatDefault".
            lstTables.Items.Add(formType.Name.Substring(0, formType.Name.Length - "Form".Length))
        Next
        ' The grid shows a table from the start: Mono's DataGrid fails when it loses the focus with
        ' no data source (a click on the empty grid, then on the list, ended the toolbox).
        lstTables.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Reads the static property with no target object. FlattenHierarchy also finds it when it is
    ''' declared on a base class. A type without the property makes GetProperty return Nothing, and
    ''' the call then throws, which the caller catches and logs.
    ''' </summary>
    Private Shared Function GetFormInstance(ByVal formType As Type) As Object
        Return formType.GetProperty("GetInstance", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy).GetValue(Nothing, Nothing)
    End Function

    Private Sub lstTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstTables.SelectedIndexChanged
        If lstTables.SelectedIndex < 0 Then Exit Sub
        Try
            Dim frm As Object = GetFormInstance(DefaultForms(lstTables.SelectedIndex))
            If Not editedForms.Contains(frm) Then editedForms.Add(frm)
            ' DataSet is reached late-bound, and only the first table of each form is shown.
            Dim table As DataTable = CType(frm.DataSet, DataSet).Tables(0)
            dgDefaults.CaptionText = table.TableName
            dgDefaults.DataSource = table
        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Error)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            ' Commits the grid's pending cell edit so it is included in the save.
            If dgDefaults.DataSource IsNot Nothing Then BindingContext(dgDefaults.DataSource).EndCurrentEdit()
            For Each frm As Object In editedForms
                frm.UpdateDataSet()
            Next
        Catch ex As Exception
            ' A failure stops the save loop at that form and opens the log window.
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Error)
            Log.Show()
        End Try
    End Sub

    Private Sub btnEditDM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEditDM.Click
        RaiseEvent EditDmEvent()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub FrmDefaultInputEditor_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent FrmColsedEvent()
    End Sub

End Class
