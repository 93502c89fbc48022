Imports StringUtilities

''' <summary>
''' this form display the list of available Run Results DataBases (RRDBs)
''' 
''' It displays the list of all RRDBs (managed by RRDBsCollection)
''' 
''' when a RRDB is selected in the list, its description is displayed in the right part of the form
''' 
''' when the user cicks on the button "use this result", the current RRDB is set to the one selected in the available RRDB list
''' (the form is then closed)
''' 
''' When the user clicks on the "Add result" button, a selector (frmRRDBSelector) is displayed 
''' and the user can then add an RRDB to the collection
''' </summary>
Public Class frmRRDBs4Analysis
    ' singleton pattern
#Region "singleton pattern"
    Private Shared _instance As frmRRDBs4Analysis

    Private Sub New()
        ' The following line allows the execution of the application with a language different from the default windows setting
        System.Threading.Thread.CurrentThread.CurrentUICulture = ci
        InitializeComponent()
        LoadRRDBs()
        ' The constructor runs only once per instance, so LoadRRDBs is subscribed to
        ' collectionModified a single time and the list follows later changes to the collection.
        AddHandler RRDBsCollection.GetInstance.collectionModified, AddressOf LoadRRDBs
    End Sub

    ''' <summary>
    ''' return the uniq instance of frmRRDBs4Analysis
    ''' 
    ''' calling GetInstance with a parmeter (and with a parameter value different from "") allows
    ''' the set the current result on display an higlight the selection in the list of the available RRDBs
    ''' </summary>
    ''' <returns>uniq instance of frmRRDBs4Analysis</returns>
    Public Shared Function GetInstance(Optional ByVal resultsPathnName As String = Nothing) As frmRRDBs4Analysis
        If _instance Is Nothing Then
            _instance = New frmRRDBs4Analysis
        End If

        ' This runs on every call, including when the instance already exists. A Nothing or blank
        ' path leaves the current selection unchanged.
        If resultsPathnName IsNot Nothing AndAlso resultsPathnName.Trim <> "" Then _instance.ShowCurrentRRDB(resultsPathnName)
        Return _instance
    End Function
#End Region

    Public Event CurrentResultsForAnalysisIsModified(ByVal rrdb As DBDesc)

    Private Sub lstAvailableRRDBs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAvailableRRDBs.SelectedIndexChanged
        ' The description is refreshed only when exactly one item is selected. When the selection
        ' is cleared, the previous text stays.
        If lstAvailableRRDBs.SelectedItem IsNot Nothing AndAlso lstAvailableRRDBs.SelectedItems.Count = 1 Then
            DisplayRRDBInfo(CType(lstAvailableRRDBs.SelectedItem, DBDesc))
        End If
    End Sub

    ''' <summary>
    ''' in the RRDB list, the user selects a RRDB and click on the "Use this RRDB" button
    ''' 
    ''' the selected RRDB becomes the current one
    '''  
    ''' </summary>
    Private Sub btnUseThisResult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUseThisResult.Click
        Try
            If lstAvailableRRDBs.Items IsNot Nothing AndAlso lstAvailableRRDBs.Items.Count > 0 AndAlso lstAvailableRRDBs.SelectedItem IsNot Nothing Then
                SetCurrentRRDB(CType(lstAvailableRRDBs.SelectedItem, DBDesc))
                ' The form closes only after SetCurrentRRDB has returned without error.
                Me.Close()
            Else
                MsgBox(StringUtilities.GetStringResource("NoRRDBisSelected"))
            End If
        Catch ex As Exception
            MsgBox(StringUtilities.GetStringResource("FailedSettingCurrentRRDB") + vbCrLf + ex.Message, MsgBoxStyle.Exclamation, StringUtilities.GetStringResource("FailedSettingCurrentRRDBTitle"))
        End Try
    End Sub

    ''' <summary>
    ''' displays a selector of RRDBs (frmRRDBSelector) to add a result in the collection of RRDBs
    ''' </summary>
    Private Sub btnAddToRRDBs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToRRDBs.Click
        Using sel As New frmRRDBSelector(False, Nothing)
            sel.ShowDialog()
        End Using
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' load the list of RRDBs into the RRDB selector
    ''' </summary>
    Private Sub LoadRRDBs()
        ' Clearing first stops repeated collectionModified reloads from duplicating entries. It
        ' also drops the current selection.
        lstAvailableRRDBs.Items.Clear()
        Dim rrdb As DBDesc
        For Each rrdb In RRDBsCollection.GetInstance.RRDBs
            lstAvailableRRDBs.Items.Add(rrdb)
        Next
    End Sub

    ''' <summary>
    ''' set the selctetion on the last calibration results used for the graphics
    ''' </summary>
    Private Sub ShowCurrentRRDB(ByVal fullPathToCurrentResults As String)
        Dim rrdb As DBDesc
        For Each rrdb In lstAvailableRRDBs.Items
            ' Only the first matching entry is selected. If nothing matches, the selection is left
            ' as it was.
            If (rrdb.SameDBPathnName(fullPathToCurrentResults)) Then
                lstAvailableRRDBs.SetSelected(lstAvailableRRDBs.Items.IndexOf(rrdb), True)

                Exit For
            End If
        Next
    End Sub

    Private Sub SetCurrentRRDB(ByVal rrdb As DBDesc)
        ' Path and file name are both set before save so they are stored together. If save throws,
        ' the caller shows the error, the event is not raised and the form stays open.
        Options.getInstance("", True).RunResultsDbPath = rrdb.DBFilePath
        Options.getInstance("", True).RunResultsDbFileName = rrdb.DBFileName
        Options.getInstance("", True).save()
        RaiseEvent CurrentResultsForAnalysisIsModified(rrdb)
    End Sub

    Private Sub DisplayRRDBInfo(ByVal rrdb As DBDesc)
        rrdb.RichDisplay_boldHeaders(rtbRRDBDescription)
    End Sub
End Class
