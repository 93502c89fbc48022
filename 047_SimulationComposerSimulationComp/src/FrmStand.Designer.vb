<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmStand
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents errStd As System.Windows.Forms.ErrorProvider

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStand))
        Me.errStd = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lstStds = New System.Windows.Forms.ListBox
        Me.ContainerControl1 = New System.Windows.Forms.ContainerControl
        Me.ContainerControl2 = New System.Windows.Forms.ContainerControl
        Me.GroupBoxStandInitializationAssumption = New System.Windows.Forms.GroupBox
        Me.cbStandInitNonForestAssumption = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.ButtonSave = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.cbStandInitGCAssumption = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.cbStandInitDistAssumption = New System.Windows.Forms.ComboBox
        Me.cbGrowthMultiplier = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.cbDm = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtAuthor = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cbDom = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.cbBioTurnover = New System.Windows.Forms.ComboBox
        Me.cbBioConv = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cbGrowth = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbClimate = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtDes = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.ContainerControl3 = New System.Windows.Forms.ContainerControl
        Me.ButtonDelete = New System.Windows.Forms.Button
        Me.ButtonAddNew = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.tipStd = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.errStd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContainerControl1.SuspendLayout()
        Me.ContainerControl2.SuspendLayout()
        Me.GroupBoxStandInitializationAssumption.SuspendLayout()
        Me.ContainerControl3.SuspendLayout()
        Me.SuspendLayout()
        '
        'errStd
        '
        Me.errStd.ContainerControl = Me
        resources.ApplyResources(Me.errStd, "errStd")
        '
        'lstStds
        '
        resources.ApplyResources(Me.lstStds, "lstStds")
        Me.errStd.SetError(Me.lstStds, resources.GetString("lstStds.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstStds, resources.GetString("lstStds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstStds, CType(resources.GetObject("lstStds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstStds, resources.GetString("lstStds.HelpString"))
        Me.errStd.SetIconAlignment(Me.lstStds, CType(resources.GetObject("lstStds.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.lstStds, CType(resources.GetObject("lstStds.IconPadding"), Integer))
        Me.lstStds.Name = "lstStds"
        Me.HelpProvider1.SetShowHelp(Me.lstStds, CType(resources.GetObject("lstStds.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.lstStds, resources.GetString("lstStds.ToolTip"))
        '
        'ContainerControl1
        '
        resources.ApplyResources(Me.ContainerControl1, "ContainerControl1")
        Me.ContainerControl1.Controls.Add(Me.ContainerControl2)
        Me.errStd.SetError(Me.ContainerControl1, resources.GetString("ContainerControl1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ContainerControl1, resources.GetString("ContainerControl1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ContainerControl1, resources.GetString("ContainerControl1.HelpString"))
        Me.errStd.SetIconAlignment(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.IconPadding"), Integer))
        Me.ContainerControl1.Name = "ContainerControl1"
        Me.HelpProvider1.SetShowHelp(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.ContainerControl1, resources.GetString("ContainerControl1.ToolTip"))
        '
        'ContainerControl2
        '
        resources.ApplyResources(Me.ContainerControl2, "ContainerControl2")
        Me.ContainerControl2.Controls.Add(Me.GroupBoxStandInitializationAssumption)
        Me.ContainerControl2.Controls.Add(Me.ContainerControl3)
        Me.errStd.SetError(Me.ContainerControl2, resources.GetString("ContainerControl2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ContainerControl2, resources.GetString("ContainerControl2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ContainerControl2, resources.GetString("ContainerControl2.HelpString"))
        Me.errStd.SetIconAlignment(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.IconPadding"), Integer))
        Me.ContainerControl2.Name = "ContainerControl2"
        Me.HelpProvider1.SetShowHelp(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.ContainerControl2, resources.GetString("ContainerControl2.ToolTip"))
        '
        'GroupBoxStandInitializationAssumption
        '
        resources.ApplyResources(Me.GroupBoxStandInitializationAssumption, "GroupBoxStandInitializationAssumption")
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.cbStandInitNonForestAssumption)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.Label20)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.ButtonSave)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.Label18)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.cbStandInitGCAssumption)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.Label19)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.cbStandInitDistAssumption)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.cbGrowthMultiplier)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.Label17)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.cbDm)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.Label13)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.txtAuthor)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.Label5)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.cbDom)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.Label11)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.cbBioTurnover)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.cbBioConv)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.Label9)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.cbGrowth)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.Label8)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.cbClimate)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.Label7)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.GroupBox1)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.txtDes)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.Label4)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.txtName)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.Label3)
        Me.GroupBoxStandInitializationAssumption.Controls.Add(Me.Label10)
        Me.errStd.SetError(Me.GroupBoxStandInitializationAssumption, resources.GetString("GroupBoxStandInitializationAssumption.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBoxStandInitializationAssumption, resources.GetString("GroupBoxStandInitializationAssumption.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBoxStandInitializationAssumption, CType(resources.GetObject("GroupBoxStandInitializationAssumption.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBoxStandInitializationAssumption, resources.GetString("GroupBoxStandInitializationAssumption.HelpString"))
        Me.errStd.SetIconAlignment(Me.GroupBoxStandInitializationAssumption, CType(resources.GetObject("GroupBoxStandInitializationAssumption.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.GroupBoxStandInitializationAssumption, CType(resources.GetObject("GroupBoxStandInitializationAssumption.IconPadding"), Integer))
        Me.GroupBoxStandInitializationAssumption.Name = "GroupBoxStandInitializationAssumption"
        Me.HelpProvider1.SetShowHelp(Me.GroupBoxStandInitializationAssumption, CType(resources.GetObject("GroupBoxStandInitializationAssumption.ShowHelp"), Boolean))
        Me.GroupBoxStandInitializationAssumption.TabStop = False
        Me.tipStd.SetToolTip(Me.GroupBoxStandInitializationAssumption, resources.GetString("GroupBoxStandInitializationAssumption.ToolTip"))
        '
        'cbStandInitNonForestAssumption
        '
        resources.ApplyResources(Me.cbStandInitNonForestAssumption, "cbStandInitNonForestAssumption")
        Me.cbStandInitNonForestAssumption.BackColor = System.Drawing.SystemColors.Window
        Me.cbStandInitNonForestAssumption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errStd.SetError(Me.cbStandInitNonForestAssumption, resources.GetString("cbStandInitNonForestAssumption.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbStandInitNonForestAssumption, resources.GetString("cbStandInitNonForestAssumption.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbStandInitNonForestAssumption, CType(resources.GetObject("cbStandInitNonForestAssumption.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbStandInitNonForestAssumption, resources.GetString("cbStandInitNonForestAssumption.HelpString"))
        Me.errStd.SetIconAlignment(Me.cbStandInitNonForestAssumption, CType(resources.GetObject("cbStandInitNonForestAssumption.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.cbStandInitNonForestAssumption, CType(resources.GetObject("cbStandInitNonForestAssumption.IconPadding"), Integer))
        Me.cbStandInitNonForestAssumption.Name = "cbStandInitNonForestAssumption"
        Me.HelpProvider1.SetShowHelp(Me.cbStandInitNonForestAssumption, CType(resources.GetObject("cbStandInitNonForestAssumption.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.cbStandInitNonForestAssumption, resources.GetString("cbStandInitNonForestAssumption.ToolTip"))
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.errStd.SetError(Me.Label20, resources.GetString("Label20.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label20, resources.GetString("Label20.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label20, CType(resources.GetObject("Label20.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label20, resources.GetString("Label20.HelpString"))
        Me.errStd.SetIconAlignment(Me.Label20, CType(resources.GetObject("Label20.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label20, CType(resources.GetObject("Label20.IconPadding"), Integer))
        Me.Label20.Name = "Label20"
        Me.HelpProvider1.SetShowHelp(Me.Label20, CType(resources.GetObject("Label20.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.Label20, resources.GetString("Label20.ToolTip"))
        '
        'ButtonSave
        '
        resources.ApplyResources(Me.ButtonSave, "ButtonSave")
        Me.errStd.SetError(Me.ButtonSave, resources.GetString("ButtonSave.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ButtonSave, resources.GetString("ButtonSave.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ButtonSave, CType(resources.GetObject("ButtonSave.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ButtonSave, resources.GetString("ButtonSave.HelpString"))
        Me.errStd.SetIconAlignment(Me.ButtonSave, CType(resources.GetObject("ButtonSave.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.ButtonSave, CType(resources.GetObject("ButtonSave.IconPadding"), Integer))
        Me.ButtonSave.Name = "ButtonSave"
        Me.HelpProvider1.SetShowHelp(Me.ButtonSave, CType(resources.GetObject("ButtonSave.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.ButtonSave, resources.GetString("ButtonSave.ToolTip"))
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.errStd.SetError(Me.Label18, resources.GetString("Label18.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label18, resources.GetString("Label18.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label18, CType(resources.GetObject("Label18.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label18, resources.GetString("Label18.HelpString"))
        Me.errStd.SetIconAlignment(Me.Label18, CType(resources.GetObject("Label18.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label18, CType(resources.GetObject("Label18.IconPadding"), Integer))
        Me.Label18.Name = "Label18"
        Me.HelpProvider1.SetShowHelp(Me.Label18, CType(resources.GetObject("Label18.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.Label18, resources.GetString("Label18.ToolTip"))
        '
        'cbStandInitGCAssumption
        '
        resources.ApplyResources(Me.cbStandInitGCAssumption, "cbStandInitGCAssumption")
        Me.cbStandInitGCAssumption.BackColor = System.Drawing.SystemColors.Window
        Me.cbStandInitGCAssumption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errStd.SetError(Me.cbStandInitGCAssumption, resources.GetString("cbStandInitGCAssumption.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbStandInitGCAssumption, resources.GetString("cbStandInitGCAssumption.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbStandInitGCAssumption, CType(resources.GetObject("cbStandInitGCAssumption.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbStandInitGCAssumption, resources.GetString("cbStandInitGCAssumption.HelpString"))
        Me.errStd.SetIconAlignment(Me.cbStandInitGCAssumption, CType(resources.GetObject("cbStandInitGCAssumption.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.cbStandInitGCAssumption, CType(resources.GetObject("cbStandInitGCAssumption.IconPadding"), Integer))
        Me.cbStandInitGCAssumption.Name = "cbStandInitGCAssumption"
        Me.HelpProvider1.SetShowHelp(Me.cbStandInitGCAssumption, CType(resources.GetObject("cbStandInitGCAssumption.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.cbStandInitGCAssumption, resources.GetString("cbStandInitGCAssumption.ToolTip"))
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.errStd.SetError(Me.Label19, resources.GetString("Label19.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label19, resources.GetString("Label19.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label19, CType(resources.GetObject("Label19.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label19, resources.GetString("Label19.HelpString"))
        Me.errStd.SetIconAlignment(Me.Label19, CType(resources.GetObject("Label19.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label19, CType(resources.GetObject("Label19.IconPadding"), Integer))
        Me.Label19.Name = "Label19"
        Me.HelpProvider1.SetShowHelp(Me.Label19, CType(resources.GetObject("Label19.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.Label19, resources.GetString("Label19.ToolTip"))
        '
        'cbStandInitDistAssumption
        '
        resources.ApplyResources(Me.cbStandInitDistAssumption, "cbStandInitDistAssumption")
        Me.cbStandInitDistAssumption.BackColor = System.Drawing.SystemColors.Window
        Me.cbStandInitDistAssumption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errStd.SetError(Me.cbStandInitDistAssumption, resources.GetString("cbStandInitDistAssumption.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbStandInitDistAssumption, resources.GetString("cbStandInitDistAssumption.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbStandInitDistAssumption, CType(resources.GetObject("cbStandInitDistAssumption.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbStandInitDistAssumption, resources.GetString("cbStandInitDistAssumption.HelpString"))
        Me.errStd.SetIconAlignment(Me.cbStandInitDistAssumption, CType(resources.GetObject("cbStandInitDistAssumption.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.cbStandInitDistAssumption, CType(resources.GetObject("cbStandInitDistAssumption.IconPadding"), Integer))
        Me.cbStandInitDistAssumption.Name = "cbStandInitDistAssumption"
        Me.HelpProvider1.SetShowHelp(Me.cbStandInitDistAssumption, CType(resources.GetObject("cbStandInitDistAssumption.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.cbStandInitDistAssumption, resources.GetString("cbStandInitDistAssumption.ToolTip"))
        '
        'cbGrowthMultiplier
        '
        resources.ApplyResources(Me.cbGrowthMultiplier, "cbGrowthMultiplier")
        Me.cbGrowthMultiplier.BackColor = System.Drawing.SystemColors.Window
        Me.cbGrowthMultiplier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errStd.SetError(Me.cbGrowthMultiplier, resources.GetString("cbGrowthMultiplier.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbGrowthMultiplier, resources.GetString("cbGrowthMultiplier.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbGrowthMultiplier, CType(resources.GetObject("cbGrowthMultiplier.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbGrowthMultiplier, resources.GetString("cbGrowthMultiplier.HelpString"))
        Me.errStd.SetIconAlignment(Me.cbGrowthMultiplier, CType(resources.GetObject("cbGrowthMultiplier.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.cbGrowthMultiplier, CType(resources.GetObject("cbGrowthMultiplier.IconPadding"), Integer))
        Me.cbGrowthMultiplier.Name = "cbGrowthMultiplier"
        Me.HelpProvider1.SetShowHelp(Me.cbGrowthMultiplier, CType(resources.GetObject("cbGrowthMultiplier.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.cbGrowthMultiplier, resources.GetString("cbGrowthMultiplier.ToolTip"))
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.errStd.SetError(Me.Label17, resources.GetString("Label17.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label17, resources.GetString("Label17.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label17, CType(resources.GetObject("Label17.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label17, resources.GetString("Label17.HelpString"))
        Me.errStd.SetIconAlignment(Me.Label17, CType(resources.GetObject("Label17.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label17, CType(resources.GetObject("Label17.IconPadding"), Integer))
        Me.Label17.Name = "Label17"
        Me.HelpProvider1.SetShowHelp(Me.Label17, CType(resources.GetObject("Label17.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.Label17, resources.GetString("Label17.ToolTip"))
        '
        'cbDm
        '
        resources.ApplyResources(Me.cbDm, "cbDm")
        Me.cbDm.BackColor = System.Drawing.SystemColors.Window
        Me.cbDm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errStd.SetError(Me.cbDm, resources.GetString("cbDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbDm, resources.GetString("cbDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbDm, CType(resources.GetObject("cbDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbDm, resources.GetString("cbDm.HelpString"))
        Me.errStd.SetIconAlignment(Me.cbDm, CType(resources.GetObject("cbDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.cbDm, CType(resources.GetObject("cbDm.IconPadding"), Integer))
        Me.cbDm.Name = "cbDm"
        Me.HelpProvider1.SetShowHelp(Me.cbDm, CType(resources.GetObject("cbDm.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.cbDm, resources.GetString("cbDm.ToolTip"))
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.errStd.SetError(Me.Label13, resources.GetString("Label13.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label13, resources.GetString("Label13.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label13, CType(resources.GetObject("Label13.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label13, resources.GetString("Label13.HelpString"))
        Me.errStd.SetIconAlignment(Me.Label13, CType(resources.GetObject("Label13.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label13, CType(resources.GetObject("Label13.IconPadding"), Integer))
        Me.Label13.Name = "Label13"
        Me.HelpProvider1.SetShowHelp(Me.Label13, CType(resources.GetObject("Label13.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.Label13, resources.GetString("Label13.ToolTip"))
        '
        'txtAuthor
        '
        resources.ApplyResources(Me.txtAuthor, "txtAuthor")
        Me.txtAuthor.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.txtAuthor, resources.GetString("txtAuthor.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtAuthor, resources.GetString("txtAuthor.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtAuthor, CType(resources.GetObject("txtAuthor.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtAuthor, resources.GetString("txtAuthor.HelpString"))
        Me.errStd.SetIconAlignment(Me.txtAuthor, CType(resources.GetObject("txtAuthor.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.txtAuthor, CType(resources.GetObject("txtAuthor.IconPadding"), Integer))
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtAuthor, CType(resources.GetObject("txtAuthor.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.txtAuthor, resources.GetString("txtAuthor.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.errStd.SetError(Me.Label5, resources.GetString("Label5.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label5, resources.GetString("Label5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label5, CType(resources.GetObject("Label5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label5, resources.GetString("Label5.HelpString"))
        Me.errStd.SetIconAlignment(Me.Label5, CType(resources.GetObject("Label5.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label5, CType(resources.GetObject("Label5.IconPadding"), Integer))
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'cbDom
        '
        resources.ApplyResources(Me.cbDom, "cbDom")
        Me.cbDom.BackColor = System.Drawing.SystemColors.Window
        Me.cbDom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errStd.SetError(Me.cbDom, resources.GetString("cbDom.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbDom, resources.GetString("cbDom.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbDom, CType(resources.GetObject("cbDom.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbDom, resources.GetString("cbDom.HelpString"))
        Me.errStd.SetIconAlignment(Me.cbDom, CType(resources.GetObject("cbDom.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.cbDom, CType(resources.GetObject("cbDom.IconPadding"), Integer))
        Me.cbDom.Name = "cbDom"
        Me.HelpProvider1.SetShowHelp(Me.cbDom, CType(resources.GetObject("cbDom.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.cbDom, resources.GetString("cbDom.ToolTip"))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.errStd.SetError(Me.Label11, resources.GetString("Label11.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label11, resources.GetString("Label11.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label11, CType(resources.GetObject("Label11.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label11, resources.GetString("Label11.HelpString"))
        Me.errStd.SetIconAlignment(Me.Label11, CType(resources.GetObject("Label11.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label11, CType(resources.GetObject("Label11.IconPadding"), Integer))
        Me.Label11.Name = "Label11"
        Me.HelpProvider1.SetShowHelp(Me.Label11, CType(resources.GetObject("Label11.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.Label11, resources.GetString("Label11.ToolTip"))
        '
        'cbBioTurnover
        '
        resources.ApplyResources(Me.cbBioTurnover, "cbBioTurnover")
        Me.cbBioTurnover.BackColor = System.Drawing.SystemColors.Window
        Me.cbBioTurnover.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errStd.SetError(Me.cbBioTurnover, resources.GetString("cbBioTurnover.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbBioTurnover, resources.GetString("cbBioTurnover.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbBioTurnover, CType(resources.GetObject("cbBioTurnover.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbBioTurnover, resources.GetString("cbBioTurnover.HelpString"))
        Me.errStd.SetIconAlignment(Me.cbBioTurnover, CType(resources.GetObject("cbBioTurnover.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.cbBioTurnover, CType(resources.GetObject("cbBioTurnover.IconPadding"), Integer))
        Me.cbBioTurnover.Name = "cbBioTurnover"
        Me.HelpProvider1.SetShowHelp(Me.cbBioTurnover, CType(resources.GetObject("cbBioTurnover.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.cbBioTurnover, resources.GetString("cbBioTurnover.ToolTip"))
        '
        'cbBioConv
        '
        resources.ApplyResources(Me.cbBioConv, "cbBioConv")
        Me.cbBioConv.BackColor = System.Drawing.SystemColors.Window
        Me.cbBioConv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errStd.SetError(Me.cbBioConv, resources.GetString("cbBioConv.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbBioConv, resources.GetString("cbBioConv.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbBioConv, CType(resources.GetObject("cbBioConv.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbBioConv, resources.GetString("cbBioConv.HelpString"))
        Me.errStd.SetIconAlignment(Me.cbBioConv, CType(resources.GetObject("cbBioConv.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.cbBioConv, CType(resources.GetObject("cbBioConv.IconPadding"), Integer))
        Me.cbBioConv.Name = "cbBioConv"
        Me.HelpProvider1.SetShowHelp(Me.cbBioConv, CType(resources.GetObject("cbBioConv.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.cbBioConv, resources.GetString("cbBioConv.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.errStd.SetError(Me.Label9, resources.GetString("Label9.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label9, resources.GetString("Label9.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label9, CType(resources.GetObject("Label9.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label9, resources.GetString("Label9.HelpString"))
        Me.errStd.SetIconAlignment(Me.Label9, CType(resources.GetObject("Label9.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label9, CType(resources.GetObject("Label9.IconPadding"), Integer))
        Me.Label9.Name = "Label9"
        Me.HelpProvider1.SetShowHelp(Me.Label9, CType(resources.GetObject("Label9.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
        '
        'cbGrowth
        '
        resources.ApplyResources(Me.cbGrowth, "cbGrowth")
        Me.cbGrowth.BackColor = System.Drawing.SystemColors.Window
        Me.cbGrowth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errStd.SetError(Me.cbGrowth, resources.GetString("cbGrowth.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbGrowth, resources.GetString("cbGrowth.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbGrowth, CType(resources.GetObject("cbGrowth.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbGrowth, resources.GetString("cbGrowth.HelpString"))
        Me.errStd.SetIconAlignment(Me.cbGrowth, CType(resources.GetObject("cbGrowth.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.cbGrowth, CType(resources.GetObject("cbGrowth.IconPadding"), Integer))
        Me.cbGrowth.Name = "cbGrowth"
        Me.HelpProvider1.SetShowHelp(Me.cbGrowth, CType(resources.GetObject("cbGrowth.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.cbGrowth, resources.GetString("cbGrowth.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.errStd.SetError(Me.Label8, resources.GetString("Label8.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label8, resources.GetString("Label8.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label8, CType(resources.GetObject("Label8.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label8, resources.GetString("Label8.HelpString"))
        Me.errStd.SetIconAlignment(Me.Label8, CType(resources.GetObject("Label8.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label8, CType(resources.GetObject("Label8.IconPadding"), Integer))
        Me.Label8.Name = "Label8"
        Me.HelpProvider1.SetShowHelp(Me.Label8, CType(resources.GetObject("Label8.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
        '
        'cbClimate
        '
        resources.ApplyResources(Me.cbClimate, "cbClimate")
        Me.cbClimate.BackColor = System.Drawing.SystemColors.Window
        Me.cbClimate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errStd.SetError(Me.cbClimate, resources.GetString("cbClimate.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbClimate, resources.GetString("cbClimate.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbClimate, CType(resources.GetObject("cbClimate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbClimate, resources.GetString("cbClimate.HelpString"))
        Me.errStd.SetIconAlignment(Me.cbClimate, CType(resources.GetObject("cbClimate.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.cbClimate, CType(resources.GetObject("cbClimate.IconPadding"), Integer))
        Me.cbClimate.Name = "cbClimate"
        Me.HelpProvider1.SetShowHelp(Me.cbClimate, CType(resources.GetObject("cbClimate.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.cbClimate, resources.GetString("cbClimate.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.errStd.SetError(Me.Label7, resources.GetString("Label7.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label7, resources.GetString("Label7.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label7, CType(resources.GetObject("Label7.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label7, resources.GetString("Label7.HelpString"))
        Me.errStd.SetIconAlignment(Me.Label7, CType(resources.GetObject("Label7.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label7, CType(resources.GetObject("Label7.IconPadding"), Integer))
        Me.Label7.Name = "Label7"
        Me.HelpProvider1.SetShowHelp(Me.Label7, CType(resources.GetObject("Label7.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.errStd.SetError(Me.GroupBox1, resources.GetString("GroupBox1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox1, resources.GetString("GroupBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox1, CType(resources.GetObject("GroupBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox1, resources.GetString("GroupBox1.HelpString"))
        Me.errStd.SetIconAlignment(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconPadding"), Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        Me.tipStd.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'txtDes
        '
        resources.ApplyResources(Me.txtDes, "txtDes")
        Me.txtDes.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.txtDes, resources.GetString("txtDes.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtDes, resources.GetString("txtDes.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtDes, CType(resources.GetObject("txtDes.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtDes, resources.GetString("txtDes.HelpString"))
        Me.errStd.SetIconAlignment(Me.txtDes, CType(resources.GetObject("txtDes.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.txtDes, CType(resources.GetObject("txtDes.IconPadding"), Integer))
        Me.txtDes.Name = "txtDes"
        Me.HelpProvider1.SetShowHelp(Me.txtDes, CType(resources.GetObject("txtDes.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.txtDes, resources.GetString("txtDes.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.errStd.SetError(Me.Label4, resources.GetString("Label4.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label4, resources.GetString("Label4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label4, CType(resources.GetObject("Label4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label4, resources.GetString("Label4.HelpString"))
        Me.errStd.SetIconAlignment(Me.Label4, CType(resources.GetObject("Label4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label4, CType(resources.GetObject("Label4.IconPadding"), Integer))
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'txtName
        '
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.errStd.SetError(Me.txtName, resources.GetString("txtName.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtName, resources.GetString("txtName.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtName, CType(resources.GetObject("txtName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtName, resources.GetString("txtName.HelpString"))
        Me.errStd.SetIconAlignment(Me.txtName, CType(resources.GetObject("txtName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.txtName, CType(resources.GetObject("txtName.IconPadding"), Integer))
        Me.txtName.Name = "txtName"
        Me.HelpProvider1.SetShowHelp(Me.txtName, CType(resources.GetObject("txtName.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.txtName, resources.GetString("txtName.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.errStd.SetError(Me.Label3, resources.GetString("Label3.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label3, resources.GetString("Label3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label3, CType(resources.GetObject("Label3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label3, resources.GetString("Label3.HelpString"))
        Me.errStd.SetIconAlignment(Me.Label3, CType(resources.GetObject("Label3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label3, CType(resources.GetObject("Label3.IconPadding"), Integer))
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.errStd.SetError(Me.Label10, resources.GetString("Label10.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label10, resources.GetString("Label10.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label10, CType(resources.GetObject("Label10.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label10, resources.GetString("Label10.HelpString"))
        Me.errStd.SetIconAlignment(Me.Label10, CType(resources.GetObject("Label10.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label10, CType(resources.GetObject("Label10.IconPadding"), Integer))
        Me.Label10.Name = "Label10"
        Me.HelpProvider1.SetShowHelp(Me.Label10, CType(resources.GetObject("Label10.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
        '
        'ContainerControl3
        '
        resources.ApplyResources(Me.ContainerControl3, "ContainerControl3")
        Me.ContainerControl3.Controls.Add(Me.ButtonDelete)
        Me.ContainerControl3.Controls.Add(Me.ButtonAddNew)
        Me.ContainerControl3.Controls.Add(Me.lstStds)
        Me.ContainerControl3.Controls.Add(Me.Label1)
        Me.errStd.SetError(Me.ContainerControl3, resources.GetString("ContainerControl3.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ContainerControl3, resources.GetString("ContainerControl3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ContainerControl3, CType(resources.GetObject("ContainerControl3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ContainerControl3, resources.GetString("ContainerControl3.HelpString"))
        Me.errStd.SetIconAlignment(Me.ContainerControl3, CType(resources.GetObject("ContainerControl3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.ContainerControl3, CType(resources.GetObject("ContainerControl3.IconPadding"), Integer))
        Me.ContainerControl3.Name = "ContainerControl3"
        Me.HelpProvider1.SetShowHelp(Me.ContainerControl3, CType(resources.GetObject("ContainerControl3.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.ContainerControl3, resources.GetString("ContainerControl3.ToolTip"))
        '
        'ButtonDelete
        '
        resources.ApplyResources(Me.ButtonDelete, "ButtonDelete")
        Me.errStd.SetError(Me.ButtonDelete, resources.GetString("ButtonDelete.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ButtonDelete, resources.GetString("ButtonDelete.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ButtonDelete, CType(resources.GetObject("ButtonDelete.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ButtonDelete, resources.GetString("ButtonDelete.HelpString"))
        Me.errStd.SetIconAlignment(Me.ButtonDelete, CType(resources.GetObject("ButtonDelete.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.ButtonDelete, CType(resources.GetObject("ButtonDelete.IconPadding"), Integer))
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.HelpProvider1.SetShowHelp(Me.ButtonDelete, CType(resources.GetObject("ButtonDelete.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.ButtonDelete, resources.GetString("ButtonDelete.ToolTip"))
        '
        'ButtonAddNew
        '
        resources.ApplyResources(Me.ButtonAddNew, "ButtonAddNew")
        Me.errStd.SetError(Me.ButtonAddNew, resources.GetString("ButtonAddNew.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ButtonAddNew, resources.GetString("ButtonAddNew.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ButtonAddNew, CType(resources.GetObject("ButtonAddNew.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ButtonAddNew, resources.GetString("ButtonAddNew.HelpString"))
        Me.errStd.SetIconAlignment(Me.ButtonAddNew, CType(resources.GetObject("ButtonAddNew.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.ButtonAddNew, CType(resources.GetObject("ButtonAddNew.IconPadding"), Integer))
        Me.ButtonAddNew.Name = "ButtonAddNew"
        Me.HelpProvider1.SetShowHelp(Me.ButtonAddNew, CType(resources.GetObject("ButtonAddNew.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.ButtonAddNew, resources.GetString("ButtonAddNew.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.errStd.SetError(Me.Label1, resources.GetString("Label1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, resources.GetString("Label1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label1, resources.GetString("Label1.HelpString"))
        Me.errStd.SetIconAlignment(Me.Label1, CType(resources.GetObject("Label1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me.Label1, CType(resources.GetObject("Label1.IconPadding"), Integer))
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'tipStd
        '
        Me.tipStd.ShowAlways = True
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'FrmStand
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.ContainerControl1)
        Me.errStd.SetError(Me, resources.GetString("$this.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.errStd.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errStd.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
        Me.Name = "FrmStand"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.tipStd.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.errStd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContainerControl1.ResumeLayout(False)
        Me.ContainerControl2.ResumeLayout(False)
        Me.GroupBoxStandInitializationAssumption.ResumeLayout(False)
        Me.GroupBoxStandInitializationAssumption.PerformLayout()
        Me.ContainerControl3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tipStd As System.Windows.Forms.ToolTip
    Friend WithEvents ContainerControl1 As System.Windows.Forms.ContainerControl
    Friend WithEvents ContainerControl2 As System.Windows.Forms.ContainerControl
    Friend WithEvents ContainerControl3 As System.Windows.Forms.ContainerControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstStds As System.Windows.Forms.ListBox
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents cbStandInitNonForestAssumption As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cbStandInitGCAssumption As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cbStandInitDistAssumption As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cbGrowthMultiplier As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cbDm As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtAuthor As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbDom As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbBioTurnover As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbBioConv As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbGrowth As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbClimate As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDes As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonAddNew As System.Windows.Forms.Button
    Friend WithEvents GroupBoxStandInitializationAssumption As System.Windows.Forms.GroupBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

End Class
