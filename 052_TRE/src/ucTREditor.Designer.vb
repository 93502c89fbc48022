Option Strict Off
Option Explicit On 

Partial Class ucTREditor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lstForestTypes As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBackSearch As System.Windows.Forms.Button
    Friend WithEvents btnAddAgeRange As System.Windows.Forms.Button
    Friend WithEvents btnDelAgeRange As System.Windows.Forms.Button
    Friend WithEvents btnDelForestType As System.Windows.Forms.Button
    Friend WithEvents btnAddForestType As System.Windows.Forms.Button
    Friend WithEvents btnEditAgeRange As System.Windows.Forms.Button
    Friend WithEvents grpSource As System.Windows.Forms.GroupBox
    Friend WithEvents dgTrOptions As System.Windows.Forms.DataGrid
    Friend WithEvents lblSpuGrpTr As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuUpdate As System.Windows.Forms.MenuItem
    Friend WithEvents menDelete As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lstTROptionLookups As System.Windows.Forms.ListBox
    Friend WithEvents btnUpdateTrRule As System.Windows.Forms.Button
    Friend WithEvents txtProp As System.Windows.Forms.TextBox
    Friend WithEvents txtRegDelay As System.Windows.Forms.TextBox
    Friend WithEvents pnlTransitionalForestTypeClassifiers As System.Windows.Forms.Panel
    Friend WithEvents numAgeAfter As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblProportion As System.Windows.Forms.Label
    Friend WithEvents lblRegenDelay As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnAddTRRule As System.Windows.Forms.Button
    Friend WithEvents lblTRDescription As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTREditor))
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.mnuUpdate = New System.Windows.Forms.MenuItem()
        Me.menDelete = New System.Windows.Forms.MenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnAddAgeRange = New System.Windows.Forms.Button()
        Me.btnDelAgeRange = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.grpSource = New System.Windows.Forms.GroupBox()
        Me.dgTrOptions = New System.Windows.Forms.DataGrid()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDelForestType = New System.Windows.Forms.Button()
        Me.btnAddForestType = New System.Windows.Forms.Button()
        Me.lstForestTypes = New System.Windows.Forms.ListBox()
        Me.btnEditAgeRange = New System.Windows.Forms.Button()
        Me.lblSpuGrpTr = New System.Windows.Forms.Label()
        Me.btnBackSearch = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lstTROptionLookups = New System.Windows.Forms.ListBox()
        Me.btnUpdateTrRule = New System.Windows.Forms.Button()
        Me.txtProp = New System.Windows.Forms.TextBox()
        Me.txtRegDelay = New System.Windows.Forms.TextBox()
        Me.pnlTransitionalForestTypeClassifiers = New System.Windows.Forms.Panel()
        Me.numAgeAfter = New System.Windows.Forms.NumericUpDown()
        Me.lblProportion = New System.Windows.Forms.Label()
        Me.lblRegenDelay = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnAddTRRule = New System.Windows.Forms.Button()
        Me.lblTRDescription = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.grpSource.SuspendLayout()
        CType(Me.dgTrOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.numAgeAfter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUpdate, Me.menDelete})
        resources.ApplyResources(Me.ContextMenu1, "ContextMenu1")
        '
        'mnuUpdate
        '
        resources.ApplyResources(Me.mnuUpdate, "mnuUpdate")
        Me.mnuUpdate.Index = 0
        '
        'menDelete
        '
        resources.ApplyResources(Me.menDelete, "menDelete")
        Me.menDelete.Index = 1
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.ErrorProvider1.SetError(Me.Label4, resources.GetString("Label4.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label4, resources.GetString("Label4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label4, CType(resources.GetObject("Label4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label4, resources.GetString("Label4.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.Label4, CType(resources.GetObject("Label4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.Label4, CType(resources.GetObject("Label4.IconPadding"), Integer))
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'btnAddAgeRange
        '
        resources.ApplyResources(Me.btnAddAgeRange, "btnAddAgeRange")
        Me.ErrorProvider1.SetError(Me.btnAddAgeRange, resources.GetString("btnAddAgeRange.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddAgeRange, resources.GetString("btnAddAgeRange.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddAgeRange, CType(resources.GetObject("btnAddAgeRange.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAddAgeRange, resources.GetString("btnAddAgeRange.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnAddAgeRange, CType(resources.GetObject("btnAddAgeRange.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnAddAgeRange, CType(resources.GetObject("btnAddAgeRange.IconPadding"), Integer))
        Me.btnAddAgeRange.Name = "btnAddAgeRange"
        Me.HelpProvider1.SetShowHelp(Me.btnAddAgeRange, CType(resources.GetObject("btnAddAgeRange.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnAddAgeRange, resources.GetString("btnAddAgeRange.ToolTip"))
        '
        'btnDelAgeRange
        '
        resources.ApplyResources(Me.btnDelAgeRange, "btnDelAgeRange")
        Me.ErrorProvider1.SetError(Me.btnDelAgeRange, resources.GetString("btnDelAgeRange.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelAgeRange, resources.GetString("btnDelAgeRange.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelAgeRange, CType(resources.GetObject("btnDelAgeRange.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDelAgeRange, resources.GetString("btnDelAgeRange.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnDelAgeRange, CType(resources.GetObject("btnDelAgeRange.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnDelAgeRange, CType(resources.GetObject("btnDelAgeRange.IconPadding"), Integer))
        Me.btnDelAgeRange.Name = "btnDelAgeRange"
        Me.HelpProvider1.SetShowHelp(Me.btnDelAgeRange, CType(resources.GetObject("btnDelAgeRange.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnDelAgeRange, resources.GetString("btnDelAgeRange.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.ErrorProvider1.SetError(Me.Label6, resources.GetString("Label6.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label6, resources.GetString("Label6.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label6, CType(resources.GetObject("Label6.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label6, resources.GetString("Label6.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.Label6, CType(resources.GetObject("Label6.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.Label6, CType(resources.GetObject("Label6.IconPadding"), Integer))
        Me.Label6.Name = "Label6"
        Me.HelpProvider1.SetShowHelp(Me.Label6, CType(resources.GetObject("Label6.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'grpSource
        '
        resources.ApplyResources(Me.grpSource, "grpSource")
        Me.grpSource.Controls.Add(Me.dgTrOptions)
        Me.grpSource.Controls.Add(Me.GroupBox1)
        Me.grpSource.Controls.Add(Me.btnDelForestType)
        Me.grpSource.Controls.Add(Me.btnAddForestType)
        Me.grpSource.Controls.Add(Me.lstForestTypes)
        Me.grpSource.Controls.Add(Me.btnEditAgeRange)
        Me.grpSource.Controls.Add(Me.Label4)
        Me.grpSource.Controls.Add(Me.Label6)
        Me.grpSource.Controls.Add(Me.btnDelAgeRange)
        Me.grpSource.Controls.Add(Me.btnAddAgeRange)
        Me.ErrorProvider1.SetError(Me.grpSource, resources.GetString("grpSource.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.grpSource, resources.GetString("grpSource.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.grpSource, CType(resources.GetObject("grpSource.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.grpSource, resources.GetString("grpSource.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.grpSource, CType(resources.GetObject("grpSource.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.grpSource, CType(resources.GetObject("grpSource.IconPadding"), Integer))
        Me.grpSource.Name = "grpSource"
        Me.HelpProvider1.SetShowHelp(Me.grpSource, CType(resources.GetObject("grpSource.ShowHelp"), Boolean))
        Me.grpSource.TabStop = False
        Me.ToolTip1.SetToolTip(Me.grpSource, resources.GetString("grpSource.ToolTip"))
        '
        'dgTrOptions
        '
        resources.ApplyResources(Me.dgTrOptions, "dgTrOptions")
        Me.dgTrOptions.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgTrOptions.CaptionVisible = False
        Me.dgTrOptions.DataMember = ""
        Me.ErrorProvider1.SetError(Me.dgTrOptions, resources.GetString("dgTrOptions.Error"))
        Me.dgTrOptions.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.dgTrOptions, resources.GetString("dgTrOptions.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.dgTrOptions, CType(resources.GetObject("dgTrOptions.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.dgTrOptions, resources.GetString("dgTrOptions.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.dgTrOptions, CType(resources.GetObject("dgTrOptions.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.dgTrOptions, CType(resources.GetObject("dgTrOptions.IconPadding"), Integer))
        Me.dgTrOptions.Name = "dgTrOptions"
        Me.dgTrOptions.ReadOnly = True
        Me.dgTrOptions.RowHeadersVisible = False
        Me.HelpProvider1.SetShowHelp(Me.dgTrOptions, CType(resources.GetObject("dgTrOptions.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.dgTrOptions, resources.GetString("dgTrOptions.ToolTip"))
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.ErrorProvider1.SetError(Me.GroupBox1, resources.GetString("GroupBox1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox1, resources.GetString("GroupBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox1, CType(resources.GetObject("GroupBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox1, resources.GetString("GroupBox1.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconPadding"), Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'btnDelForestType
        '
        resources.ApplyResources(Me.btnDelForestType, "btnDelForestType")
        Me.ErrorProvider1.SetError(Me.btnDelForestType, resources.GetString("btnDelForestType.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelForestType, resources.GetString("btnDelForestType.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelForestType, CType(resources.GetObject("btnDelForestType.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDelForestType, resources.GetString("btnDelForestType.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnDelForestType, CType(resources.GetObject("btnDelForestType.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnDelForestType, CType(resources.GetObject("btnDelForestType.IconPadding"), Integer))
        Me.btnDelForestType.Name = "btnDelForestType"
        Me.HelpProvider1.SetShowHelp(Me.btnDelForestType, CType(resources.GetObject("btnDelForestType.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnDelForestType, resources.GetString("btnDelForestType.ToolTip"))
        '
        'btnAddForestType
        '
        resources.ApplyResources(Me.btnAddForestType, "btnAddForestType")
        Me.ErrorProvider1.SetError(Me.btnAddForestType, resources.GetString("btnAddForestType.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddForestType, resources.GetString("btnAddForestType.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddForestType, CType(resources.GetObject("btnAddForestType.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAddForestType, resources.GetString("btnAddForestType.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnAddForestType, CType(resources.GetObject("btnAddForestType.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnAddForestType, CType(resources.GetObject("btnAddForestType.IconPadding"), Integer))
        Me.btnAddForestType.Name = "btnAddForestType"
        Me.HelpProvider1.SetShowHelp(Me.btnAddForestType, CType(resources.GetObject("btnAddForestType.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnAddForestType, resources.GetString("btnAddForestType.ToolTip"))
        '
        'lstForestTypes
        '
        resources.ApplyResources(Me.lstForestTypes, "lstForestTypes")
        Me.ErrorProvider1.SetError(Me.lstForestTypes, resources.GetString("lstForestTypes.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstForestTypes, resources.GetString("lstForestTypes.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstForestTypes, CType(resources.GetObject("lstForestTypes.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstForestTypes, resources.GetString("lstForestTypes.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.lstForestTypes, CType(resources.GetObject("lstForestTypes.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.lstForestTypes, CType(resources.GetObject("lstForestTypes.IconPadding"), Integer))
        Me.lstForestTypes.Name = "lstForestTypes"
        Me.HelpProvider1.SetShowHelp(Me.lstForestTypes, CType(resources.GetObject("lstForestTypes.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lstForestTypes, resources.GetString("lstForestTypes.ToolTip"))
        '
        'btnEditAgeRange
        '
        resources.ApplyResources(Me.btnEditAgeRange, "btnEditAgeRange")
        Me.ErrorProvider1.SetError(Me.btnEditAgeRange, resources.GetString("btnEditAgeRange.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEditAgeRange, resources.GetString("btnEditAgeRange.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEditAgeRange, CType(resources.GetObject("btnEditAgeRange.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEditAgeRange, resources.GetString("btnEditAgeRange.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnEditAgeRange, CType(resources.GetObject("btnEditAgeRange.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnEditAgeRange, CType(resources.GetObject("btnEditAgeRange.IconPadding"), Integer))
        Me.btnEditAgeRange.Name = "btnEditAgeRange"
        Me.HelpProvider1.SetShowHelp(Me.btnEditAgeRange, CType(resources.GetObject("btnEditAgeRange.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnEditAgeRange, resources.GetString("btnEditAgeRange.ToolTip"))
        '
        'lblSpuGrpTr
        '
        resources.ApplyResources(Me.lblSpuGrpTr, "lblSpuGrpTr")
        Me.ErrorProvider1.SetError(Me.lblSpuGrpTr, resources.GetString("lblSpuGrpTr.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lblSpuGrpTr, resources.GetString("lblSpuGrpTr.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblSpuGrpTr, CType(resources.GetObject("lblSpuGrpTr.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblSpuGrpTr, resources.GetString("lblSpuGrpTr.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.lblSpuGrpTr, CType(resources.GetObject("lblSpuGrpTr.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.lblSpuGrpTr, CType(resources.GetObject("lblSpuGrpTr.IconPadding"), Integer))
        Me.lblSpuGrpTr.Name = "lblSpuGrpTr"
        Me.HelpProvider1.SetShowHelp(Me.lblSpuGrpTr, CType(resources.GetObject("lblSpuGrpTr.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lblSpuGrpTr, resources.GetString("lblSpuGrpTr.ToolTip"))
        '
        'btnBackSearch
        '
        resources.ApplyResources(Me.btnBackSearch, "btnBackSearch")
        Me.ErrorProvider1.SetError(Me.btnBackSearch, resources.GetString("btnBackSearch.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnBackSearch, resources.GetString("btnBackSearch.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnBackSearch, CType(resources.GetObject("btnBackSearch.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnBackSearch, resources.GetString("btnBackSearch.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnBackSearch, CType(resources.GetObject("btnBackSearch.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnBackSearch, CType(resources.GetObject("btnBackSearch.IconPadding"), Integer))
        Me.btnBackSearch.Name = "btnBackSearch"
        Me.HelpProvider1.SetShowHelp(Me.btnBackSearch, CType(resources.GetObject("btnBackSearch.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnBackSearch, resources.GetString("btnBackSearch.ToolTip"))
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.btnUpdateTrRule)
        Me.GroupBox3.Controls.Add(Me.txtProp)
        Me.GroupBox3.Controls.Add(Me.txtRegDelay)
        Me.GroupBox3.Controls.Add(Me.pnlTransitionalForestTypeClassifiers)
        Me.GroupBox3.Controls.Add(Me.numAgeAfter)
        Me.GroupBox3.Controls.Add(Me.lblProportion)
        Me.GroupBox3.Controls.Add(Me.lblRegenDelay)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.btnAddTRRule)
        Me.GroupBox3.Controls.Add(Me.lblTRDescription)
        Me.ErrorProvider1.SetError(Me.GroupBox3, resources.GetString("GroupBox3.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox3, resources.GetString("GroupBox3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox3, CType(resources.GetObject("GroupBox3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox3, resources.GetString("GroupBox3.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.GroupBox3, CType(resources.GetObject("GroupBox3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.GroupBox3, CType(resources.GetObject("GroupBox3.IconPadding"), Integer))
        Me.GroupBox3.Name = "GroupBox3"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox3, CType(resources.GetObject("GroupBox3.ShowHelp"), Boolean))
        Me.GroupBox3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox3, resources.GetString("GroupBox3.ToolTip"))
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.lstTROptionLookups)
        Me.ErrorProvider1.SetError(Me.GroupBox4, resources.GetString("GroupBox4.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox4, resources.GetString("GroupBox4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox4, CType(resources.GetObject("GroupBox4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox4, resources.GetString("GroupBox4.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.GroupBox4, CType(resources.GetObject("GroupBox4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.GroupBox4, CType(resources.GetObject("GroupBox4.IconPadding"), Integer))
        Me.GroupBox4.Name = "GroupBox4"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox4, CType(resources.GetObject("GroupBox4.ShowHelp"), Boolean))
        Me.GroupBox4.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox4, resources.GetString("GroupBox4.ToolTip"))
        '
        'lstTROptionLookups
        '
        resources.ApplyResources(Me.lstTROptionLookups, "lstTROptionLookups")
        Me.lstTROptionLookups.BackColor = System.Drawing.SystemColors.Window
        Me.lstTROptionLookups.ContextMenu = Me.ContextMenu1
        Me.ErrorProvider1.SetError(Me.lstTROptionLookups, resources.GetString("lstTROptionLookups.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstTROptionLookups, resources.GetString("lstTROptionLookups.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstTROptionLookups, CType(resources.GetObject("lstTROptionLookups.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstTROptionLookups, resources.GetString("lstTROptionLookups.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.lstTROptionLookups, CType(resources.GetObject("lstTROptionLookups.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.lstTROptionLookups, CType(resources.GetObject("lstTROptionLookups.IconPadding"), Integer))
        Me.lstTROptionLookups.Name = "lstTROptionLookups"
        Me.HelpProvider1.SetShowHelp(Me.lstTROptionLookups, CType(resources.GetObject("lstTROptionLookups.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lstTROptionLookups, resources.GetString("lstTROptionLookups.ToolTip"))
        '
        'btnUpdateTrRule
        '
        resources.ApplyResources(Me.btnUpdateTrRule, "btnUpdateTrRule")
        Me.ErrorProvider1.SetError(Me.btnUpdateTrRule, resources.GetString("btnUpdateTrRule.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnUpdateTrRule, resources.GetString("btnUpdateTrRule.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnUpdateTrRule, CType(resources.GetObject("btnUpdateTrRule.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnUpdateTrRule, resources.GetString("btnUpdateTrRule.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnUpdateTrRule, CType(resources.GetObject("btnUpdateTrRule.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnUpdateTrRule, CType(resources.GetObject("btnUpdateTrRule.IconPadding"), Integer))
        Me.btnUpdateTrRule.Name = "btnUpdateTrRule"
        Me.HelpProvider1.SetShowHelp(Me.btnUpdateTrRule, CType(resources.GetObject("btnUpdateTrRule.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnUpdateTrRule, resources.GetString("btnUpdateTrRule.ToolTip"))
        '
        'txtProp
        '
        resources.ApplyResources(Me.txtProp, "txtProp")
        Me.txtProp.BackColor = System.Drawing.SystemColors.Window
        Me.ErrorProvider1.SetError(Me.txtProp, resources.GetString("txtProp.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtProp, resources.GetString("txtProp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtProp, CType(resources.GetObject("txtProp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtProp, resources.GetString("txtProp.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.txtProp, CType(resources.GetObject("txtProp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtProp, CType(resources.GetObject("txtProp.IconPadding"), Integer))
        Me.txtProp.Name = "txtProp"
        Me.HelpProvider1.SetShowHelp(Me.txtProp, CType(resources.GetObject("txtProp.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.txtProp, resources.GetString("txtProp.ToolTip"))
        '
        'txtRegDelay
        '
        resources.ApplyResources(Me.txtRegDelay, "txtRegDelay")
        Me.txtRegDelay.BackColor = System.Drawing.SystemColors.Window
        Me.ErrorProvider1.SetError(Me.txtRegDelay, resources.GetString("txtRegDelay.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtRegDelay, resources.GetString("txtRegDelay.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtRegDelay, CType(resources.GetObject("txtRegDelay.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtRegDelay, resources.GetString("txtRegDelay.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.txtRegDelay, CType(resources.GetObject("txtRegDelay.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtRegDelay, CType(resources.GetObject("txtRegDelay.IconPadding"), Integer))
        Me.txtRegDelay.Name = "txtRegDelay"
        Me.HelpProvider1.SetShowHelp(Me.txtRegDelay, CType(resources.GetObject("txtRegDelay.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.txtRegDelay, resources.GetString("txtRegDelay.ToolTip"))
        '
        'pnlTransitionalForestTypeClassifiers
        '
        resources.ApplyResources(Me.pnlTransitionalForestTypeClassifiers, "pnlTransitionalForestTypeClassifiers")
        Me.pnlTransitionalForestTypeClassifiers.BackColor = System.Drawing.SystemColors.Desktop
        Me.ErrorProvider1.SetError(Me.pnlTransitionalForestTypeClassifiers, resources.GetString("pnlTransitionalForestTypeClassifiers.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.pnlTransitionalForestTypeClassifiers, resources.GetString("pnlTransitionalForestTypeClassifiers.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.pnlTransitionalForestTypeClassifiers, CType(resources.GetObject("pnlTransitionalForestTypeClassifiers.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.pnlTransitionalForestTypeClassifiers, resources.GetString("pnlTransitionalForestTypeClassifiers.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.pnlTransitionalForestTypeClassifiers, CType(resources.GetObject("pnlTransitionalForestTypeClassifiers.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.pnlTransitionalForestTypeClassifiers, CType(resources.GetObject("pnlTransitionalForestTypeClassifiers.IconPadding"), Integer))
        Me.pnlTransitionalForestTypeClassifiers.Name = "pnlTransitionalForestTypeClassifiers"
        Me.HelpProvider1.SetShowHelp(Me.pnlTransitionalForestTypeClassifiers, CType(resources.GetObject("pnlTransitionalForestTypeClassifiers.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.pnlTransitionalForestTypeClassifiers, resources.GetString("pnlTransitionalForestTypeClassifiers.ToolTip"))
        '
        'numAgeAfter
        '
        resources.ApplyResources(Me.numAgeAfter, "numAgeAfter")
        Me.numAgeAfter.BackColor = System.Drawing.SystemColors.Window
        Me.ErrorProvider1.SetError(Me.numAgeAfter, resources.GetString("numAgeAfter.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.numAgeAfter, resources.GetString("numAgeAfter.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.numAgeAfter, CType(resources.GetObject("numAgeAfter.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.numAgeAfter, resources.GetString("numAgeAfter.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.numAgeAfter, CType(resources.GetObject("numAgeAfter.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.numAgeAfter, CType(resources.GetObject("numAgeAfter.IconPadding"), Integer))
        Me.numAgeAfter.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numAgeAfter.Name = "numAgeAfter"
        Me.HelpProvider1.SetShowHelp(Me.numAgeAfter, CType(resources.GetObject("numAgeAfter.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.numAgeAfter, resources.GetString("numAgeAfter.ToolTip"))
        Me.numAgeAfter.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'lblProportion
        '
        resources.ApplyResources(Me.lblProportion, "lblProportion")
        Me.ErrorProvider1.SetError(Me.lblProportion, resources.GetString("lblProportion.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lblProportion, resources.GetString("lblProportion.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblProportion, CType(resources.GetObject("lblProportion.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblProportion, resources.GetString("lblProportion.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.lblProportion, CType(resources.GetObject("lblProportion.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.lblProportion, CType(resources.GetObject("lblProportion.IconPadding"), Integer))
        Me.lblProportion.Name = "lblProportion"
        Me.HelpProvider1.SetShowHelp(Me.lblProportion, CType(resources.GetObject("lblProportion.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lblProportion, resources.GetString("lblProportion.ToolTip"))
        '
        'lblRegenDelay
        '
        resources.ApplyResources(Me.lblRegenDelay, "lblRegenDelay")
        Me.ErrorProvider1.SetError(Me.lblRegenDelay, resources.GetString("lblRegenDelay.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lblRegenDelay, resources.GetString("lblRegenDelay.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblRegenDelay, CType(resources.GetObject("lblRegenDelay.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblRegenDelay, resources.GetString("lblRegenDelay.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.lblRegenDelay, CType(resources.GetObject("lblRegenDelay.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.lblRegenDelay, CType(resources.GetObject("lblRegenDelay.IconPadding"), Integer))
        Me.lblRegenDelay.Name = "lblRegenDelay"
        Me.HelpProvider1.SetShowHelp(Me.lblRegenDelay, CType(resources.GetObject("lblRegenDelay.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lblRegenDelay, resources.GetString("lblRegenDelay.ToolTip"))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.ErrorProvider1.SetError(Me.Label15, resources.GetString("Label15.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label15, resources.GetString("Label15.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label15, CType(resources.GetObject("Label15.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label15, resources.GetString("Label15.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.Label15, CType(resources.GetObject("Label15.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.Label15, CType(resources.GetObject("Label15.IconPadding"), Integer))
        Me.Label15.Name = "Label15"
        Me.HelpProvider1.SetShowHelp(Me.Label15, CType(resources.GetObject("Label15.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.Label15, resources.GetString("Label15.ToolTip"))
        '
        'btnAddTRRule
        '
        resources.ApplyResources(Me.btnAddTRRule, "btnAddTRRule")
        Me.ErrorProvider1.SetError(Me.btnAddTRRule, resources.GetString("btnAddTRRule.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddTRRule, resources.GetString("btnAddTRRule.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddTRRule, CType(resources.GetObject("btnAddTRRule.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAddTRRule, resources.GetString("btnAddTRRule.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.btnAddTRRule, CType(resources.GetObject("btnAddTRRule.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnAddTRRule, CType(resources.GetObject("btnAddTRRule.IconPadding"), Integer))
        Me.btnAddTRRule.Name = "btnAddTRRule"
        Me.HelpProvider1.SetShowHelp(Me.btnAddTRRule, CType(resources.GetObject("btnAddTRRule.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnAddTRRule, resources.GetString("btnAddTRRule.ToolTip"))
        '
        'lblTRDescription
        '
        resources.ApplyResources(Me.lblTRDescription, "lblTRDescription")
        Me.ErrorProvider1.SetError(Me.lblTRDescription, resources.GetString("lblTRDescription.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lblTRDescription, resources.GetString("lblTRDescription.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblTRDescription, CType(resources.GetObject("lblTRDescription.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblTRDescription, resources.GetString("lblTRDescription.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me.lblTRDescription, CType(resources.GetObject("lblTRDescription.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.lblTRDescription, CType(resources.GetObject("lblTRDescription.IconPadding"), Integer))
        Me.lblTRDescription.Name = "lblTRDescription"
        Me.HelpProvider1.SetShowHelp(Me.lblTRDescription, CType(resources.GetObject("lblTRDescription.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lblTRDescription, resources.GetString("lblTRDescription.ToolTip"))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'ucTREditor
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnBackSearch)
        Me.Controls.Add(Me.lblSpuGrpTr)
        Me.Controls.Add(Me.grpSource)
        Me.ErrorProvider1.SetError(Me, resources.GetString("$this.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.ErrorProvider1.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
        Me.Name = "ucTREditor"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.grpSource.ResumeLayout(False)
        CType(Me.dgTrOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.numAgeAfter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
