Option Strict Off
Option Explicit On 
Partial Public Class FrmDMComposer
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDMComposer))
        Me.ContainerControl1 = New System.Windows.Forms.ContainerControl
        Me.tbCtrl = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnAddDm = New System.Windows.Forms.Button
        Me.btnCopyDm = New System.Windows.Forms.Button
        Me.btnEditDm = New System.Windows.Forms.Button
        Me.btnDelDm = New System.Windows.Forms.Button
        Me.btnSaveDm = New System.Windows.Forms.Button
        Me.chkSpuGrp = New System.Windows.Forms.CheckBox
        Me.btnAddAva = New System.Windows.Forms.Button
        Me.btnRemoveApp = New System.Windows.Forms.Button
        Me.lstAvaDm = New System.Windows.Forms.ListBox
        Me.lstAppDm = New System.Windows.Forms.ListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cbDmSpuGrp = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtDmDesc = New System.Windows.Forms.TextBox
        Me.txtDmName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnLaunchDm = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.cbSpuGrpDist = New System.Windows.Forms.ComboBox
        Me.cbDistMatrix = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.cbSpuGrp = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtSpuGrpDmDesc = New System.Windows.Forms.TextBox
        Me.txtSpuGrpDmName = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.lstSpuGrpDm = New System.Windows.Forms.ListBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnCancelSpuGrpDm = New System.Windows.Forms.Button
        Me.btnAddGrpDm = New System.Windows.Forms.Button
        Me.btnCopyGrpDm = New System.Windows.Forms.Button
        Me.btnEditGrpDm = New System.Windows.Forms.Button
        Me.btnDelGrpDm = New System.Windows.Forms.Button
        Me.btnSaveGrpDm = New System.Windows.Forms.Button
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.ContainerControl2 = New System.Windows.Forms.ContainerControl
        Me.grpDist = New System.Windows.Forms.GroupBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.cbTrvDist = New System.Windows.Forms.ComboBox
        Me.rdoAll = New System.Windows.Forms.RadioButton
        Me.TrvDm = New System.Windows.Forms.TreeView
        Me.conMenu = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ContainerControl1.SuspendLayout()
        Me.tbCtrl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ContainerControl2.SuspendLayout()
        Me.grpDist.SuspendLayout()
        CType(Me.err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContainerControl1
        '
        resources.ApplyResources(Me.ContainerControl1, "ContainerControl1")
        Me.ContainerControl1.Controls.Add(Me.tbCtrl)
        Me.ContainerControl1.Controls.Add(Me.Splitter1)
        Me.ContainerControl1.Controls.Add(Me.ContainerControl2)
        Me.err.SetError(Me.ContainerControl1, resources.GetString("ContainerControl1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ContainerControl1, resources.GetString("ContainerControl1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ContainerControl1, resources.GetString("ContainerControl1.HelpString"))
        Me.err.SetIconAlignment(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.IconPadding"), Integer))
        Me.ContainerControl1.Name = "ContainerControl1"
        Me.HelpProvider1.SetShowHelp(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.ContainerControl1, resources.GetString("ContainerControl1.ToolTip"))
        '
        'tbCtrl
        '
        resources.ApplyResources(Me.tbCtrl, "tbCtrl")
        Me.tbCtrl.Controls.Add(Me.TabPage1)
        Me.tbCtrl.Controls.Add(Me.TabPage2)
        Me.err.SetError(Me.tbCtrl, resources.GetString("tbCtrl.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.tbCtrl, resources.GetString("tbCtrl.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tbCtrl, CType(resources.GetObject("tbCtrl.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tbCtrl, resources.GetString("tbCtrl.HelpString"))
        Me.err.SetIconAlignment(Me.tbCtrl, CType(resources.GetObject("tbCtrl.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.tbCtrl, CType(resources.GetObject("tbCtrl.IconPadding"), Integer))
        Me.tbCtrl.Multiline = True
        Me.tbCtrl.Name = "tbCtrl"
        Me.tbCtrl.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.tbCtrl, CType(resources.GetObject("tbCtrl.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.tbCtrl, resources.GetString("tbCtrl.ToolTip"))
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage1, resources.GetString("TabPage1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage1, CType(resources.GetObject("TabPage1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabPage1, resources.GetString("TabPage1.HelpString"))
        Me.TabPage1.Name = "TabPage1"
        Me.HelpProvider1.SetShowHelp(Me.TabPage1, CType(resources.GetObject("TabPage1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.TabPage1, resources.GetString("TabPage1.ToolTip"))
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.GroupBox5)
        Me.Panel2.Controls.Add(Me.GroupBox3)
        Me.Panel2.Controls.Add(Me.chkSpuGrp)
        Me.Panel2.Controls.Add(Me.btnAddAva)
        Me.Panel2.Controls.Add(Me.btnRemoveApp)
        Me.Panel2.Controls.Add(Me.lstAvaDm)
        Me.Panel2.Controls.Add(Me.lstAppDm)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Controls.Add(Me.cbDmSpuGrp)
        Me.err.SetError(Me.Panel2, resources.GetString("Panel2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Panel2, resources.GetString("Panel2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Panel2, CType(resources.GetObject("Panel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Panel2, resources.GetString("Panel2.HelpString"))
        Me.err.SetIconAlignment(Me.Panel2, CType(resources.GetObject("Panel2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Panel2, CType(resources.GetObject("Panel2.IconPadding"), Integer))
        Me.Panel2.Name = "Panel2"
        Me.HelpProvider1.SetShowHelp(Me.Panel2, CType(resources.GetObject("Panel2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Panel2, resources.GetString("Panel2.ToolTip"))
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.err.SetError(Me.PictureBox2, resources.GetString("PictureBox2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.PictureBox2, resources.GetString("PictureBox2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.PictureBox2, CType(resources.GetObject("PictureBox2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.PictureBox2, resources.GetString("PictureBox2.HelpString"))
        Me.err.SetIconAlignment(Me.PictureBox2, CType(resources.GetObject("PictureBox2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.PictureBox2, CType(resources.GetObject("PictureBox2.IconPadding"), Integer))
        Me.PictureBox2.Name = "PictureBox2"
        Me.HelpProvider1.SetShowHelp(Me.PictureBox2, CType(resources.GetObject("PictureBox2.ShowHelp"), Boolean))
        Me.PictureBox2.TabStop = False
        Me.tips.SetToolTip(Me.PictureBox2, resources.GetString("PictureBox2.ToolTip"))
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.err.SetError(Me.PictureBox1, resources.GetString("PictureBox1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.PictureBox1, resources.GetString("PictureBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.PictureBox1, CType(resources.GetObject("PictureBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.PictureBox1, resources.GetString("PictureBox1.HelpString"))
        Me.err.SetIconAlignment(Me.PictureBox1, CType(resources.GetObject("PictureBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.PictureBox1, CType(resources.GetObject("PictureBox1.IconPadding"), Integer))
        Me.PictureBox1.Name = "PictureBox1"
        Me.HelpProvider1.SetShowHelp(Me.PictureBox1, CType(resources.GetObject("PictureBox1.ShowHelp"), Boolean))
        Me.PictureBox1.TabStop = False
        Me.tips.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.err.SetError(Me.Label5, resources.GetString("Label5.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label5, resources.GetString("Label5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label5, CType(resources.GetObject("Label5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label5, resources.GetString("Label5.HelpString"))
        Me.err.SetIconAlignment(Me.Label5, CType(resources.GetObject("Label5.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label5, CType(resources.GetObject("Label5.IconPadding"), Integer))
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.err.SetError(Me.GroupBox5, resources.GetString("GroupBox5.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox5, resources.GetString("GroupBox5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox5, CType(resources.GetObject("GroupBox5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox5, resources.GetString("GroupBox5.HelpString"))
        Me.err.SetIconAlignment(Me.GroupBox5, CType(resources.GetObject("GroupBox5.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox5, CType(resources.GetObject("GroupBox5.IconPadding"), Integer))
        Me.GroupBox5.Name = "GroupBox5"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox5, CType(resources.GetObject("GroupBox5.ShowHelp"), Boolean))
        Me.GroupBox5.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox5, resources.GetString("GroupBox5.ToolTip"))
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.btnCancel)
        Me.GroupBox3.Controls.Add(Me.btnAddDm)
        Me.GroupBox3.Controls.Add(Me.btnCopyDm)
        Me.GroupBox3.Controls.Add(Me.btnEditDm)
        Me.GroupBox3.Controls.Add(Me.btnDelDm)
        Me.GroupBox3.Controls.Add(Me.btnSaveDm)
        Me.err.SetError(Me.GroupBox3, resources.GetString("GroupBox3.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox3, resources.GetString("GroupBox3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox3, CType(resources.GetObject("GroupBox3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox3, resources.GetString("GroupBox3.HelpString"))
        Me.err.SetIconAlignment(Me.GroupBox3, CType(resources.GetObject("GroupBox3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox3, CType(resources.GetObject("GroupBox3.IconPadding"), Integer))
        Me.GroupBox3.Name = "GroupBox3"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox3, CType(resources.GetObject("GroupBox3.ShowHelp"), Boolean))
        Me.GroupBox3.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox3, resources.GetString("GroupBox3.ToolTip"))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.err.SetError(Me.btnCancel, resources.GetString("btnCancel.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCancel, resources.GetString("btnCancel.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCancel, CType(resources.GetObject("btnCancel.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCancel, resources.GetString("btnCancel.HelpString"))
        Me.err.SetIconAlignment(Me.btnCancel, CType(resources.GetObject("btnCancel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnCancel, CType(resources.GetObject("btnCancel.IconPadding"), Integer))
        Me.btnCancel.Name = "btnCancel"
        Me.HelpProvider1.SetShowHelp(Me.btnCancel, CType(resources.GetObject("btnCancel.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        '
        'btnAddDm
        '
        resources.ApplyResources(Me.btnAddDm, "btnAddDm")
        Me.err.SetError(Me.btnAddDm, resources.GetString("btnAddDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddDm, resources.GetString("btnAddDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddDm, CType(resources.GetObject("btnAddDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAddDm, resources.GetString("btnAddDm.HelpString"))
        Me.err.SetIconAlignment(Me.btnAddDm, CType(resources.GetObject("btnAddDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnAddDm, CType(resources.GetObject("btnAddDm.IconPadding"), Integer))
        Me.btnAddDm.Name = "btnAddDm"
        Me.HelpProvider1.SetShowHelp(Me.btnAddDm, CType(resources.GetObject("btnAddDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnAddDm, resources.GetString("btnAddDm.ToolTip"))
        '
        'btnCopyDm
        '
        resources.ApplyResources(Me.btnCopyDm, "btnCopyDm")
        Me.err.SetError(Me.btnCopyDm, resources.GetString("btnCopyDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCopyDm, resources.GetString("btnCopyDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCopyDm, CType(resources.GetObject("btnCopyDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCopyDm, resources.GetString("btnCopyDm.HelpString"))
        Me.err.SetIconAlignment(Me.btnCopyDm, CType(resources.GetObject("btnCopyDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnCopyDm, CType(resources.GetObject("btnCopyDm.IconPadding"), Integer))
        Me.btnCopyDm.Name = "btnCopyDm"
        Me.HelpProvider1.SetShowHelp(Me.btnCopyDm, CType(resources.GetObject("btnCopyDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCopyDm, resources.GetString("btnCopyDm.ToolTip"))
        '
        'btnEditDm
        '
        resources.ApplyResources(Me.btnEditDm, "btnEditDm")
        Me.err.SetError(Me.btnEditDm, resources.GetString("btnEditDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEditDm, resources.GetString("btnEditDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEditDm, CType(resources.GetObject("btnEditDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEditDm, resources.GetString("btnEditDm.HelpString"))
        Me.err.SetIconAlignment(Me.btnEditDm, CType(resources.GetObject("btnEditDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnEditDm, CType(resources.GetObject("btnEditDm.IconPadding"), Integer))
        Me.btnEditDm.Name = "btnEditDm"
        Me.HelpProvider1.SetShowHelp(Me.btnEditDm, CType(resources.GetObject("btnEditDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnEditDm, resources.GetString("btnEditDm.ToolTip"))
        '
        'btnDelDm
        '
        resources.ApplyResources(Me.btnDelDm, "btnDelDm")
        Me.err.SetError(Me.btnDelDm, resources.GetString("btnDelDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelDm, resources.GetString("btnDelDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelDm, CType(resources.GetObject("btnDelDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDelDm, resources.GetString("btnDelDm.HelpString"))
        Me.err.SetIconAlignment(Me.btnDelDm, CType(resources.GetObject("btnDelDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnDelDm, CType(resources.GetObject("btnDelDm.IconPadding"), Integer))
        Me.btnDelDm.Name = "btnDelDm"
        Me.HelpProvider1.SetShowHelp(Me.btnDelDm, CType(resources.GetObject("btnDelDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnDelDm, resources.GetString("btnDelDm.ToolTip"))
        '
        'btnSaveDm
        '
        resources.ApplyResources(Me.btnSaveDm, "btnSaveDm")
        Me.err.SetError(Me.btnSaveDm, resources.GetString("btnSaveDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnSaveDm, resources.GetString("btnSaveDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSaveDm, CType(resources.GetObject("btnSaveDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSaveDm, resources.GetString("btnSaveDm.HelpString"))
        Me.err.SetIconAlignment(Me.btnSaveDm, CType(resources.GetObject("btnSaveDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnSaveDm, CType(resources.GetObject("btnSaveDm.IconPadding"), Integer))
        Me.btnSaveDm.Name = "btnSaveDm"
        Me.HelpProvider1.SetShowHelp(Me.btnSaveDm, CType(resources.GetObject("btnSaveDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnSaveDm, resources.GetString("btnSaveDm.ToolTip"))
        '
        'chkSpuGrp
        '
        resources.ApplyResources(Me.chkSpuGrp, "chkSpuGrp")
        Me.err.SetError(Me.chkSpuGrp, resources.GetString("chkSpuGrp.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.chkSpuGrp, resources.GetString("chkSpuGrp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkSpuGrp, CType(resources.GetObject("chkSpuGrp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkSpuGrp, resources.GetString("chkSpuGrp.HelpString"))
        Me.err.SetIconAlignment(Me.chkSpuGrp, CType(resources.GetObject("chkSpuGrp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.chkSpuGrp, CType(resources.GetObject("chkSpuGrp.IconPadding"), Integer))
        Me.chkSpuGrp.Name = "chkSpuGrp"
        Me.HelpProvider1.SetShowHelp(Me.chkSpuGrp, CType(resources.GetObject("chkSpuGrp.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.chkSpuGrp, resources.GetString("chkSpuGrp.ToolTip"))
        '
        'btnAddAva
        '
        resources.ApplyResources(Me.btnAddAva, "btnAddAva")
        Me.err.SetError(Me.btnAddAva, resources.GetString("btnAddAva.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddAva, resources.GetString("btnAddAva.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddAva, CType(resources.GetObject("btnAddAva.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAddAva, resources.GetString("btnAddAva.HelpString"))
        Me.err.SetIconAlignment(Me.btnAddAva, CType(resources.GetObject("btnAddAva.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnAddAva, CType(resources.GetObject("btnAddAva.IconPadding"), Integer))
        Me.btnAddAva.Name = "btnAddAva"
        Me.HelpProvider1.SetShowHelp(Me.btnAddAva, CType(resources.GetObject("btnAddAva.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnAddAva, resources.GetString("btnAddAva.ToolTip"))
        '
        'btnRemoveApp
        '
        resources.ApplyResources(Me.btnRemoveApp, "btnRemoveApp")
        Me.err.SetError(Me.btnRemoveApp, resources.GetString("btnRemoveApp.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnRemoveApp, resources.GetString("btnRemoveApp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnRemoveApp, CType(resources.GetObject("btnRemoveApp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnRemoveApp, resources.GetString("btnRemoveApp.HelpString"))
        Me.err.SetIconAlignment(Me.btnRemoveApp, CType(resources.GetObject("btnRemoveApp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnRemoveApp, CType(resources.GetObject("btnRemoveApp.IconPadding"), Integer))
        Me.btnRemoveApp.Name = "btnRemoveApp"
        Me.HelpProvider1.SetShowHelp(Me.btnRemoveApp, CType(resources.GetObject("btnRemoveApp.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnRemoveApp, resources.GetString("btnRemoveApp.ToolTip"))
        '
        'lstAvaDm
        '
        resources.ApplyResources(Me.lstAvaDm, "lstAvaDm")
        Me.err.SetError(Me.lstAvaDm, resources.GetString("lstAvaDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstAvaDm, resources.GetString("lstAvaDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstAvaDm, CType(resources.GetObject("lstAvaDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstAvaDm, resources.GetString("lstAvaDm.HelpString"))
        Me.err.SetIconAlignment(Me.lstAvaDm, CType(resources.GetObject("lstAvaDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.lstAvaDm, CType(resources.GetObject("lstAvaDm.IconPadding"), Integer))
        Me.lstAvaDm.Name = "lstAvaDm"
        Me.HelpProvider1.SetShowHelp(Me.lstAvaDm, CType(resources.GetObject("lstAvaDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lstAvaDm, resources.GetString("lstAvaDm.ToolTip"))
        '
        'lstAppDm
        '
        resources.ApplyResources(Me.lstAppDm, "lstAppDm")
        Me.err.SetError(Me.lstAppDm, resources.GetString("lstAppDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstAppDm, resources.GetString("lstAppDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstAppDm, CType(resources.GetObject("lstAppDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstAppDm, resources.GetString("lstAppDm.HelpString"))
        Me.err.SetIconAlignment(Me.lstAppDm, CType(resources.GetObject("lstAppDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.lstAppDm, CType(resources.GetObject("lstAppDm.IconPadding"), Integer))
        Me.lstAppDm.Name = "lstAppDm"
        Me.HelpProvider1.SetShowHelp(Me.lstAppDm, CType(resources.GetObject("lstAppDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lstAppDm, resources.GetString("lstAppDm.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.err.SetError(Me.Label4, resources.GetString("Label4.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label4, resources.GetString("Label4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label4, CType(resources.GetObject("Label4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label4, resources.GetString("Label4.HelpString"))
        Me.err.SetIconAlignment(Me.Label4, CType(resources.GetObject("Label4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label4, CType(resources.GetObject("Label4.IconPadding"), Integer))
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.err.SetError(Me.GroupBox2, resources.GetString("GroupBox2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox2, resources.GetString("GroupBox2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox2, CType(resources.GetObject("GroupBox2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox2, resources.GetString("GroupBox2.HelpString"))
        Me.err.SetIconAlignment(Me.GroupBox2, CType(resources.GetObject("GroupBox2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox2, CType(resources.GetObject("GroupBox2.IconPadding"), Integer))
        Me.GroupBox2.Name = "GroupBox2"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox2, CType(resources.GetObject("GroupBox2.ShowHelp"), Boolean))
        Me.GroupBox2.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox2, resources.GetString("GroupBox2.ToolTip"))
        '
        'cbDmSpuGrp
        '
        resources.ApplyResources(Me.cbDmSpuGrp, "cbDmSpuGrp")
        Me.cbDmSpuGrp.BackColor = System.Drawing.SystemColors.Window
        Me.cbDmSpuGrp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.err.SetError(Me.cbDmSpuGrp, resources.GetString("cbDmSpuGrp.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbDmSpuGrp, resources.GetString("cbDmSpuGrp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbDmSpuGrp, CType(resources.GetObject("cbDmSpuGrp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbDmSpuGrp, resources.GetString("cbDmSpuGrp.HelpString"))
        Me.err.SetIconAlignment(Me.cbDmSpuGrp, CType(resources.GetObject("cbDmSpuGrp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.cbDmSpuGrp, CType(resources.GetObject("cbDmSpuGrp.IconPadding"), Integer))
        Me.cbDmSpuGrp.Name = "cbDmSpuGrp"
        Me.HelpProvider1.SetShowHelp(Me.cbDmSpuGrp, CType(resources.GetObject("cbDmSpuGrp.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbDmSpuGrp, resources.GetString("cbDmSpuGrp.ToolTip"))
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.txtDmDesc)
        Me.Panel1.Controls.Add(Me.txtDmName)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.err.SetError(Me.Panel1, resources.GetString("Panel1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Panel1, resources.GetString("Panel1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Panel1, CType(resources.GetObject("Panel1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Panel1, resources.GetString("Panel1.HelpString"))
        Me.err.SetIconAlignment(Me.Panel1, CType(resources.GetObject("Panel1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Panel1, CType(resources.GetObject("Panel1.IconPadding"), Integer))
        Me.Panel1.Name = "Panel1"
        Me.HelpProvider1.SetShowHelp(Me.Panel1, CType(resources.GetObject("Panel1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Panel1, resources.GetString("Panel1.ToolTip"))
        '
        'txtDmDesc
        '
        resources.ApplyResources(Me.txtDmDesc, "txtDmDesc")
        Me.txtDmDesc.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.txtDmDesc, resources.GetString("txtDmDesc.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtDmDesc, resources.GetString("txtDmDesc.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtDmDesc, CType(resources.GetObject("txtDmDesc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtDmDesc, resources.GetString("txtDmDesc.HelpString"))
        Me.err.SetIconAlignment(Me.txtDmDesc, CType(resources.GetObject("txtDmDesc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.txtDmDesc, CType(resources.GetObject("txtDmDesc.IconPadding"), Integer))
        Me.txtDmDesc.Name = "txtDmDesc"
        Me.txtDmDesc.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtDmDesc, CType(resources.GetObject("txtDmDesc.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtDmDesc, resources.GetString("txtDmDesc.ToolTip"))
        '
        'txtDmName
        '
        resources.ApplyResources(Me.txtDmName, "txtDmName")
        Me.txtDmName.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.txtDmName, resources.GetString("txtDmName.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtDmName, resources.GetString("txtDmName.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtDmName, CType(resources.GetObject("txtDmName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtDmName, resources.GetString("txtDmName.HelpString"))
        Me.err.SetIconAlignment(Me.txtDmName, CType(resources.GetObject("txtDmName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.txtDmName, CType(resources.GetObject("txtDmName.IconPadding"), Integer))
        Me.txtDmName.Name = "txtDmName"
        Me.txtDmName.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtDmName, CType(resources.GetObject("txtDmName.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtDmName, resources.GetString("txtDmName.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.err.SetError(Me.Label2, resources.GetString("Label2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label2, resources.GetString("Label2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label2, CType(resources.GetObject("Label2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label2, resources.GetString("Label2.HelpString"))
        Me.err.SetIconAlignment(Me.Label2, CType(resources.GetObject("Label2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label2, CType(resources.GetObject("Label2.IconPadding"), Integer))
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.err.SetError(Me.Label1, resources.GetString("Label1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, resources.GetString("Label1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label1, resources.GetString("Label1.HelpString"))
        Me.err.SetIconAlignment(Me.Label1, CType(resources.GetObject("Label1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label1, CType(resources.GetObject("Label1.IconPadding"), Integer))
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Controls.Add(Me.Panel5)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage2, resources.GetString("TabPage2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage2, CType(resources.GetObject("TabPage2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabPage2, resources.GetString("TabPage2.HelpString"))
        Me.TabPage2.Name = "TabPage2"
        Me.HelpProvider1.SetShowHelp(Me.TabPage2, CType(resources.GetObject("TabPage2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.TabPage2, resources.GetString("TabPage2.ToolTip"))
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Controls.Add(Me.Panel4)
        Me.Panel5.Controls.Add(Me.lstSpuGrpDm)
        Me.Panel5.Controls.Add(Me.GroupBox1)
        Me.err.SetError(Me.Panel5, resources.GetString("Panel5.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Panel5, resources.GetString("Panel5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Panel5, CType(resources.GetObject("Panel5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Panel5, resources.GetString("Panel5.HelpString"))
        Me.err.SetIconAlignment(Me.Panel5, CType(resources.GetObject("Panel5.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Panel5, CType(resources.GetObject("Panel5.IconPadding"), Integer))
        Me.Panel5.Name = "Panel5"
        Me.HelpProvider1.SetShowHelp(Me.Panel5, CType(resources.GetObject("Panel5.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Panel5, resources.GetString("Panel5.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.err.SetError(Me.Label3, resources.GetString("Label3.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label3, resources.GetString("Label3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label3, CType(resources.GetObject("Label3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label3, resources.GetString("Label3.HelpString"))
        Me.err.SetIconAlignment(Me.Label3, CType(resources.GetObject("Label3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label3, CType(resources.GetObject("Label3.IconPadding"), Integer))
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'Panel4
        '
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Controls.Add(Me.btnLaunchDm)
        Me.Panel4.Controls.Add(Me.GroupBox4)
        Me.err.SetError(Me.Panel4, resources.GetString("Panel4.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Panel4, resources.GetString("Panel4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Panel4, CType(resources.GetObject("Panel4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Panel4, resources.GetString("Panel4.HelpString"))
        Me.err.SetIconAlignment(Me.Panel4, CType(resources.GetObject("Panel4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Panel4, CType(resources.GetObject("Panel4.IconPadding"), Integer))
        Me.Panel4.Name = "Panel4"
        Me.HelpProvider1.SetShowHelp(Me.Panel4, CType(resources.GetObject("Panel4.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Panel4, resources.GetString("Panel4.ToolTip"))
        '
        'btnLaunchDm
        '
        resources.ApplyResources(Me.btnLaunchDm, "btnLaunchDm")
        Me.err.SetError(Me.btnLaunchDm, resources.GetString("btnLaunchDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnLaunchDm, resources.GetString("btnLaunchDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnLaunchDm, CType(resources.GetObject("btnLaunchDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnLaunchDm, resources.GetString("btnLaunchDm.HelpString"))
        Me.err.SetIconAlignment(Me.btnLaunchDm, CType(resources.GetObject("btnLaunchDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnLaunchDm, CType(resources.GetObject("btnLaunchDm.IconPadding"), Integer))
        Me.btnLaunchDm.Name = "btnLaunchDm"
        Me.HelpProvider1.SetShowHelp(Me.btnLaunchDm, CType(resources.GetObject("btnLaunchDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnLaunchDm, resources.GetString("btnLaunchDm.ToolTip"))
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.cbSpuGrpDist)
        Me.GroupBox4.Controls.Add(Me.cbDistMatrix)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.cbSpuGrp)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.txtSpuGrpDmDesc)
        Me.GroupBox4.Controls.Add(Me.txtSpuGrpDmName)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.err.SetError(Me.GroupBox4, resources.GetString("GroupBox4.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox4, resources.GetString("GroupBox4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox4, CType(resources.GetObject("GroupBox4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox4, resources.GetString("GroupBox4.HelpString"))
        Me.err.SetIconAlignment(Me.GroupBox4, CType(resources.GetObject("GroupBox4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox4, CType(resources.GetObject("GroupBox4.IconPadding"), Integer))
        Me.GroupBox4.Name = "GroupBox4"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox4, CType(resources.GetObject("GroupBox4.ShowHelp"), Boolean))
        Me.GroupBox4.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox4, resources.GetString("GroupBox4.ToolTip"))
        '
        'cbSpuGrpDist
        '
        resources.ApplyResources(Me.cbSpuGrpDist, "cbSpuGrpDist")
        Me.cbSpuGrpDist.BackColor = System.Drawing.SystemColors.Window
        Me.cbSpuGrpDist.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.err.SetError(Me.cbSpuGrpDist, resources.GetString("cbSpuGrpDist.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbSpuGrpDist, resources.GetString("cbSpuGrpDist.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbSpuGrpDist, CType(resources.GetObject("cbSpuGrpDist.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbSpuGrpDist, resources.GetString("cbSpuGrpDist.HelpString"))
        Me.err.SetIconAlignment(Me.cbSpuGrpDist, CType(resources.GetObject("cbSpuGrpDist.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.cbSpuGrpDist, CType(resources.GetObject("cbSpuGrpDist.IconPadding"), Integer))
        Me.cbSpuGrpDist.Name = "cbSpuGrpDist"
        Me.HelpProvider1.SetShowHelp(Me.cbSpuGrpDist, CType(resources.GetObject("cbSpuGrpDist.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbSpuGrpDist, resources.GetString("cbSpuGrpDist.ToolTip"))
        '
        'cbDistMatrix
        '
        resources.ApplyResources(Me.cbDistMatrix, "cbDistMatrix")
        Me.cbDistMatrix.BackColor = System.Drawing.SystemColors.Window
        Me.cbDistMatrix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.err.SetError(Me.cbDistMatrix, resources.GetString("cbDistMatrix.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbDistMatrix, resources.GetString("cbDistMatrix.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbDistMatrix, CType(resources.GetObject("cbDistMatrix.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbDistMatrix, resources.GetString("cbDistMatrix.HelpString"))
        Me.err.SetIconAlignment(Me.cbDistMatrix, CType(resources.GetObject("cbDistMatrix.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.cbDistMatrix, CType(resources.GetObject("cbDistMatrix.IconPadding"), Integer))
        Me.cbDistMatrix.Name = "cbDistMatrix"
        Me.HelpProvider1.SetShowHelp(Me.cbDistMatrix, CType(resources.GetObject("cbDistMatrix.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbDistMatrix, resources.GetString("cbDistMatrix.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.err.SetError(Me.Label6, resources.GetString("Label6.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label6, resources.GetString("Label6.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label6, CType(resources.GetObject("Label6.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label6, resources.GetString("Label6.HelpString"))
        Me.err.SetIconAlignment(Me.Label6, CType(resources.GetObject("Label6.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label6, CType(resources.GetObject("Label6.IconPadding"), Integer))
        Me.Label6.Name = "Label6"
        Me.HelpProvider1.SetShowHelp(Me.Label6, CType(resources.GetObject("Label6.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.err.SetError(Me.Label12, resources.GetString("Label12.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label12, resources.GetString("Label12.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label12, CType(resources.GetObject("Label12.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label12, resources.GetString("Label12.HelpString"))
        Me.err.SetIconAlignment(Me.Label12, CType(resources.GetObject("Label12.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label12, CType(resources.GetObject("Label12.IconPadding"), Integer))
        Me.Label12.Name = "Label12"
        Me.HelpProvider1.SetShowHelp(Me.Label12, CType(resources.GetObject("Label12.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label12, resources.GetString("Label12.ToolTip"))
        '
        'cbSpuGrp
        '
        resources.ApplyResources(Me.cbSpuGrp, "cbSpuGrp")
        Me.cbSpuGrp.BackColor = System.Drawing.SystemColors.Window
        Me.cbSpuGrp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.err.SetError(Me.cbSpuGrp, resources.GetString("cbSpuGrp.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbSpuGrp, resources.GetString("cbSpuGrp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbSpuGrp, CType(resources.GetObject("cbSpuGrp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbSpuGrp, resources.GetString("cbSpuGrp.HelpString"))
        Me.err.SetIconAlignment(Me.cbSpuGrp, CType(resources.GetObject("cbSpuGrp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.cbSpuGrp, CType(resources.GetObject("cbSpuGrp.IconPadding"), Integer))
        Me.cbSpuGrp.Name = "cbSpuGrp"
        Me.HelpProvider1.SetShowHelp(Me.cbSpuGrp, CType(resources.GetObject("cbSpuGrp.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbSpuGrp, resources.GetString("cbSpuGrp.ToolTip"))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.err.SetError(Me.Label11, resources.GetString("Label11.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label11, resources.GetString("Label11.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label11, CType(resources.GetObject("Label11.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label11, resources.GetString("Label11.HelpString"))
        Me.err.SetIconAlignment(Me.Label11, CType(resources.GetObject("Label11.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label11, CType(resources.GetObject("Label11.IconPadding"), Integer))
        Me.Label11.Name = "Label11"
        Me.HelpProvider1.SetShowHelp(Me.Label11, CType(resources.GetObject("Label11.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label11, resources.GetString("Label11.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.err.SetError(Me.Label9, resources.GetString("Label9.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label9, resources.GetString("Label9.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label9, CType(resources.GetObject("Label9.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label9, resources.GetString("Label9.HelpString"))
        Me.err.SetIconAlignment(Me.Label9, CType(resources.GetObject("Label9.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label9, CType(resources.GetObject("Label9.IconPadding"), Integer))
        Me.Label9.Name = "Label9"
        Me.HelpProvider1.SetShowHelp(Me.Label9, CType(resources.GetObject("Label9.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
        '
        'txtSpuGrpDmDesc
        '
        resources.ApplyResources(Me.txtSpuGrpDmDesc, "txtSpuGrpDmDesc")
        Me.txtSpuGrpDmDesc.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.txtSpuGrpDmDesc, resources.GetString("txtSpuGrpDmDesc.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtSpuGrpDmDesc, resources.GetString("txtSpuGrpDmDesc.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtSpuGrpDmDesc, CType(resources.GetObject("txtSpuGrpDmDesc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtSpuGrpDmDesc, resources.GetString("txtSpuGrpDmDesc.HelpString"))
        Me.err.SetIconAlignment(Me.txtSpuGrpDmDesc, CType(resources.GetObject("txtSpuGrpDmDesc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.txtSpuGrpDmDesc, CType(resources.GetObject("txtSpuGrpDmDesc.IconPadding"), Integer))
        Me.txtSpuGrpDmDesc.Name = "txtSpuGrpDmDesc"
        Me.txtSpuGrpDmDesc.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtSpuGrpDmDesc, CType(resources.GetObject("txtSpuGrpDmDesc.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtSpuGrpDmDesc, resources.GetString("txtSpuGrpDmDesc.ToolTip"))
        '
        'txtSpuGrpDmName
        '
        resources.ApplyResources(Me.txtSpuGrpDmName, "txtSpuGrpDmName")
        Me.txtSpuGrpDmName.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.txtSpuGrpDmName, resources.GetString("txtSpuGrpDmName.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtSpuGrpDmName, resources.GetString("txtSpuGrpDmName.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtSpuGrpDmName, CType(resources.GetObject("txtSpuGrpDmName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtSpuGrpDmName, resources.GetString("txtSpuGrpDmName.HelpString"))
        Me.err.SetIconAlignment(Me.txtSpuGrpDmName, CType(resources.GetObject("txtSpuGrpDmName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.txtSpuGrpDmName, CType(resources.GetObject("txtSpuGrpDmName.IconPadding"), Integer))
        Me.txtSpuGrpDmName.Name = "txtSpuGrpDmName"
        Me.txtSpuGrpDmName.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtSpuGrpDmName, CType(resources.GetObject("txtSpuGrpDmName.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtSpuGrpDmName, resources.GetString("txtSpuGrpDmName.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.err.SetError(Me.Label10, resources.GetString("Label10.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label10, resources.GetString("Label10.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label10, CType(resources.GetObject("Label10.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label10, resources.GetString("Label10.HelpString"))
        Me.err.SetIconAlignment(Me.Label10, CType(resources.GetObject("Label10.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label10, CType(resources.GetObject("Label10.IconPadding"), Integer))
        Me.Label10.Name = "Label10"
        Me.HelpProvider1.SetShowHelp(Me.Label10, CType(resources.GetObject("Label10.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
        '
        'lstSpuGrpDm
        '
        resources.ApplyResources(Me.lstSpuGrpDm, "lstSpuGrpDm")
        Me.err.SetError(Me.lstSpuGrpDm, resources.GetString("lstSpuGrpDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstSpuGrpDm, resources.GetString("lstSpuGrpDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstSpuGrpDm, CType(resources.GetObject("lstSpuGrpDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstSpuGrpDm, resources.GetString("lstSpuGrpDm.HelpString"))
        Me.err.SetIconAlignment(Me.lstSpuGrpDm, CType(resources.GetObject("lstSpuGrpDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.lstSpuGrpDm, CType(resources.GetObject("lstSpuGrpDm.IconPadding"), Integer))
        Me.lstSpuGrpDm.Name = "lstSpuGrpDm"
        Me.HelpProvider1.SetShowHelp(Me.lstSpuGrpDm, CType(resources.GetObject("lstSpuGrpDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lstSpuGrpDm, resources.GetString("lstSpuGrpDm.ToolTip"))
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.btnCancelSpuGrpDm)
        Me.GroupBox1.Controls.Add(Me.btnAddGrpDm)
        Me.GroupBox1.Controls.Add(Me.btnCopyGrpDm)
        Me.GroupBox1.Controls.Add(Me.btnEditGrpDm)
        Me.GroupBox1.Controls.Add(Me.btnDelGrpDm)
        Me.GroupBox1.Controls.Add(Me.btnSaveGrpDm)
        Me.err.SetError(Me.GroupBox1, resources.GetString("GroupBox1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox1, resources.GetString("GroupBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox1, CType(resources.GetObject("GroupBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox1, resources.GetString("GroupBox1.HelpString"))
        Me.err.SetIconAlignment(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconPadding"), Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'btnCancelSpuGrpDm
        '
        resources.ApplyResources(Me.btnCancelSpuGrpDm, "btnCancelSpuGrpDm")
        Me.err.SetError(Me.btnCancelSpuGrpDm, resources.GetString("btnCancelSpuGrpDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCancelSpuGrpDm, resources.GetString("btnCancelSpuGrpDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCancelSpuGrpDm, CType(resources.GetObject("btnCancelSpuGrpDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCancelSpuGrpDm, resources.GetString("btnCancelSpuGrpDm.HelpString"))
        Me.err.SetIconAlignment(Me.btnCancelSpuGrpDm, CType(resources.GetObject("btnCancelSpuGrpDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnCancelSpuGrpDm, CType(resources.GetObject("btnCancelSpuGrpDm.IconPadding"), Integer))
        Me.btnCancelSpuGrpDm.Name = "btnCancelSpuGrpDm"
        Me.HelpProvider1.SetShowHelp(Me.btnCancelSpuGrpDm, CType(resources.GetObject("btnCancelSpuGrpDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCancelSpuGrpDm, resources.GetString("btnCancelSpuGrpDm.ToolTip"))
        '
        'btnAddGrpDm
        '
        resources.ApplyResources(Me.btnAddGrpDm, "btnAddGrpDm")
        Me.err.SetError(Me.btnAddGrpDm, resources.GetString("btnAddGrpDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddGrpDm, resources.GetString("btnAddGrpDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddGrpDm, CType(resources.GetObject("btnAddGrpDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAddGrpDm, resources.GetString("btnAddGrpDm.HelpString"))
        Me.err.SetIconAlignment(Me.btnAddGrpDm, CType(resources.GetObject("btnAddGrpDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnAddGrpDm, CType(resources.GetObject("btnAddGrpDm.IconPadding"), Integer))
        Me.btnAddGrpDm.Name = "btnAddGrpDm"
        Me.HelpProvider1.SetShowHelp(Me.btnAddGrpDm, CType(resources.GetObject("btnAddGrpDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnAddGrpDm, resources.GetString("btnAddGrpDm.ToolTip"))
        '
        'btnCopyGrpDm
        '
        resources.ApplyResources(Me.btnCopyGrpDm, "btnCopyGrpDm")
        Me.err.SetError(Me.btnCopyGrpDm, resources.GetString("btnCopyGrpDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCopyGrpDm, resources.GetString("btnCopyGrpDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCopyGrpDm, CType(resources.GetObject("btnCopyGrpDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCopyGrpDm, resources.GetString("btnCopyGrpDm.HelpString"))
        Me.err.SetIconAlignment(Me.btnCopyGrpDm, CType(resources.GetObject("btnCopyGrpDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnCopyGrpDm, CType(resources.GetObject("btnCopyGrpDm.IconPadding"), Integer))
        Me.btnCopyGrpDm.Name = "btnCopyGrpDm"
        Me.HelpProvider1.SetShowHelp(Me.btnCopyGrpDm, CType(resources.GetObject("btnCopyGrpDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCopyGrpDm, resources.GetString("btnCopyGrpDm.ToolTip"))
        '
        'btnEditGrpDm
        '
        resources.ApplyResources(Me.btnEditGrpDm, "btnEditGrpDm")
        Me.err.SetError(Me.btnEditGrpDm, resources.GetString("btnEditGrpDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEditGrpDm, resources.GetString("btnEditGrpDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEditGrpDm, CType(resources.GetObject("btnEditGrpDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEditGrpDm, resources.GetString("btnEditGrpDm.HelpString"))
        Me.err.SetIconAlignment(Me.btnEditGrpDm, CType(resources.GetObject("btnEditGrpDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnEditGrpDm, CType(resources.GetObject("btnEditGrpDm.IconPadding"), Integer))
        Me.btnEditGrpDm.Name = "btnEditGrpDm"
        Me.HelpProvider1.SetShowHelp(Me.btnEditGrpDm, CType(resources.GetObject("btnEditGrpDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnEditGrpDm, resources.GetString("btnEditGrpDm.ToolTip"))
        '
        'btnDelGrpDm
        '
        resources.ApplyResources(Me.btnDelGrpDm, "btnDelGrpDm")
        Me.err.SetError(Me.btnDelGrpDm, resources.GetString("btnDelGrpDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelGrpDm, resources.GetString("btnDelGrpDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelGrpDm, CType(resources.GetObject("btnDelGrpDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDelGrpDm, resources.GetString("btnDelGrpDm.HelpString"))
        Me.err.SetIconAlignment(Me.btnDelGrpDm, CType(resources.GetObject("btnDelGrpDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnDelGrpDm, CType(resources.GetObject("btnDelGrpDm.IconPadding"), Integer))
        Me.btnDelGrpDm.Name = "btnDelGrpDm"
        Me.HelpProvider1.SetShowHelp(Me.btnDelGrpDm, CType(resources.GetObject("btnDelGrpDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnDelGrpDm, resources.GetString("btnDelGrpDm.ToolTip"))
        '
        'btnSaveGrpDm
        '
        resources.ApplyResources(Me.btnSaveGrpDm, "btnSaveGrpDm")
        Me.err.SetError(Me.btnSaveGrpDm, resources.GetString("btnSaveGrpDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnSaveGrpDm, resources.GetString("btnSaveGrpDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSaveGrpDm, CType(resources.GetObject("btnSaveGrpDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSaveGrpDm, resources.GetString("btnSaveGrpDm.HelpString"))
        Me.err.SetIconAlignment(Me.btnSaveGrpDm, CType(resources.GetObject("btnSaveGrpDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnSaveGrpDm, CType(resources.GetObject("btnSaveGrpDm.IconPadding"), Integer))
        Me.btnSaveGrpDm.Name = "btnSaveGrpDm"
        Me.HelpProvider1.SetShowHelp(Me.btnSaveGrpDm, CType(resources.GetObject("btnSaveGrpDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnSaveGrpDm, resources.GetString("btnSaveGrpDm.ToolTip"))
        '
        'Splitter1
        '
        resources.ApplyResources(Me.Splitter1, "Splitter1")
        Me.err.SetError(Me.Splitter1, resources.GetString("Splitter1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Splitter1, resources.GetString("Splitter1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Splitter1, CType(resources.GetObject("Splitter1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Splitter1, resources.GetString("Splitter1.HelpString"))
        Me.err.SetIconAlignment(Me.Splitter1, CType(resources.GetObject("Splitter1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Splitter1, CType(resources.GetObject("Splitter1.IconPadding"), Integer))
        Me.Splitter1.Name = "Splitter1"
        Me.HelpProvider1.SetShowHelp(Me.Splitter1, CType(resources.GetObject("Splitter1.ShowHelp"), Boolean))
        Me.Splitter1.TabStop = False
        Me.tips.SetToolTip(Me.Splitter1, resources.GetString("Splitter1.ToolTip"))
        '
        'ContainerControl2
        '
        resources.ApplyResources(Me.ContainerControl2, "ContainerControl2")
        Me.ContainerControl2.Controls.Add(Me.grpDist)
        Me.ContainerControl2.Controls.Add(Me.TrvDm)
        Me.err.SetError(Me.ContainerControl2, resources.GetString("ContainerControl2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ContainerControl2, resources.GetString("ContainerControl2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ContainerControl2, resources.GetString("ContainerControl2.HelpString"))
        Me.err.SetIconAlignment(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.IconPadding"), Integer))
        Me.ContainerControl2.Name = "ContainerControl2"
        Me.HelpProvider1.SetShowHelp(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.ContainerControl2, resources.GetString("ContainerControl2.ToolTip"))
        '
        'grpDist
        '
        resources.ApplyResources(Me.grpDist, "grpDist")
        Me.grpDist.Controls.Add(Me.RadioButton1)
        Me.grpDist.Controls.Add(Me.cbTrvDist)
        Me.grpDist.Controls.Add(Me.rdoAll)
        Me.err.SetError(Me.grpDist, resources.GetString("grpDist.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.grpDist, resources.GetString("grpDist.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.grpDist, CType(resources.GetObject("grpDist.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.grpDist, resources.GetString("grpDist.HelpString"))
        Me.err.SetIconAlignment(Me.grpDist, CType(resources.GetObject("grpDist.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.grpDist, CType(resources.GetObject("grpDist.IconPadding"), Integer))
        Me.grpDist.Name = "grpDist"
        Me.HelpProvider1.SetShowHelp(Me.grpDist, CType(resources.GetObject("grpDist.ShowHelp"), Boolean))
        Me.grpDist.TabStop = False
        Me.tips.SetToolTip(Me.grpDist, resources.GetString("grpDist.ToolTip"))
        '
        'RadioButton1
        '
        resources.ApplyResources(Me.RadioButton1, "RadioButton1")
        Me.err.SetError(Me.RadioButton1, resources.GetString("RadioButton1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.RadioButton1, resources.GetString("RadioButton1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.RadioButton1, CType(resources.GetObject("RadioButton1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.RadioButton1, resources.GetString("RadioButton1.HelpString"))
        Me.err.SetIconAlignment(Me.RadioButton1, CType(resources.GetObject("RadioButton1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.RadioButton1, CType(resources.GetObject("RadioButton1.IconPadding"), Integer))
        Me.RadioButton1.Name = "RadioButton1"
        Me.HelpProvider1.SetShowHelp(Me.RadioButton1, CType(resources.GetObject("RadioButton1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.RadioButton1, resources.GetString("RadioButton1.ToolTip"))
        '
        'cbTrvDist
        '
        resources.ApplyResources(Me.cbTrvDist, "cbTrvDist")
        Me.cbTrvDist.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.err.SetError(Me.cbTrvDist, resources.GetString("cbTrvDist.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbTrvDist, resources.GetString("cbTrvDist.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbTrvDist, CType(resources.GetObject("cbTrvDist.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbTrvDist, resources.GetString("cbTrvDist.HelpString"))
        Me.err.SetIconAlignment(Me.cbTrvDist, CType(resources.GetObject("cbTrvDist.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.cbTrvDist, CType(resources.GetObject("cbTrvDist.IconPadding"), Integer))
        Me.cbTrvDist.Name = "cbTrvDist"
        Me.HelpProvider1.SetShowHelp(Me.cbTrvDist, CType(resources.GetObject("cbTrvDist.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbTrvDist, resources.GetString("cbTrvDist.ToolTip"))
        '
        'rdoAll
        '
        resources.ApplyResources(Me.rdoAll, "rdoAll")
        Me.err.SetError(Me.rdoAll, resources.GetString("rdoAll.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.rdoAll, resources.GetString("rdoAll.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rdoAll, CType(resources.GetObject("rdoAll.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rdoAll, resources.GetString("rdoAll.HelpString"))
        Me.err.SetIconAlignment(Me.rdoAll, CType(resources.GetObject("rdoAll.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.rdoAll, CType(resources.GetObject("rdoAll.IconPadding"), Integer))
        Me.rdoAll.Name = "rdoAll"
        Me.HelpProvider1.SetShowHelp(Me.rdoAll, CType(resources.GetObject("rdoAll.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.rdoAll, resources.GetString("rdoAll.ToolTip"))
        '
        'TrvDm
        '
        resources.ApplyResources(Me.TrvDm, "TrvDm")
        Me.TrvDm.ContextMenu = Me.conMenu
        Me.err.SetError(Me.TrvDm, resources.GetString("TrvDm.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.TrvDm, resources.GetString("TrvDm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TrvDm, CType(resources.GetObject("TrvDm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TrvDm, resources.GetString("TrvDm.HelpString"))
        Me.TrvDm.HideSelection = False
        Me.err.SetIconAlignment(Me.TrvDm, CType(resources.GetObject("TrvDm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.TrvDm, CType(resources.GetObject("TrvDm.IconPadding"), Integer))
        Me.TrvDm.ItemHeight = 16
        Me.TrvDm.Name = "TrvDm"
        Me.HelpProvider1.SetShowHelp(Me.TrvDm, CType(resources.GetObject("TrvDm.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.TrvDm, resources.GetString("TrvDm.ToolTip"))
        '
        'conMenu
        '
        Me.conMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2})
        resources.ApplyResources(Me.conMenu, "conMenu")
        '
        'MenuItem1
        '
        resources.ApplyResources(Me.MenuItem1, "MenuItem1")
        Me.MenuItem1.Index = 0
        '
        'MenuItem2
        '
        resources.ApplyResources(Me.MenuItem2, "MenuItem2")
        Me.MenuItem2.Index = 1
        '
        'err
        '
        Me.err.ContainerControl = Me
        Me.err.DataMember = ""
        resources.ApplyResources(Me.err, "err")
        '
        'tips
        '
        Me.tips.ShowAlways = True
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'FrmDMComposer
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.ContainerControl1)
        Me.err.SetError(Me, resources.GetString("$this.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.err.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
        Me.Name = "FrmDMComposer"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.ContainerControl1.ResumeLayout(False)
        Me.tbCtrl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ContainerControl2.ResumeLayout(False)
        Me.grpDist.ResumeLayout(False)
        CType(Me.err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
