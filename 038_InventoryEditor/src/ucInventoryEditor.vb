Option Strict Off
Option Explicit On 

Imports System.Data.OleDb
Imports System.Data
Imports Microsoft.VisualBasic
Imports dgUtil
Imports Logger
Imports Retrievers
Imports [Global].StringUtilities
Imports System.Collections.Generic
Imports System.Windows.Forms

Partial Public Class ucInventoryEditor
    Inherits System.Windows.Forms.UserControl
    Public Event DatesetIsUpdated As DatesetIsUpdatedEventHandler

    ''' <summary>
    ''' Public, so the owning form can read or change the inventory data directly.
    ''' </summary>
    Public ds As New DataSet 'holds inventory record
    Dim cn As New OleDbConnection
    Dim strConnString As String
    Dim strDataSource As String
    Dim intCntClassifiers As Integer
    Dim htClassifierSets As New Hashtable
    Dim intNumberOfColumnsInQryInventoryEditor As Integer
    Dim intCurrSPUID As Integer
    Dim intSelectedIndexCboAdmin As Integer
    Dim intSelectedIndexCboEco As Integer
    Const intNumNonClassifierCol As Integer = 7
    ''' <summary>
    ''' These commands and adapters are declared without New, so each stays Nothing until other code
    ''' creates it; using one before then raises a NullReferenceException.
    ''' </summary>
    Dim OleDbSelectCommand1 As OleDbCommand
    Dim OleDbInsertCommand1 As OleDbCommand
    Dim OleDbUpdateCommand1 As OleDbCommand
    Dim OleDbDeleteCommand1 As OleDbCommand
    Dim OleDbSelectCommand2 As OleDbCommand
    Dim OleDbInsertCommand2 As OleDbCommand
    Dim OleDbUpdateCommand2 As OleDbCommand
    Dim OleDbDeleteCommand2 As OleDbCommand
    Dim OleDbSelectCommand3 As OleDbCommand
    Dim OleDbInsertCommand3 As OleDbCommand
    Dim OleDbUpdateCommand3 As OleDbCommand
    Dim OleDbDeleteCommand3 As OleDbCommand
    Dim OleDbSelectCommand4 As OleDbCommand
    Dim OleDbInsertCommand4 As OleDbCommand
    Dim OleDbUpdateCommand4 As OleDbCommand
    Dim OleDbDeleteCommand4 As OleDbCommand
    Dim OleDbSelectCommand5 As OleDbCommand
    Dim OleDbInsertCommand5 As OleDbCommand
    Dim OleDbUpdateCommand5 As OleDbCommand
    Dim OleDbDeleteCommand5 As OleDbCommand
    Dim OleDbSelectCommand6 As OleDbCommand
    Dim OleDbInsertCommand6 As OleDbCommand
    Dim OleDbUpdateCommand6 As OleDbCommand
    Dim OleDbDeleteCommand6 As OleDbCommand
    Dim OleDbSelectCommand7 As OleDbCommand
    Dim OleDbInsertCommand7 As OleDbCommand
    Dim OleDbUpdateCommand7 As OleDbCommand
    Dim OleDbDeleteCommand7 As OleDbCommand
    Dim OleDbInsertCommand8 As OleDbCommand
    Dim OleDbSelectCommand10 As OleDbCommand
    Dim OleDbSelectCommand11 As OleDbCommand
    Dim OleDbDataAdapter1 As OleDbDataAdapter
    Dim OleDbDataAdapter2 As OleDbDataAdapter
    Dim OleDbDataAdapter3 As OleDbDataAdapter
    Dim OleDbDataAdapter4 As OleDbDataAdapter
    Dim OleDbDataAdapter5 As OleDbDataAdapter
    Dim OleDbDataAdapter6 As OleDbDataAdapter
    Dim OleDbDataAdapter7 As OleDbDataAdapter
    Dim OleDbDataAdapter10 As OleDbDataAdapter
    Dim OleDbDataAdapter11 As OleDbDataAdapter
    ''' <summary>
    ''' Eight slots, indexes 0 to 7. Outside the wizard only 0 to 4 are filled and the last three
    ''' stay Nothing, so code reading this array has to allow for empty entries.
    ''' </summary>
    Dim strArrColumnsToHide(7) As String
    ''' <summary>
    ''' Every new control starts with this False, and the constructor never changes it.
    ''' </summary>
    Dim blnPolygonIDInGrid As Boolean = False
    ''' <summary>
    ''' Set by the constructor from its inWizard argument. It stays False if initAll throws, because
    ''' the Catch skips the assignment.
    ''' </summary>
    Dim isInWizard As Boolean = False
#Region " Windows Form Designer generated code "

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only dispose the designer components when called from Dispose(), not from the finalizer.
        If disposing Then
            ' InitializeComponent never assigns components, so the field normally stays Nothing
            ' and this check is what keeps Dispose from throwing a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base class is disposed on both paths, from Dispose() and from the finalizer,
        ' whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboAdminBoundary As System.Windows.Forms.ComboBox
    Friend WithEvents cboEcoBoundary As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents btnCancelAll As System.Windows.Forms.Button
    Friend WithEvents btnCancelCurrentRow As System.Windows.Forms.Button
    ''' <summary>
    ''' InitializeComponent gives the grid the Name and resource key "DataGrid1", not this field's
    ''' name, so its localized layout is stored under that key.
    ''' </summary>
    Friend WithEvents DataGridInventory As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' WithEvents lets Handles clauses on this class attach to these controls. Button1 is added to
    ''' GroupBox2 like the named buttons, and its text and layout come from the "Button1" resource
    ''' key.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucInventoryEditor))
        Me.DataGridInventory = New System.Windows.Forms.DataGrid
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboAdminBoundary = New System.Windows.Forms.ComboBox
        Me.cboEcoBoundary = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnLoad = New System.Windows.Forms.Button
        Me.btnCancelAll = New System.Windows.Forms.Button
        Me.btnCancelCurrentRow = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        CType(Me.DataGridInventory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridInventory
        '
        Me.DataGridInventory.AccessibleDescription = Nothing
        Me.DataGridInventory.AccessibleName = Nothing
        resources.ApplyResources(Me.DataGridInventory, "DataGrid1")
        Me.DataGridInventory.BackgroundImage = Nothing
        Me.DataGridInventory.CaptionFont = Nothing
        Me.DataGridInventory.DataMember = ""
        Me.DataGridInventory.Font = Nothing
        Me.DataGridInventory.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridInventory.Name = "DataGrid1"
        Me.DataGridInventory.PreferredColumnWidth = 100
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cboAdminBoundary
        '
        Me.cboAdminBoundary.AccessibleDescription = Nothing
        Me.cboAdminBoundary.AccessibleName = Nothing
        resources.ApplyResources(Me.cboAdminBoundary, "cboAdminBoundary")
        Me.cboAdminBoundary.BackgroundImage = Nothing
        Me.cboAdminBoundary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAdminBoundary.Font = Nothing
        Me.cboAdminBoundary.Name = "cboAdminBoundary"
        '
        'cboEcoBoundary
        '
        Me.cboEcoBoundary.AccessibleDescription = Nothing
        Me.cboEcoBoundary.AccessibleName = Nothing
        resources.ApplyResources(Me.cboEcoBoundary, "cboEcoBoundary")
        Me.cboEcoBoundary.BackgroundImage = Nothing
        Me.cboEcoBoundary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEcoBoundary.Font = Nothing
        Me.cboEcoBoundary.Name = "cboEcoBoundary"
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'GroupBox2
        '
        Me.GroupBox2.AccessibleDescription = Nothing
        Me.GroupBox2.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.BackgroundImage = Nothing
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cboAdminBoundary)
        Me.GroupBox2.Controls.Add(Me.cboEcoBoundary)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btnUpdate)
        Me.GroupBox2.Controls.Add(Me.btnLoad)
        Me.GroupBox2.Controls.Add(Me.btnCancelAll)
        Me.GroupBox2.Controls.Add(Me.btnCancelCurrentRow)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Font = Nothing
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'btnUpdate
        '
        Me.btnUpdate.AccessibleDescription = Nothing
        Me.btnUpdate.AccessibleName = Nothing
        resources.ApplyResources(Me.btnUpdate, "btnUpdate")
        Me.btnUpdate.BackgroundImage = Nothing
        Me.btnUpdate.Name = "btnUpdate"
        '
        'btnLoad
        '
        Me.btnLoad.AccessibleDescription = Nothing
        resources.ApplyResources(Me.btnLoad, "btnLoad")
        Me.btnLoad.BackgroundImage = Nothing
        Me.btnLoad.Name = "btnLoad"
        '
        'btnCancelAll
        '
        Me.btnCancelAll.AccessibleDescription = Nothing
        Me.btnCancelAll.AccessibleName = Nothing
        resources.ApplyResources(Me.btnCancelAll, "btnCancelAll")
        Me.btnCancelAll.BackgroundImage = Nothing
        Me.btnCancelAll.Name = "btnCancelAll"
        '
        'btnCancelCurrentRow
        '
        Me.btnCancelCurrentRow.AccessibleDescription = Nothing
        Me.btnCancelCurrentRow.AccessibleName = Nothing
        resources.ApplyResources(Me.btnCancelCurrentRow, "btnCancelCurrentRow")
        Me.btnCancelCurrentRow.BackgroundImage = Nothing
        Me.btnCancelCurrentRow.Name = "btnCancelCurrentRow"
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        '
        'ucInventoryEditor
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.DataGridInventory)
        Me.Font = Nothing
        Me.Name = "ucInventoryEditor"
        CType(Me.DataGridInventory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
    ''' <summary>
    ''' Created with the control, but InitializeComponent never adds it to any Controls collection,
    ''' so it does not appear on screen unless other code places it.
    ''' </summary>
    Private WithEvents mycombo As New ComboBox
    Dim intCurrentColumn As Integer
    Dim blnGridClicked As Boolean = False
    Dim intPreTypeID As Integer = 1
    Dim htDefaultPreTypeLookUp As New Hashtable
    ''' <summary>
    ''' Unlike htDefaultPreTypeLookUp, this field and htPreType start as Nothing, so something must
    ''' assign them before they are read.
    ''' </summary>
    Dim dsDOMPool As DataSet
    Dim htPreType As Hashtable
    ''' <summary>
    ''' Like the numbered commands above, these start as Nothing and are not created in the
    ''' constructor.
    ''' </summary>
    Dim OleDbSelectCommandtblSVLAttributes As OleDbCommand
    Dim OleDbInsertCommandtblSVLAttributes As OleDbCommand
    Dim OleDbUpdateCommandtblSVLAttributes As OleDbCommand
    Dim OleDbDeleteCommandtblSVLAttributes As OleDbCommand
    Dim OleDbSelectCommandtblSVLAttributesDefaultAfforestation As OleDbCommand
    Dim OleDbSelectCommandtblSVLBySpeciesType As OleDbCommand
    Dim OleDbInsertCommandtblSVLBySpeciesType As OleDbCommand
    Dim OleDbUpdateCommandtblSVLBySpeciesType As OleDbCommand
    Dim OleDbDeleteCommandtblSVLBySpeciesType As OleDbCommand
    Dim OleDbSelectCommandtblSpeciesType As OleDbCommand
    Dim OleDbSelectCommandqryInventoryWithDefaultAdminAndEco As OleDbCommand
    Dim OleDbSelectCommandtblClassifierSetValues As OleDbCommand
    Dim OleDbDataAdaptertblSVLAttributes As OleDbDataAdapter
    Dim OleDbDataAdaptertblSVLAttributesDefaultAfforestation As OleDbDataAdapter
    Dim OleDbDataAdaptertblSVLBySpeciesType As OleDbDataAdapter
    Dim OleDbDataAdaptertblSpeciesType As OleDbDataAdapter
    Dim OleDbDataAdapterqryInventoryWithDefaultAdminAndEco As OleDbDataAdapter
    Dim OleDbDataAdaptertblClassifierSetValues As OleDbDataAdapter

    ''' <summary>
    ''' Because inWizard is Optional and defaults to False, a plain New() builds the control in
    ''' normal mode and hides five columns.
    ''' </summary>
    Public Sub New(Optional ByVal inWizard As Boolean = False)
        MyBase.New()
        ' The UI culture has to be set before InitializeComponent, because ApplyResources reads
        ' the current UI culture when it picks the localized text and layout.
        Threading.Thread.CurrentThread.CurrentUICulture = ci
        InitializeComponent()
        ' Every failure in initAll or btnLoad_Click ends up in the single Catch below. If initAll
        ' throws, the hide list is never filled, isInWizard stays False and the load is skipped,
        ' yet the constructor still returns a usable control.
        Try
            initAll()
            ' The wizard hides the same five columns as normal use, plus Age, "1" and "2". The
            ' names are kept exactly as written here.
            If inWizard Then
                strArrColumnsToHide(0) = "ClassifierSetIDCroseTab"
                strArrColumnsToHide(1) = "SPUID"
                strArrColumnsToHide(2) = "ClassifierSetID"
                strArrColumnsToHide(3) = "InventoryID"
                strArrColumnsToHide(4) = "PolygonID"
                strArrColumnsToHide(5) = "Age"
                strArrColumnsToHide(6) = "1"
                strArrColumnsToHide(7) = "2"
                ' Recording wizard mode here lets later code behave differently without checking
                ' the hide list.
                Me.isInWizard = True
            Else
                strArrColumnsToHide(0) = "ClassifierSetIDCroseTab"
                strArrColumnsToHide(1) = "SPUID"
                strArrColumnsToHide(2) = "ClassifierSetID"
                strArrColumnsToHide(3) = "InventoryID"
                strArrColumnsToHide(4) = "PolygonID"
                Me.isInWizard = False
            End If
            ' The load handler is called directly with Nothing for sender and e, so it must not
            ' use either argument.
            btnLoad_Click(Nothing, Nothing)

        Catch ex As Exception
            ' The full exception text, stack trace included, goes to the log with the Information
            ' icon. Nothing is rethrown, so code that calls New cannot tell that loading failed.
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try

    End Sub
    ''' <summary>
    ''' initAll runs in the constructor before strArrColumnsToHide is filled, so anything it does
    ''' sees an empty hide list. The later btnLoad_Click call is the first to see the filled list.
    ''' </summary>
    Public Sub initAll()
        ' The steps run in a fixed order. Variables are set first, then the public ds is passed to
        ' FillDataSet, and after that the combo boxes, hash tables and grid are loaded. Each later
        ' step runs after the data set has been filled.
        initVariables()
        ' Because ds is public, the owning form can read the data that is filled here once the
        ' constructor returns.
        FillDataSet(ds)
        loadComboBoxesAdminEco()
        loadHash()
        ' Since initAll is Public, it can be called again after construction. Each call reruns all
        ' five steps and passes the current ds to FillDataSet.
        loadGrid()
    End Sub
End Class
