Partial Public Class FrmDistAssumptionComposer
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDistAssumptionComposer))
        Me.ContainerControl1 = New System.Windows.Forms.ContainerControl
        Me.tbCtlDist = New System.Windows.Forms.TabControl
        Me.tpRds = New System.Windows.Forms.TabPage
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnAddDgs = New System.Windows.Forms.Button
        Me.btnRmvDgs = New System.Windows.Forms.Button
        Me.lstAvaDgs = New System.Windows.Forms.ListBox
        Me.lstAppDgs = New System.Windows.Forms.ListBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.ckSpuGrp = New System.Windows.Forms.CheckBox
        Me.ckDt = New System.Windows.Forms.CheckBox
        Me.cbDtRds = New System.Windows.Forms.ComboBox
        Me.cbSpuGrpRds = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblSpuIds = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.txtRdsDesc = New System.Windows.Forms.TextBox
        Me.txtRdsName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnDelRds = New System.Windows.Forms.Button
        Me.btnEdtRds = New System.Windows.Forms.Button
        Me.btnSaveRds = New System.Windows.Forms.Button
        Me.btnCopyRds = New System.Windows.Forms.Button
        Me.btnNewRds = New System.Windows.Forms.Button
        Me.tpDgs = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.btnCancelDgs = New System.Windows.Forms.Button
        Me.btnDelDgs = New System.Windows.Forms.Button
        Me.btnSaveDgs = New System.Windows.Forms.Button
        Me.btnCopyDgs = New System.Windows.Forms.Button
        Me.btnNewDgs = New System.Windows.Forms.Button
        Me.btnEdtDgs = New System.Windows.Forms.Button
        Me.Label26 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtTssDgs = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.cbTrDgs = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.cbSpuGrpDgs = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.cbDtDgs = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtDgsDesc = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtDgsName = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.btnEditDE = New System.Windows.Forms.Button
        Me.lstDgs = New System.Windows.Forms.ListBox
        Me.tpTr = New System.Windows.Forms.TabPage
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.btnCancelTr = New System.Windows.Forms.Button
        Me.btnDelTr = New System.Windows.Forms.Button
        Me.btnSaveTr = New System.Windows.Forms.Button
        Me.btnCopyTr = New System.Windows.Forms.Button
        Me.btnNewTr = New System.Windows.Forms.Button
        Me.btnEdtTr = New System.Windows.Forms.Button
        Me.Label27 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cbForestType = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnEdtTranRule = New System.Windows.Forms.Button
        Me.txtTrDesc = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtTrName = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.cbSpuGrpTr = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.cbDtTr = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.lstTr = New System.Windows.Forms.ListBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.ContainerControl2 = New System.Windows.Forms.ContainerControl
        Me.tvDisturbance = New System.Windows.Forms.TreeView
        Me.conMnu = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cbDtTree = New System.Windows.Forms.ComboBox
        Me.rdoBy = New System.Windows.Forms.RadioButton
        Me.rdoAll = New System.Windows.Forms.RadioButton
        Me.txtMultiplier = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.errPro = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ContainerControl1.SuspendLayout()
        Me.tbCtlDist.SuspendLayout()
        Me.tpRds.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.tpDgs.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.tpTr.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.ContainerControl2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.errPro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContainerControl1
        '
        resources.ApplyResources(Me.ContainerControl1, "ContainerControl1")
        Me.ContainerControl1.Controls.Add(Me.tbCtlDist)
        Me.ContainerControl1.Controls.Add(Me.Splitter1)
        Me.ContainerControl1.Controls.Add(Me.ContainerControl2)
        Me.errPro.SetError(Me.ContainerControl1, resources.GetString("ContainerControl1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ContainerControl1, resources.GetString("ContainerControl1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ContainerControl1, resources.GetString("ContainerControl1.HelpString"))
        Me.errPro.SetIconAlignment(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.IconPadding"), Integer))
        Me.ContainerControl1.Name = "ContainerControl1"
        Me.HelpProvider1.SetShowHelp(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.ContainerControl1, resources.GetString("ContainerControl1.ToolTip"))
        '
        'tbCtlDist
        '
        resources.ApplyResources(Me.tbCtlDist, "tbCtlDist")
        Me.tbCtlDist.Controls.Add(Me.tpRds)
        Me.tbCtlDist.Controls.Add(Me.tpDgs)
        Me.tbCtlDist.Controls.Add(Me.tpTr)
        Me.errPro.SetError(Me.tbCtlDist, resources.GetString("tbCtlDist.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.tbCtlDist, resources.GetString("tbCtlDist.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tbCtlDist, CType(resources.GetObject("tbCtlDist.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tbCtlDist, resources.GetString("tbCtlDist.HelpString"))
        Me.errPro.SetIconAlignment(Me.tbCtlDist, CType(resources.GetObject("tbCtlDist.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.tbCtlDist, CType(resources.GetObject("tbCtlDist.IconPadding"), Integer))
        Me.tbCtlDist.Name = "tbCtlDist"
        Me.tbCtlDist.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.tbCtlDist, CType(resources.GetObject("tbCtlDist.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.tbCtlDist, resources.GetString("tbCtlDist.ToolTip"))
        '
        'tpRds
        '
        resources.ApplyResources(Me.tpRds, "tpRds")
        Me.tpRds.Controls.Add(Me.PictureBox2)
        Me.tpRds.Controls.Add(Me.PictureBox1)
        Me.tpRds.Controls.Add(Me.btnAddDgs)
        Me.tpRds.Controls.Add(Me.btnRmvDgs)
        Me.tpRds.Controls.Add(Me.lstAvaDgs)
        Me.tpRds.Controls.Add(Me.lstAppDgs)
        Me.tpRds.Controls.Add(Me.Label5)
        Me.tpRds.Controls.Add(Me.Label3)
        Me.tpRds.Controls.Add(Me.Label7)
        Me.tpRds.Controls.Add(Me.ckSpuGrp)
        Me.tpRds.Controls.Add(Me.ckDt)
        Me.tpRds.Controls.Add(Me.cbDtRds)
        Me.tpRds.Controls.Add(Me.cbSpuGrpRds)
        Me.tpRds.Controls.Add(Me.GroupBox1)
        Me.tpRds.Controls.Add(Me.lblSpuIds)
        Me.tpRds.Controls.Add(Me.Label28)
        Me.tpRds.Controls.Add(Me.txtRdsDesc)
        Me.tpRds.Controls.Add(Me.txtRdsName)
        Me.tpRds.Controls.Add(Me.Label2)
        Me.tpRds.Controls.Add(Me.Label1)
        Me.tpRds.Controls.Add(Me.GroupBox7)
        Me.HelpProvider1.SetHelpKeyword(Me.tpRds, resources.GetString("tpRds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tpRds, CType(resources.GetObject("tpRds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tpRds, resources.GetString("tpRds.HelpString"))
        Me.tpRds.Name = "tpRds"
        Me.HelpProvider1.SetShowHelp(Me.tpRds, CType(resources.GetObject("tpRds.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.tpRds, resources.GetString("tpRds.ToolTip"))
        Me.tpRds.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.errPro.SetError(Me.PictureBox2, resources.GetString("PictureBox2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.PictureBox2, resources.GetString("PictureBox2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.PictureBox2, CType(resources.GetObject("PictureBox2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.PictureBox2, resources.GetString("PictureBox2.HelpString"))
        Me.errPro.SetIconAlignment(Me.PictureBox2, CType(resources.GetObject("PictureBox2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.PictureBox2, CType(resources.GetObject("PictureBox2.IconPadding"), Integer))
        Me.PictureBox2.Name = "PictureBox2"
        Me.HelpProvider1.SetShowHelp(Me.PictureBox2, CType(resources.GetObject("PictureBox2.ShowHelp"), Boolean))
        Me.PictureBox2.TabStop = False
        Me.tips.SetToolTip(Me.PictureBox2, resources.GetString("PictureBox2.ToolTip"))
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.errPro.SetError(Me.PictureBox1, resources.GetString("PictureBox1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.PictureBox1, resources.GetString("PictureBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.PictureBox1, CType(resources.GetObject("PictureBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.PictureBox1, resources.GetString("PictureBox1.HelpString"))
        Me.errPro.SetIconAlignment(Me.PictureBox1, CType(resources.GetObject("PictureBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.PictureBox1, CType(resources.GetObject("PictureBox1.IconPadding"), Integer))
        Me.PictureBox1.Name = "PictureBox1"
        Me.HelpProvider1.SetShowHelp(Me.PictureBox1, CType(resources.GetObject("PictureBox1.ShowHelp"), Boolean))
        Me.PictureBox1.TabStop = False
        Me.tips.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
        '
        'btnAddDgs
        '
        resources.ApplyResources(Me.btnAddDgs, "btnAddDgs")
        Me.errPro.SetError(Me.btnAddDgs, resources.GetString("btnAddDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddDgs, resources.GetString("btnAddDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddDgs, CType(resources.GetObject("btnAddDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAddDgs, resources.GetString("btnAddDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnAddDgs, CType(resources.GetObject("btnAddDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnAddDgs, CType(resources.GetObject("btnAddDgs.IconPadding"), Integer))
        Me.btnAddDgs.Name = "btnAddDgs"
        Me.HelpProvider1.SetShowHelp(Me.btnAddDgs, CType(resources.GetObject("btnAddDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnAddDgs, resources.GetString("btnAddDgs.ToolTip"))
        '
        'btnRmvDgs
        '
        resources.ApplyResources(Me.btnRmvDgs, "btnRmvDgs")
        Me.errPro.SetError(Me.btnRmvDgs, resources.GetString("btnRmvDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnRmvDgs, resources.GetString("btnRmvDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnRmvDgs, CType(resources.GetObject("btnRmvDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnRmvDgs, resources.GetString("btnRmvDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnRmvDgs, CType(resources.GetObject("btnRmvDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnRmvDgs, CType(resources.GetObject("btnRmvDgs.IconPadding"), Integer))
        Me.btnRmvDgs.Name = "btnRmvDgs"
        Me.HelpProvider1.SetShowHelp(Me.btnRmvDgs, CType(resources.GetObject("btnRmvDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnRmvDgs, resources.GetString("btnRmvDgs.ToolTip"))
        '
        'lstAvaDgs
        '
        resources.ApplyResources(Me.lstAvaDgs, "lstAvaDgs")
        Me.errPro.SetError(Me.lstAvaDgs, resources.GetString("lstAvaDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstAvaDgs, resources.GetString("lstAvaDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstAvaDgs, CType(resources.GetObject("lstAvaDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstAvaDgs, resources.GetString("lstAvaDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.lstAvaDgs, CType(resources.GetObject("lstAvaDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.lstAvaDgs, CType(resources.GetObject("lstAvaDgs.IconPadding"), Integer))
        Me.lstAvaDgs.Name = "lstAvaDgs"
        Me.lstAvaDgs.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.HelpProvider1.SetShowHelp(Me.lstAvaDgs, CType(resources.GetObject("lstAvaDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lstAvaDgs, resources.GetString("lstAvaDgs.ToolTip"))
        '
        'lstAppDgs
        '
        resources.ApplyResources(Me.lstAppDgs, "lstAppDgs")
        Me.errPro.SetError(Me.lstAppDgs, resources.GetString("lstAppDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstAppDgs, resources.GetString("lstAppDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstAppDgs, CType(resources.GetObject("lstAppDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstAppDgs, resources.GetString("lstAppDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.lstAppDgs, CType(resources.GetObject("lstAppDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.lstAppDgs, CType(resources.GetObject("lstAppDgs.IconPadding"), Integer))
        Me.lstAppDgs.Name = "lstAppDgs"
        Me.lstAppDgs.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.HelpProvider1.SetShowHelp(Me.lstAppDgs, CType(resources.GetObject("lstAppDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lstAppDgs, resources.GetString("lstAppDgs.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.errPro.SetError(Me.Label5, resources.GetString("Label5.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label5, resources.GetString("Label5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label5, CType(resources.GetObject("Label5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label5, resources.GetString("Label5.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label5, CType(resources.GetObject("Label5.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label5, CType(resources.GetObject("Label5.IconPadding"), Integer))
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.errPro.SetError(Me.Label3, resources.GetString("Label3.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label3, resources.GetString("Label3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label3, CType(resources.GetObject("Label3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label3, resources.GetString("Label3.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label3, CType(resources.GetObject("Label3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label3, CType(resources.GetObject("Label3.IconPadding"), Integer))
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.errPro.SetError(Me.Label7, resources.GetString("Label7.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label7, resources.GetString("Label7.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label7, CType(resources.GetObject("Label7.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label7, resources.GetString("Label7.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label7, CType(resources.GetObject("Label7.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label7, CType(resources.GetObject("Label7.IconPadding"), Integer))
        Me.Label7.Name = "Label7"
        Me.HelpProvider1.SetShowHelp(Me.Label7, CType(resources.GetObject("Label7.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'ckSpuGrp
        '
        resources.ApplyResources(Me.ckSpuGrp, "ckSpuGrp")
        Me.errPro.SetError(Me.ckSpuGrp, resources.GetString("ckSpuGrp.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ckSpuGrp, resources.GetString("ckSpuGrp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ckSpuGrp, CType(resources.GetObject("ckSpuGrp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ckSpuGrp, resources.GetString("ckSpuGrp.HelpString"))
        Me.errPro.SetIconAlignment(Me.ckSpuGrp, CType(resources.GetObject("ckSpuGrp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.ckSpuGrp, CType(resources.GetObject("ckSpuGrp.IconPadding"), Integer))
        Me.ckSpuGrp.Name = "ckSpuGrp"
        Me.HelpProvider1.SetShowHelp(Me.ckSpuGrp, CType(resources.GetObject("ckSpuGrp.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.ckSpuGrp, resources.GetString("ckSpuGrp.ToolTip"))
        '
        'ckDt
        '
        resources.ApplyResources(Me.ckDt, "ckDt")
        Me.errPro.SetError(Me.ckDt, resources.GetString("ckDt.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ckDt, resources.GetString("ckDt.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ckDt, CType(resources.GetObject("ckDt.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ckDt, resources.GetString("ckDt.HelpString"))
        Me.errPro.SetIconAlignment(Me.ckDt, CType(resources.GetObject("ckDt.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.ckDt, CType(resources.GetObject("ckDt.IconPadding"), Integer))
        Me.ckDt.Name = "ckDt"
        Me.HelpProvider1.SetShowHelp(Me.ckDt, CType(resources.GetObject("ckDt.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.ckDt, resources.GetString("ckDt.ToolTip"))
        '
        'cbDtRds
        '
        resources.ApplyResources(Me.cbDtRds, "cbDtRds")
        Me.cbDtRds.BackColor = System.Drawing.SystemColors.Window
        Me.cbDtRds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errPro.SetError(Me.cbDtRds, resources.GetString("cbDtRds.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbDtRds, resources.GetString("cbDtRds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbDtRds, CType(resources.GetObject("cbDtRds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbDtRds, resources.GetString("cbDtRds.HelpString"))
        Me.errPro.SetIconAlignment(Me.cbDtRds, CType(resources.GetObject("cbDtRds.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.cbDtRds, CType(resources.GetObject("cbDtRds.IconPadding"), Integer))
        Me.cbDtRds.Name = "cbDtRds"
        Me.HelpProvider1.SetShowHelp(Me.cbDtRds, CType(resources.GetObject("cbDtRds.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbDtRds, resources.GetString("cbDtRds.ToolTip"))
        '
        'cbSpuGrpRds
        '
        resources.ApplyResources(Me.cbSpuGrpRds, "cbSpuGrpRds")
        Me.cbSpuGrpRds.BackColor = System.Drawing.SystemColors.Window
        Me.cbSpuGrpRds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errPro.SetError(Me.cbSpuGrpRds, resources.GetString("cbSpuGrpRds.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbSpuGrpRds, resources.GetString("cbSpuGrpRds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbSpuGrpRds, CType(resources.GetObject("cbSpuGrpRds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbSpuGrpRds, resources.GetString("cbSpuGrpRds.HelpString"))
        Me.errPro.SetIconAlignment(Me.cbSpuGrpRds, CType(resources.GetObject("cbSpuGrpRds.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.cbSpuGrpRds, CType(resources.GetObject("cbSpuGrpRds.IconPadding"), Integer))
        Me.cbSpuGrpRds.Name = "cbSpuGrpRds"
        Me.HelpProvider1.SetShowHelp(Me.cbSpuGrpRds, CType(resources.GetObject("cbSpuGrpRds.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbSpuGrpRds, resources.GetString("cbSpuGrpRds.ToolTip"))
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.errPro.SetError(Me.GroupBox1, resources.GetString("GroupBox1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox1, resources.GetString("GroupBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox1, CType(resources.GetObject("GroupBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox1, resources.GetString("GroupBox1.HelpString"))
        Me.errPro.SetIconAlignment(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconPadding"), Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'lblSpuIds
        '
        resources.ApplyResources(Me.lblSpuIds, "lblSpuIds")
        Me.lblSpuIds.BackColor = System.Drawing.Color.White
        Me.lblSpuIds.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.errPro.SetError(Me.lblSpuIds, resources.GetString("lblSpuIds.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lblSpuIds, resources.GetString("lblSpuIds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblSpuIds, CType(resources.GetObject("lblSpuIds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblSpuIds, resources.GetString("lblSpuIds.HelpString"))
        Me.errPro.SetIconAlignment(Me.lblSpuIds, CType(resources.GetObject("lblSpuIds.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.lblSpuIds, CType(resources.GetObject("lblSpuIds.IconPadding"), Integer))
        Me.lblSpuIds.Name = "lblSpuIds"
        Me.HelpProvider1.SetShowHelp(Me.lblSpuIds, CType(resources.GetObject("lblSpuIds.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lblSpuIds, resources.GetString("lblSpuIds.ToolTip"))
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.errPro.SetError(Me.Label28, resources.GetString("Label28.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label28, resources.GetString("Label28.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label28, CType(resources.GetObject("Label28.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label28, resources.GetString("Label28.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label28, CType(resources.GetObject("Label28.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label28, CType(resources.GetObject("Label28.IconPadding"), Integer))
        Me.Label28.Name = "Label28"
        Me.HelpProvider1.SetShowHelp(Me.Label28, CType(resources.GetObject("Label28.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label28, resources.GetString("Label28.ToolTip"))
        '
        'txtRdsDesc
        '
        resources.ApplyResources(Me.txtRdsDesc, "txtRdsDesc")
        Me.txtRdsDesc.BackColor = System.Drawing.SystemColors.Window
        Me.errPro.SetError(Me.txtRdsDesc, resources.GetString("txtRdsDesc.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtRdsDesc, resources.GetString("txtRdsDesc.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtRdsDesc, CType(resources.GetObject("txtRdsDesc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtRdsDesc, resources.GetString("txtRdsDesc.HelpString"))
        Me.errPro.SetIconAlignment(Me.txtRdsDesc, CType(resources.GetObject("txtRdsDesc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.txtRdsDesc, CType(resources.GetObject("txtRdsDesc.IconPadding"), Integer))
        Me.txtRdsDesc.Name = "txtRdsDesc"
        Me.txtRdsDesc.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtRdsDesc, CType(resources.GetObject("txtRdsDesc.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtRdsDesc, resources.GetString("txtRdsDesc.ToolTip"))
        '
        'txtRdsName
        '
        resources.ApplyResources(Me.txtRdsName, "txtRdsName")
        Me.txtRdsName.BackColor = System.Drawing.SystemColors.Window
        Me.errPro.SetError(Me.txtRdsName, resources.GetString("txtRdsName.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtRdsName, resources.GetString("txtRdsName.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtRdsName, CType(resources.GetObject("txtRdsName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtRdsName, resources.GetString("txtRdsName.HelpString"))
        Me.errPro.SetIconAlignment(Me.txtRdsName, CType(resources.GetObject("txtRdsName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.txtRdsName, CType(resources.GetObject("txtRdsName.IconPadding"), Integer))
        Me.txtRdsName.Name = "txtRdsName"
        Me.txtRdsName.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtRdsName, CType(resources.GetObject("txtRdsName.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtRdsName, resources.GetString("txtRdsName.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.errPro.SetError(Me.Label2, resources.GetString("Label2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label2, resources.GetString("Label2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label2, CType(resources.GetObject("Label2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label2, resources.GetString("Label2.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label2, CType(resources.GetObject("Label2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label2, CType(resources.GetObject("Label2.IconPadding"), Integer))
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.errPro.SetError(Me.Label1, resources.GetString("Label1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, resources.GetString("Label1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label1, resources.GetString("Label1.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label1, CType(resources.GetObject("Label1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label1, CType(resources.GetObject("Label1.IconPadding"), Integer))
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'GroupBox7
        '
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Controls.Add(Me.btnCancel)
        Me.GroupBox7.Controls.Add(Me.btnDelRds)
        Me.GroupBox7.Controls.Add(Me.btnEdtRds)
        Me.GroupBox7.Controls.Add(Me.btnSaveRds)
        Me.GroupBox7.Controls.Add(Me.btnCopyRds)
        Me.GroupBox7.Controls.Add(Me.btnNewRds)
        Me.errPro.SetError(Me.GroupBox7, resources.GetString("GroupBox7.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox7, resources.GetString("GroupBox7.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox7, CType(resources.GetObject("GroupBox7.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox7, resources.GetString("GroupBox7.HelpString"))
        Me.errPro.SetIconAlignment(Me.GroupBox7, CType(resources.GetObject("GroupBox7.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.GroupBox7, CType(resources.GetObject("GroupBox7.IconPadding"), Integer))
        Me.GroupBox7.Name = "GroupBox7"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox7, CType(resources.GetObject("GroupBox7.ShowHelp"), Boolean))
        Me.GroupBox7.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox7, resources.GetString("GroupBox7.ToolTip"))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.CausesValidation = False
        Me.errPro.SetError(Me.btnCancel, resources.GetString("btnCancel.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCancel, resources.GetString("btnCancel.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCancel, CType(resources.GetObject("btnCancel.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCancel, resources.GetString("btnCancel.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnCancel, CType(resources.GetObject("btnCancel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnCancel, CType(resources.GetObject("btnCancel.IconPadding"), Integer))
        Me.btnCancel.Name = "btnCancel"
        Me.HelpProvider1.SetShowHelp(Me.btnCancel, CType(resources.GetObject("btnCancel.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        '
        'btnDelRds
        '
        resources.ApplyResources(Me.btnDelRds, "btnDelRds")
        Me.btnDelRds.CausesValidation = False
        Me.errPro.SetError(Me.btnDelRds, resources.GetString("btnDelRds.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelRds, resources.GetString("btnDelRds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelRds, CType(resources.GetObject("btnDelRds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDelRds, resources.GetString("btnDelRds.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnDelRds, CType(resources.GetObject("btnDelRds.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnDelRds, CType(resources.GetObject("btnDelRds.IconPadding"), Integer))
        Me.btnDelRds.Name = "btnDelRds"
        Me.HelpProvider1.SetShowHelp(Me.btnDelRds, CType(resources.GetObject("btnDelRds.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnDelRds, resources.GetString("btnDelRds.ToolTip"))
        '
        'btnEdtRds
        '
        resources.ApplyResources(Me.btnEdtRds, "btnEdtRds")
        Me.btnEdtRds.CausesValidation = False
        Me.errPro.SetError(Me.btnEdtRds, resources.GetString("btnEdtRds.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEdtRds, resources.GetString("btnEdtRds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEdtRds, CType(resources.GetObject("btnEdtRds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEdtRds, resources.GetString("btnEdtRds.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnEdtRds, CType(resources.GetObject("btnEdtRds.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnEdtRds, CType(resources.GetObject("btnEdtRds.IconPadding"), Integer))
        Me.btnEdtRds.Name = "btnEdtRds"
        Me.HelpProvider1.SetShowHelp(Me.btnEdtRds, CType(resources.GetObject("btnEdtRds.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnEdtRds, resources.GetString("btnEdtRds.ToolTip"))
        '
        'btnSaveRds
        '
        resources.ApplyResources(Me.btnSaveRds, "btnSaveRds")
        Me.errPro.SetError(Me.btnSaveRds, resources.GetString("btnSaveRds.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnSaveRds, resources.GetString("btnSaveRds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSaveRds, CType(resources.GetObject("btnSaveRds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSaveRds, resources.GetString("btnSaveRds.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnSaveRds, CType(resources.GetObject("btnSaveRds.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnSaveRds, CType(resources.GetObject("btnSaveRds.IconPadding"), Integer))
        Me.btnSaveRds.Name = "btnSaveRds"
        Me.HelpProvider1.SetShowHelp(Me.btnSaveRds, CType(resources.GetObject("btnSaveRds.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnSaveRds, resources.GetString("btnSaveRds.ToolTip"))
        '
        'btnCopyRds
        '
        resources.ApplyResources(Me.btnCopyRds, "btnCopyRds")
        Me.errPro.SetError(Me.btnCopyRds, resources.GetString("btnCopyRds.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCopyRds, resources.GetString("btnCopyRds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCopyRds, CType(resources.GetObject("btnCopyRds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCopyRds, resources.GetString("btnCopyRds.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnCopyRds, CType(resources.GetObject("btnCopyRds.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnCopyRds, CType(resources.GetObject("btnCopyRds.IconPadding"), Integer))
        Me.btnCopyRds.Name = "btnCopyRds"
        Me.HelpProvider1.SetShowHelp(Me.btnCopyRds, CType(resources.GetObject("btnCopyRds.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCopyRds, resources.GetString("btnCopyRds.ToolTip"))
        '
        'btnNewRds
        '
        resources.ApplyResources(Me.btnNewRds, "btnNewRds")
        Me.btnNewRds.CausesValidation = False
        Me.errPro.SetError(Me.btnNewRds, resources.GetString("btnNewRds.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnNewRds, resources.GetString("btnNewRds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnNewRds, CType(resources.GetObject("btnNewRds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnNewRds, resources.GetString("btnNewRds.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnNewRds, CType(resources.GetObject("btnNewRds.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnNewRds, CType(resources.GetObject("btnNewRds.IconPadding"), Integer))
        Me.btnNewRds.Name = "btnNewRds"
        Me.HelpProvider1.SetShowHelp(Me.btnNewRds, CType(resources.GetObject("btnNewRds.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnNewRds, resources.GetString("btnNewRds.ToolTip"))
        '
        'tpDgs
        '
        resources.ApplyResources(Me.tpDgs, "tpDgs")
        Me.tpDgs.Controls.Add(Me.GroupBox6)
        Me.tpDgs.Controls.Add(Me.Label26)
        Me.tpDgs.Controls.Add(Me.GroupBox4)
        Me.tpDgs.Controls.Add(Me.lstDgs)
        Me.HelpProvider1.SetHelpKeyword(Me.tpDgs, resources.GetString("tpDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tpDgs, CType(resources.GetObject("tpDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tpDgs, resources.GetString("tpDgs.HelpString"))
        Me.tpDgs.Name = "tpDgs"
        Me.HelpProvider1.SetShowHelp(Me.tpDgs, CType(resources.GetObject("tpDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.tpDgs, resources.GetString("tpDgs.ToolTip"))
        Me.tpDgs.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Controls.Add(Me.btnCancelDgs)
        Me.GroupBox6.Controls.Add(Me.btnDelDgs)
        Me.GroupBox6.Controls.Add(Me.btnSaveDgs)
        Me.GroupBox6.Controls.Add(Me.btnCopyDgs)
        Me.GroupBox6.Controls.Add(Me.btnNewDgs)
        Me.GroupBox6.Controls.Add(Me.btnEdtDgs)
        Me.errPro.SetError(Me.GroupBox6, resources.GetString("GroupBox6.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox6, resources.GetString("GroupBox6.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox6, CType(resources.GetObject("GroupBox6.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox6, resources.GetString("GroupBox6.HelpString"))
        Me.errPro.SetIconAlignment(Me.GroupBox6, CType(resources.GetObject("GroupBox6.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.GroupBox6, CType(resources.GetObject("GroupBox6.IconPadding"), Integer))
        Me.GroupBox6.Name = "GroupBox6"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox6, CType(resources.GetObject("GroupBox6.ShowHelp"), Boolean))
        Me.GroupBox6.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox6, resources.GetString("GroupBox6.ToolTip"))
        '
        'btnCancelDgs
        '
        resources.ApplyResources(Me.btnCancelDgs, "btnCancelDgs")
        Me.btnCancelDgs.CausesValidation = False
        Me.errPro.SetError(Me.btnCancelDgs, resources.GetString("btnCancelDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCancelDgs, resources.GetString("btnCancelDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCancelDgs, CType(resources.GetObject("btnCancelDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCancelDgs, resources.GetString("btnCancelDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnCancelDgs, CType(resources.GetObject("btnCancelDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnCancelDgs, CType(resources.GetObject("btnCancelDgs.IconPadding"), Integer))
        Me.btnCancelDgs.Name = "btnCancelDgs"
        Me.HelpProvider1.SetShowHelp(Me.btnCancelDgs, CType(resources.GetObject("btnCancelDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCancelDgs, resources.GetString("btnCancelDgs.ToolTip"))
        '
        'btnDelDgs
        '
        resources.ApplyResources(Me.btnDelDgs, "btnDelDgs")
        Me.errPro.SetError(Me.btnDelDgs, resources.GetString("btnDelDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelDgs, resources.GetString("btnDelDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelDgs, CType(resources.GetObject("btnDelDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDelDgs, resources.GetString("btnDelDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnDelDgs, CType(resources.GetObject("btnDelDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnDelDgs, CType(resources.GetObject("btnDelDgs.IconPadding"), Integer))
        Me.btnDelDgs.Name = "btnDelDgs"
        Me.HelpProvider1.SetShowHelp(Me.btnDelDgs, CType(resources.GetObject("btnDelDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnDelDgs, resources.GetString("btnDelDgs.ToolTip"))
        '
        'btnSaveDgs
        '
        resources.ApplyResources(Me.btnSaveDgs, "btnSaveDgs")
        Me.errPro.SetError(Me.btnSaveDgs, resources.GetString("btnSaveDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnSaveDgs, resources.GetString("btnSaveDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSaveDgs, CType(resources.GetObject("btnSaveDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSaveDgs, resources.GetString("btnSaveDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnSaveDgs, CType(resources.GetObject("btnSaveDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnSaveDgs, CType(resources.GetObject("btnSaveDgs.IconPadding"), Integer))
        Me.btnSaveDgs.Name = "btnSaveDgs"
        Me.HelpProvider1.SetShowHelp(Me.btnSaveDgs, CType(resources.GetObject("btnSaveDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnSaveDgs, resources.GetString("btnSaveDgs.ToolTip"))
        '
        'btnCopyDgs
        '
        resources.ApplyResources(Me.btnCopyDgs, "btnCopyDgs")
        Me.errPro.SetError(Me.btnCopyDgs, resources.GetString("btnCopyDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCopyDgs, resources.GetString("btnCopyDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCopyDgs, CType(resources.GetObject("btnCopyDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCopyDgs, resources.GetString("btnCopyDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnCopyDgs, CType(resources.GetObject("btnCopyDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnCopyDgs, CType(resources.GetObject("btnCopyDgs.IconPadding"), Integer))
        Me.btnCopyDgs.Name = "btnCopyDgs"
        Me.HelpProvider1.SetShowHelp(Me.btnCopyDgs, CType(resources.GetObject("btnCopyDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCopyDgs, resources.GetString("btnCopyDgs.ToolTip"))
        '
        'btnNewDgs
        '
        resources.ApplyResources(Me.btnNewDgs, "btnNewDgs")
        Me.errPro.SetError(Me.btnNewDgs, resources.GetString("btnNewDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnNewDgs, resources.GetString("btnNewDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnNewDgs, CType(resources.GetObject("btnNewDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnNewDgs, resources.GetString("btnNewDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnNewDgs, CType(resources.GetObject("btnNewDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnNewDgs, CType(resources.GetObject("btnNewDgs.IconPadding"), Integer))
        Me.btnNewDgs.Name = "btnNewDgs"
        Me.HelpProvider1.SetShowHelp(Me.btnNewDgs, CType(resources.GetObject("btnNewDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnNewDgs, resources.GetString("btnNewDgs.ToolTip"))
        '
        'btnEdtDgs
        '
        resources.ApplyResources(Me.btnEdtDgs, "btnEdtDgs")
        Me.errPro.SetError(Me.btnEdtDgs, resources.GetString("btnEdtDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEdtDgs, resources.GetString("btnEdtDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEdtDgs, CType(resources.GetObject("btnEdtDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEdtDgs, resources.GetString("btnEdtDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnEdtDgs, CType(resources.GetObject("btnEdtDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnEdtDgs, CType(resources.GetObject("btnEdtDgs.IconPadding"), Integer))
        Me.btnEdtDgs.Name = "btnEdtDgs"
        Me.HelpProvider1.SetShowHelp(Me.btnEdtDgs, CType(resources.GetObject("btnEdtDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnEdtDgs, resources.GetString("btnEdtDgs.ToolTip"))
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.errPro.SetError(Me.Label26, resources.GetString("Label26.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label26, resources.GetString("Label26.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label26, CType(resources.GetObject("Label26.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label26, resources.GetString("Label26.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label26, CType(resources.GetObject("Label26.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label26, CType(resources.GetObject("Label26.IconPadding"), Integer))
        Me.Label26.Name = "Label26"
        Me.HelpProvider1.SetShowHelp(Me.Label26, CType(resources.GetObject("Label26.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label26, resources.GetString("Label26.ToolTip"))
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.txtTssDgs)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.cbTrDgs)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.cbSpuGrpDgs)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.cbDtDgs)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.txtDgsDesc)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.txtDgsName)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.btnEditDE)
        Me.errPro.SetError(Me.GroupBox4, resources.GetString("GroupBox4.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox4, resources.GetString("GroupBox4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox4, CType(resources.GetObject("GroupBox4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox4, resources.GetString("GroupBox4.HelpString"))
        Me.errPro.SetIconAlignment(Me.GroupBox4, CType(resources.GetObject("GroupBox4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.GroupBox4, CType(resources.GetObject("GroupBox4.IconPadding"), Integer))
        Me.GroupBox4.Name = "GroupBox4"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox4, CType(resources.GetObject("GroupBox4.ShowHelp"), Boolean))
        Me.GroupBox4.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox4, resources.GetString("GroupBox4.ToolTip"))
        '
        'txtTssDgs
        '
        resources.ApplyResources(Me.txtTssDgs, "txtTssDgs")
        Me.txtTssDgs.BackColor = System.Drawing.SystemColors.Window
        Me.errPro.SetError(Me.txtTssDgs, resources.GetString("txtTssDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtTssDgs, resources.GetString("txtTssDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtTssDgs, CType(resources.GetObject("txtTssDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtTssDgs, resources.GetString("txtTssDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.txtTssDgs, CType(resources.GetObject("txtTssDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.txtTssDgs, CType(resources.GetObject("txtTssDgs.IconPadding"), Integer))
        Me.txtTssDgs.Name = "txtTssDgs"
        Me.txtTssDgs.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtTssDgs, CType(resources.GetObject("txtTssDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtTssDgs, resources.GetString("txtTssDgs.ToolTip"))
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.errPro.SetError(Me.Label21, resources.GetString("Label21.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label21, resources.GetString("Label21.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label21, CType(resources.GetObject("Label21.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label21, resources.GetString("Label21.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label21, CType(resources.GetObject("Label21.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label21, CType(resources.GetObject("Label21.IconPadding"), Integer))
        Me.Label21.Name = "Label21"
        Me.HelpProvider1.SetShowHelp(Me.Label21, CType(resources.GetObject("Label21.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label21, resources.GetString("Label21.ToolTip"))
        '
        'cbTrDgs
        '
        resources.ApplyResources(Me.cbTrDgs, "cbTrDgs")
        Me.cbTrDgs.BackColor = System.Drawing.SystemColors.Window
        Me.cbTrDgs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errPro.SetError(Me.cbTrDgs, resources.GetString("cbTrDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbTrDgs, resources.GetString("cbTrDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbTrDgs, CType(resources.GetObject("cbTrDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbTrDgs, resources.GetString("cbTrDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.cbTrDgs, CType(resources.GetObject("cbTrDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.cbTrDgs, CType(resources.GetObject("cbTrDgs.IconPadding"), Integer))
        Me.cbTrDgs.Name = "cbTrDgs"
        Me.HelpProvider1.SetShowHelp(Me.cbTrDgs, CType(resources.GetObject("cbTrDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbTrDgs, resources.GetString("cbTrDgs.ToolTip"))
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.errPro.SetError(Me.Label20, resources.GetString("Label20.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label20, resources.GetString("Label20.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label20, CType(resources.GetObject("Label20.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label20, resources.GetString("Label20.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label20, CType(resources.GetObject("Label20.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label20, CType(resources.GetObject("Label20.IconPadding"), Integer))
        Me.Label20.Name = "Label20"
        Me.HelpProvider1.SetShowHelp(Me.Label20, CType(resources.GetObject("Label20.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label20, resources.GetString("Label20.ToolTip"))
        '
        'cbSpuGrpDgs
        '
        resources.ApplyResources(Me.cbSpuGrpDgs, "cbSpuGrpDgs")
        Me.cbSpuGrpDgs.BackColor = System.Drawing.SystemColors.Window
        Me.cbSpuGrpDgs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errPro.SetError(Me.cbSpuGrpDgs, resources.GetString("cbSpuGrpDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbSpuGrpDgs, resources.GetString("cbSpuGrpDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbSpuGrpDgs, CType(resources.GetObject("cbSpuGrpDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbSpuGrpDgs, resources.GetString("cbSpuGrpDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.cbSpuGrpDgs, CType(resources.GetObject("cbSpuGrpDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.cbSpuGrpDgs, CType(resources.GetObject("cbSpuGrpDgs.IconPadding"), Integer))
        Me.cbSpuGrpDgs.Name = "cbSpuGrpDgs"
        Me.HelpProvider1.SetShowHelp(Me.cbSpuGrpDgs, CType(resources.GetObject("cbSpuGrpDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbSpuGrpDgs, resources.GetString("cbSpuGrpDgs.ToolTip"))
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.errPro.SetError(Me.Label19, resources.GetString("Label19.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label19, resources.GetString("Label19.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label19, CType(resources.GetObject("Label19.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label19, resources.GetString("Label19.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label19, CType(resources.GetObject("Label19.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label19, CType(resources.GetObject("Label19.IconPadding"), Integer))
        Me.Label19.Name = "Label19"
        Me.HelpProvider1.SetShowHelp(Me.Label19, CType(resources.GetObject("Label19.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label19, resources.GetString("Label19.ToolTip"))
        '
        'cbDtDgs
        '
        resources.ApplyResources(Me.cbDtDgs, "cbDtDgs")
        Me.cbDtDgs.BackColor = System.Drawing.SystemColors.Window
        Me.cbDtDgs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errPro.SetError(Me.cbDtDgs, resources.GetString("cbDtDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbDtDgs, resources.GetString("cbDtDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbDtDgs, CType(resources.GetObject("cbDtDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbDtDgs, resources.GetString("cbDtDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.cbDtDgs, CType(resources.GetObject("cbDtDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.cbDtDgs, CType(resources.GetObject("cbDtDgs.IconPadding"), Integer))
        Me.cbDtDgs.Name = "cbDtDgs"
        Me.HelpProvider1.SetShowHelp(Me.cbDtDgs, CType(resources.GetObject("cbDtDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbDtDgs, resources.GetString("cbDtDgs.ToolTip"))
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.errPro.SetError(Me.Label18, resources.GetString("Label18.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label18, resources.GetString("Label18.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label18, CType(resources.GetObject("Label18.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label18, resources.GetString("Label18.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label18, CType(resources.GetObject("Label18.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label18, CType(resources.GetObject("Label18.IconPadding"), Integer))
        Me.Label18.Name = "Label18"
        Me.HelpProvider1.SetShowHelp(Me.Label18, CType(resources.GetObject("Label18.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label18, resources.GetString("Label18.ToolTip"))
        '
        'txtDgsDesc
        '
        resources.ApplyResources(Me.txtDgsDesc, "txtDgsDesc")
        Me.txtDgsDesc.BackColor = System.Drawing.SystemColors.Window
        Me.errPro.SetError(Me.txtDgsDesc, resources.GetString("txtDgsDesc.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtDgsDesc, resources.GetString("txtDgsDesc.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtDgsDesc, CType(resources.GetObject("txtDgsDesc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtDgsDesc, resources.GetString("txtDgsDesc.HelpString"))
        Me.errPro.SetIconAlignment(Me.txtDgsDesc, CType(resources.GetObject("txtDgsDesc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.txtDgsDesc, CType(resources.GetObject("txtDgsDesc.IconPadding"), Integer))
        Me.txtDgsDesc.Name = "txtDgsDesc"
        Me.txtDgsDesc.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtDgsDesc, CType(resources.GetObject("txtDgsDesc.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtDgsDesc, resources.GetString("txtDgsDesc.ToolTip"))
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.errPro.SetError(Me.Label17, resources.GetString("Label17.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label17, resources.GetString("Label17.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label17, CType(resources.GetObject("Label17.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label17, resources.GetString("Label17.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label17, CType(resources.GetObject("Label17.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label17, CType(resources.GetObject("Label17.IconPadding"), Integer))
        Me.Label17.Name = "Label17"
        Me.HelpProvider1.SetShowHelp(Me.Label17, CType(resources.GetObject("Label17.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label17, resources.GetString("Label17.ToolTip"))
        '
        'txtDgsName
        '
        resources.ApplyResources(Me.txtDgsName, "txtDgsName")
        Me.txtDgsName.BackColor = System.Drawing.SystemColors.Window
        Me.errPro.SetError(Me.txtDgsName, resources.GetString("txtDgsName.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtDgsName, resources.GetString("txtDgsName.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtDgsName, CType(resources.GetObject("txtDgsName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtDgsName, resources.GetString("txtDgsName.HelpString"))
        Me.errPro.SetIconAlignment(Me.txtDgsName, CType(resources.GetObject("txtDgsName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.txtDgsName, CType(resources.GetObject("txtDgsName.IconPadding"), Integer))
        Me.txtDgsName.Name = "txtDgsName"
        Me.txtDgsName.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtDgsName, CType(resources.GetObject("txtDgsName.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtDgsName, resources.GetString("txtDgsName.ToolTip"))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.errPro.SetError(Me.Label16, resources.GetString("Label16.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label16, resources.GetString("Label16.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label16, CType(resources.GetObject("Label16.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label16, resources.GetString("Label16.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label16, CType(resources.GetObject("Label16.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label16, CType(resources.GetObject("Label16.IconPadding"), Integer))
        Me.Label16.Name = "Label16"
        Me.HelpProvider1.SetShowHelp(Me.Label16, CType(resources.GetObject("Label16.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label16, resources.GetString("Label16.ToolTip"))
        '
        'btnEditDE
        '
        resources.ApplyResources(Me.btnEditDE, "btnEditDE")
        Me.errPro.SetError(Me.btnEditDE, resources.GetString("btnEditDE.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEditDE, resources.GetString("btnEditDE.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEditDE, CType(resources.GetObject("btnEditDE.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEditDE, resources.GetString("btnEditDE.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnEditDE, CType(resources.GetObject("btnEditDE.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnEditDE, CType(resources.GetObject("btnEditDE.IconPadding"), Integer))
        Me.btnEditDE.Name = "btnEditDE"
        Me.HelpProvider1.SetShowHelp(Me.btnEditDE, CType(resources.GetObject("btnEditDE.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnEditDE, resources.GetString("btnEditDE.ToolTip"))
        '
        'lstDgs
        '
        resources.ApplyResources(Me.lstDgs, "lstDgs")
        Me.errPro.SetError(Me.lstDgs, resources.GetString("lstDgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstDgs, resources.GetString("lstDgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstDgs, CType(resources.GetObject("lstDgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstDgs, resources.GetString("lstDgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.lstDgs, CType(resources.GetObject("lstDgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.lstDgs, CType(resources.GetObject("lstDgs.IconPadding"), Integer))
        Me.lstDgs.Name = "lstDgs"
        Me.HelpProvider1.SetShowHelp(Me.lstDgs, CType(resources.GetObject("lstDgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lstDgs, resources.GetString("lstDgs.ToolTip"))
        '
        'tpTr
        '
        resources.ApplyResources(Me.tpTr, "tpTr")
        Me.tpTr.Controls.Add(Me.GroupBox8)
        Me.tpTr.Controls.Add(Me.Label27)
        Me.tpTr.Controls.Add(Me.GroupBox5)
        Me.tpTr.Controls.Add(Me.lstTr)
        Me.HelpProvider1.SetHelpKeyword(Me.tpTr, resources.GetString("tpTr.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tpTr, CType(resources.GetObject("tpTr.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tpTr, resources.GetString("tpTr.HelpString"))
        Me.tpTr.Name = "tpTr"
        Me.HelpProvider1.SetShowHelp(Me.tpTr, CType(resources.GetObject("tpTr.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.tpTr, resources.GetString("tpTr.ToolTip"))
        Me.tpTr.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Controls.Add(Me.btnCancelTr)
        Me.GroupBox8.Controls.Add(Me.btnDelTr)
        Me.GroupBox8.Controls.Add(Me.btnSaveTr)
        Me.GroupBox8.Controls.Add(Me.btnCopyTr)
        Me.GroupBox8.Controls.Add(Me.btnNewTr)
        Me.GroupBox8.Controls.Add(Me.btnEdtTr)
        Me.errPro.SetError(Me.GroupBox8, resources.GetString("GroupBox8.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox8, resources.GetString("GroupBox8.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox8, CType(resources.GetObject("GroupBox8.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox8, resources.GetString("GroupBox8.HelpString"))
        Me.errPro.SetIconAlignment(Me.GroupBox8, CType(resources.GetObject("GroupBox8.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.GroupBox8, CType(resources.GetObject("GroupBox8.IconPadding"), Integer))
        Me.GroupBox8.Name = "GroupBox8"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox8, CType(resources.GetObject("GroupBox8.ShowHelp"), Boolean))
        Me.GroupBox8.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox8, resources.GetString("GroupBox8.ToolTip"))
        '
        'btnCancelTr
        '
        resources.ApplyResources(Me.btnCancelTr, "btnCancelTr")
        Me.btnCancelTr.CausesValidation = False
        Me.errPro.SetError(Me.btnCancelTr, resources.GetString("btnCancelTr.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCancelTr, resources.GetString("btnCancelTr.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCancelTr, CType(resources.GetObject("btnCancelTr.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCancelTr, resources.GetString("btnCancelTr.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnCancelTr, CType(resources.GetObject("btnCancelTr.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnCancelTr, CType(resources.GetObject("btnCancelTr.IconPadding"), Integer))
        Me.btnCancelTr.Name = "btnCancelTr"
        Me.HelpProvider1.SetShowHelp(Me.btnCancelTr, CType(resources.GetObject("btnCancelTr.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCancelTr, resources.GetString("btnCancelTr.ToolTip"))
        '
        'btnDelTr
        '
        resources.ApplyResources(Me.btnDelTr, "btnDelTr")
        Me.errPro.SetError(Me.btnDelTr, resources.GetString("btnDelTr.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelTr, resources.GetString("btnDelTr.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelTr, CType(resources.GetObject("btnDelTr.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDelTr, resources.GetString("btnDelTr.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnDelTr, CType(resources.GetObject("btnDelTr.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnDelTr, CType(resources.GetObject("btnDelTr.IconPadding"), Integer))
        Me.btnDelTr.Name = "btnDelTr"
        Me.HelpProvider1.SetShowHelp(Me.btnDelTr, CType(resources.GetObject("btnDelTr.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnDelTr, resources.GetString("btnDelTr.ToolTip"))
        '
        'btnSaveTr
        '
        resources.ApplyResources(Me.btnSaveTr, "btnSaveTr")
        Me.errPro.SetError(Me.btnSaveTr, resources.GetString("btnSaveTr.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnSaveTr, resources.GetString("btnSaveTr.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSaveTr, CType(resources.GetObject("btnSaveTr.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSaveTr, resources.GetString("btnSaveTr.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnSaveTr, CType(resources.GetObject("btnSaveTr.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnSaveTr, CType(resources.GetObject("btnSaveTr.IconPadding"), Integer))
        Me.btnSaveTr.Name = "btnSaveTr"
        Me.HelpProvider1.SetShowHelp(Me.btnSaveTr, CType(resources.GetObject("btnSaveTr.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnSaveTr, resources.GetString("btnSaveTr.ToolTip"))
        '
        'btnCopyTr
        '
        resources.ApplyResources(Me.btnCopyTr, "btnCopyTr")
        Me.errPro.SetError(Me.btnCopyTr, resources.GetString("btnCopyTr.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCopyTr, resources.GetString("btnCopyTr.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCopyTr, CType(resources.GetObject("btnCopyTr.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCopyTr, resources.GetString("btnCopyTr.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnCopyTr, CType(resources.GetObject("btnCopyTr.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnCopyTr, CType(resources.GetObject("btnCopyTr.IconPadding"), Integer))
        Me.btnCopyTr.Name = "btnCopyTr"
        Me.HelpProvider1.SetShowHelp(Me.btnCopyTr, CType(resources.GetObject("btnCopyTr.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCopyTr, resources.GetString("btnCopyTr.ToolTip"))
        '
        'btnNewTr
        '
        resources.ApplyResources(Me.btnNewTr, "btnNewTr")
        Me.errPro.SetError(Me.btnNewTr, resources.GetString("btnNewTr.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnNewTr, resources.GetString("btnNewTr.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnNewTr, CType(resources.GetObject("btnNewTr.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnNewTr, resources.GetString("btnNewTr.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnNewTr, CType(resources.GetObject("btnNewTr.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnNewTr, CType(resources.GetObject("btnNewTr.IconPadding"), Integer))
        Me.btnNewTr.Name = "btnNewTr"
        Me.HelpProvider1.SetShowHelp(Me.btnNewTr, CType(resources.GetObject("btnNewTr.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnNewTr, resources.GetString("btnNewTr.ToolTip"))
        '
        'btnEdtTr
        '
        resources.ApplyResources(Me.btnEdtTr, "btnEdtTr")
        Me.errPro.SetError(Me.btnEdtTr, resources.GetString("btnEdtTr.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEdtTr, resources.GetString("btnEdtTr.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEdtTr, CType(resources.GetObject("btnEdtTr.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEdtTr, resources.GetString("btnEdtTr.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnEdtTr, CType(resources.GetObject("btnEdtTr.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnEdtTr, CType(resources.GetObject("btnEdtTr.IconPadding"), Integer))
        Me.btnEdtTr.Name = "btnEdtTr"
        Me.HelpProvider1.SetShowHelp(Me.btnEdtTr, CType(resources.GetObject("btnEdtTr.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnEdtTr, resources.GetString("btnEdtTr.ToolTip"))
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.errPro.SetError(Me.Label27, resources.GetString("Label27.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label27, resources.GetString("Label27.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label27, CType(resources.GetObject("Label27.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label27, resources.GetString("Label27.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label27, CType(resources.GetObject("Label27.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label27, CType(resources.GetObject("Label27.IconPadding"), Integer))
        Me.Label27.Name = "Label27"
        Me.HelpProvider1.SetShowHelp(Me.Label27, CType(resources.GetObject("Label27.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label27, resources.GetString("Label27.ToolTip"))
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Controls.Add(Me.cbForestType)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.btnEdtTranRule)
        Me.GroupBox5.Controls.Add(Me.txtTrDesc)
        Me.GroupBox5.Controls.Add(Me.Label25)
        Me.GroupBox5.Controls.Add(Me.txtTrName)
        Me.GroupBox5.Controls.Add(Me.Label24)
        Me.GroupBox5.Controls.Add(Me.cbSpuGrpTr)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.cbDtTr)
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.errPro.SetError(Me.GroupBox5, resources.GetString("GroupBox5.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox5, resources.GetString("GroupBox5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox5, CType(resources.GetObject("GroupBox5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox5, resources.GetString("GroupBox5.HelpString"))
        Me.errPro.SetIconAlignment(Me.GroupBox5, CType(resources.GetObject("GroupBox5.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.GroupBox5, CType(resources.GetObject("GroupBox5.IconPadding"), Integer))
        Me.GroupBox5.Name = "GroupBox5"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox5, CType(resources.GetObject("GroupBox5.ShowHelp"), Boolean))
        Me.GroupBox5.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox5, resources.GetString("GroupBox5.ToolTip"))
        '
        'cbForestType
        '
        resources.ApplyResources(Me.cbForestType, "cbForestType")
        Me.cbForestType.BackColor = System.Drawing.SystemColors.Window
        Me.cbForestType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errPro.SetError(Me.cbForestType, resources.GetString("cbForestType.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbForestType, resources.GetString("cbForestType.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbForestType, CType(resources.GetObject("cbForestType.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbForestType, resources.GetString("cbForestType.HelpString"))
        Me.errPro.SetIconAlignment(Me.cbForestType, CType(resources.GetObject("cbForestType.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.cbForestType, CType(resources.GetObject("cbForestType.IconPadding"), Integer))
        Me.cbForestType.Name = "cbForestType"
        Me.HelpProvider1.SetShowHelp(Me.cbForestType, CType(resources.GetObject("cbForestType.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbForestType, resources.GetString("cbForestType.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.errPro.SetError(Me.Label6, resources.GetString("Label6.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label6, resources.GetString("Label6.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label6, CType(resources.GetObject("Label6.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label6, resources.GetString("Label6.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label6, CType(resources.GetObject("Label6.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label6, CType(resources.GetObject("Label6.IconPadding"), Integer))
        Me.Label6.Name = "Label6"
        Me.HelpProvider1.SetShowHelp(Me.Label6, CType(resources.GetObject("Label6.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'btnEdtTranRule
        '
        resources.ApplyResources(Me.btnEdtTranRule, "btnEdtTranRule")
        Me.errPro.SetError(Me.btnEdtTranRule, resources.GetString("btnEdtTranRule.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEdtTranRule, resources.GetString("btnEdtTranRule.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEdtTranRule, CType(resources.GetObject("btnEdtTranRule.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEdtTranRule, resources.GetString("btnEdtTranRule.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnEdtTranRule, CType(resources.GetObject("btnEdtTranRule.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnEdtTranRule, CType(resources.GetObject("btnEdtTranRule.IconPadding"), Integer))
        Me.btnEdtTranRule.Name = "btnEdtTranRule"
        Me.HelpProvider1.SetShowHelp(Me.btnEdtTranRule, CType(resources.GetObject("btnEdtTranRule.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnEdtTranRule, resources.GetString("btnEdtTranRule.ToolTip"))
        '
        'txtTrDesc
        '
        resources.ApplyResources(Me.txtTrDesc, "txtTrDesc")
        Me.txtTrDesc.BackColor = System.Drawing.SystemColors.Window
        Me.errPro.SetError(Me.txtTrDesc, resources.GetString("txtTrDesc.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtTrDesc, resources.GetString("txtTrDesc.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtTrDesc, CType(resources.GetObject("txtTrDesc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtTrDesc, resources.GetString("txtTrDesc.HelpString"))
        Me.errPro.SetIconAlignment(Me.txtTrDesc, CType(resources.GetObject("txtTrDesc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.txtTrDesc, CType(resources.GetObject("txtTrDesc.IconPadding"), Integer))
        Me.txtTrDesc.Name = "txtTrDesc"
        Me.txtTrDesc.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtTrDesc, CType(resources.GetObject("txtTrDesc.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtTrDesc, resources.GetString("txtTrDesc.ToolTip"))
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.errPro.SetError(Me.Label25, resources.GetString("Label25.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label25, resources.GetString("Label25.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label25, CType(resources.GetObject("Label25.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label25, resources.GetString("Label25.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label25, CType(resources.GetObject("Label25.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label25, CType(resources.GetObject("Label25.IconPadding"), Integer))
        Me.Label25.Name = "Label25"
        Me.HelpProvider1.SetShowHelp(Me.Label25, CType(resources.GetObject("Label25.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label25, resources.GetString("Label25.ToolTip"))
        '
        'txtTrName
        '
        resources.ApplyResources(Me.txtTrName, "txtTrName")
        Me.txtTrName.BackColor = System.Drawing.SystemColors.Window
        Me.errPro.SetError(Me.txtTrName, resources.GetString("txtTrName.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtTrName, resources.GetString("txtTrName.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtTrName, CType(resources.GetObject("txtTrName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtTrName, resources.GetString("txtTrName.HelpString"))
        Me.errPro.SetIconAlignment(Me.txtTrName, CType(resources.GetObject("txtTrName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.txtTrName, CType(resources.GetObject("txtTrName.IconPadding"), Integer))
        Me.txtTrName.Name = "txtTrName"
        Me.txtTrName.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtTrName, CType(resources.GetObject("txtTrName.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtTrName, resources.GetString("txtTrName.ToolTip"))
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.errPro.SetError(Me.Label24, resources.GetString("Label24.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label24, resources.GetString("Label24.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label24, CType(resources.GetObject("Label24.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label24, resources.GetString("Label24.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label24, CType(resources.GetObject("Label24.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label24, CType(resources.GetObject("Label24.IconPadding"), Integer))
        Me.Label24.Name = "Label24"
        Me.HelpProvider1.SetShowHelp(Me.Label24, CType(resources.GetObject("Label24.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label24, resources.GetString("Label24.ToolTip"))
        '
        'cbSpuGrpTr
        '
        resources.ApplyResources(Me.cbSpuGrpTr, "cbSpuGrpTr")
        Me.cbSpuGrpTr.BackColor = System.Drawing.SystemColors.Window
        Me.cbSpuGrpTr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errPro.SetError(Me.cbSpuGrpTr, resources.GetString("cbSpuGrpTr.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbSpuGrpTr, resources.GetString("cbSpuGrpTr.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbSpuGrpTr, CType(resources.GetObject("cbSpuGrpTr.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbSpuGrpTr, resources.GetString("cbSpuGrpTr.HelpString"))
        Me.errPro.SetIconAlignment(Me.cbSpuGrpTr, CType(resources.GetObject("cbSpuGrpTr.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.cbSpuGrpTr, CType(resources.GetObject("cbSpuGrpTr.IconPadding"), Integer))
        Me.cbSpuGrpTr.Name = "cbSpuGrpTr"
        Me.HelpProvider1.SetShowHelp(Me.cbSpuGrpTr, CType(resources.GetObject("cbSpuGrpTr.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbSpuGrpTr, resources.GetString("cbSpuGrpTr.ToolTip"))
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.errPro.SetError(Me.Label23, resources.GetString("Label23.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label23, resources.GetString("Label23.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label23, CType(resources.GetObject("Label23.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label23, resources.GetString("Label23.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label23, CType(resources.GetObject("Label23.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label23, CType(resources.GetObject("Label23.IconPadding"), Integer))
        Me.Label23.Name = "Label23"
        Me.HelpProvider1.SetShowHelp(Me.Label23, CType(resources.GetObject("Label23.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label23, resources.GetString("Label23.ToolTip"))
        '
        'cbDtTr
        '
        resources.ApplyResources(Me.cbDtTr, "cbDtTr")
        Me.cbDtTr.BackColor = System.Drawing.SystemColors.Window
        Me.cbDtTr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errPro.SetError(Me.cbDtTr, resources.GetString("cbDtTr.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbDtTr, resources.GetString("cbDtTr.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbDtTr, CType(resources.GetObject("cbDtTr.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbDtTr, resources.GetString("cbDtTr.HelpString"))
        Me.errPro.SetIconAlignment(Me.cbDtTr, CType(resources.GetObject("cbDtTr.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.cbDtTr, CType(resources.GetObject("cbDtTr.IconPadding"), Integer))
        Me.cbDtTr.Name = "cbDtTr"
        Me.HelpProvider1.SetShowHelp(Me.cbDtTr, CType(resources.GetObject("cbDtTr.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbDtTr, resources.GetString("cbDtTr.ToolTip"))
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.errPro.SetError(Me.Label22, resources.GetString("Label22.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label22, resources.GetString("Label22.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label22, CType(resources.GetObject("Label22.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label22, resources.GetString("Label22.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label22, CType(resources.GetObject("Label22.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label22, CType(resources.GetObject("Label22.IconPadding"), Integer))
        Me.Label22.Name = "Label22"
        Me.HelpProvider1.SetShowHelp(Me.Label22, CType(resources.GetObject("Label22.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label22, resources.GetString("Label22.ToolTip"))
        '
        'lstTr
        '
        resources.ApplyResources(Me.lstTr, "lstTr")
        Me.errPro.SetError(Me.lstTr, resources.GetString("lstTr.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstTr, resources.GetString("lstTr.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstTr, CType(resources.GetObject("lstTr.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstTr, resources.GetString("lstTr.HelpString"))
        Me.errPro.SetIconAlignment(Me.lstTr, CType(resources.GetObject("lstTr.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.lstTr, CType(resources.GetObject("lstTr.IconPadding"), Integer))
        Me.lstTr.Name = "lstTr"
        Me.HelpProvider1.SetShowHelp(Me.lstTr, CType(resources.GetObject("lstTr.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lstTr, resources.GetString("lstTr.ToolTip"))
        '
        'Splitter1
        '
        resources.ApplyResources(Me.Splitter1, "Splitter1")
        Me.errPro.SetError(Me.Splitter1, resources.GetString("Splitter1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Splitter1, resources.GetString("Splitter1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Splitter1, CType(resources.GetObject("Splitter1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Splitter1, resources.GetString("Splitter1.HelpString"))
        Me.errPro.SetIconAlignment(Me.Splitter1, CType(resources.GetObject("Splitter1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Splitter1, CType(resources.GetObject("Splitter1.IconPadding"), Integer))
        Me.Splitter1.Name = "Splitter1"
        Me.HelpProvider1.SetShowHelp(Me.Splitter1, CType(resources.GetObject("Splitter1.ShowHelp"), Boolean))
        Me.Splitter1.TabStop = False
        Me.tips.SetToolTip(Me.Splitter1, resources.GetString("Splitter1.ToolTip"))
        '
        'ContainerControl2
        '
        resources.ApplyResources(Me.ContainerControl2, "ContainerControl2")
        Me.ContainerControl2.Controls.Add(Me.tvDisturbance)
        Me.ContainerControl2.Controls.Add(Me.GroupBox3)
        Me.errPro.SetError(Me.ContainerControl2, resources.GetString("ContainerControl2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ContainerControl2, resources.GetString("ContainerControl2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ContainerControl2, resources.GetString("ContainerControl2.HelpString"))
        Me.errPro.SetIconAlignment(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.IconPadding"), Integer))
        Me.ContainerControl2.Name = "ContainerControl2"
        Me.HelpProvider1.SetShowHelp(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.ContainerControl2, resources.GetString("ContainerControl2.ToolTip"))
        '
        'tvDisturbance
        '
        resources.ApplyResources(Me.tvDisturbance, "tvDisturbance")
        Me.tvDisturbance.ContextMenu = Me.conMnu
        Me.errPro.SetError(Me.tvDisturbance, resources.GetString("tvDisturbance.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.tvDisturbance, resources.GetString("tvDisturbance.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tvDisturbance, CType(resources.GetObject("tvDisturbance.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tvDisturbance, resources.GetString("tvDisturbance.HelpString"))
        Me.tvDisturbance.HideSelection = False
        Me.errPro.SetIconAlignment(Me.tvDisturbance, CType(resources.GetObject("tvDisturbance.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.tvDisturbance, CType(resources.GetObject("tvDisturbance.IconPadding"), Integer))
        Me.tvDisturbance.ItemHeight = 16
        Me.tvDisturbance.Name = "tvDisturbance"
        Me.HelpProvider1.SetShowHelp(Me.tvDisturbance, CType(resources.GetObject("tvDisturbance.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.tvDisturbance, resources.GetString("tvDisturbance.ToolTip"))
        '
        'conMnu
        '
        Me.conMnu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2})
        resources.ApplyResources(Me.conMnu, "conMnu")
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
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.cbDtTree)
        Me.GroupBox3.Controls.Add(Me.rdoBy)
        Me.GroupBox3.Controls.Add(Me.rdoAll)
        Me.errPro.SetError(Me.GroupBox3, resources.GetString("GroupBox3.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox3, resources.GetString("GroupBox3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox3, CType(resources.GetObject("GroupBox3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox3, resources.GetString("GroupBox3.HelpString"))
        Me.errPro.SetIconAlignment(Me.GroupBox3, CType(resources.GetObject("GroupBox3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.GroupBox3, CType(resources.GetObject("GroupBox3.IconPadding"), Integer))
        Me.GroupBox3.Name = "GroupBox3"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox3, CType(resources.GetObject("GroupBox3.ShowHelp"), Boolean))
        Me.GroupBox3.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox3, resources.GetString("GroupBox3.ToolTip"))
        '
        'cbDtTree
        '
        resources.ApplyResources(Me.cbDtTree, "cbDtTree")
        Me.cbDtTree.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errPro.SetError(Me.cbDtTree, resources.GetString("cbDtTree.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbDtTree, resources.GetString("cbDtTree.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbDtTree, CType(resources.GetObject("cbDtTree.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbDtTree, resources.GetString("cbDtTree.HelpString"))
        Me.errPro.SetIconAlignment(Me.cbDtTree, CType(resources.GetObject("cbDtTree.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.cbDtTree, CType(resources.GetObject("cbDtTree.IconPadding"), Integer))
        Me.cbDtTree.Name = "cbDtTree"
        Me.HelpProvider1.SetShowHelp(Me.cbDtTree, CType(resources.GetObject("cbDtTree.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbDtTree, resources.GetString("cbDtTree.ToolTip"))
        '
        'rdoBy
        '
        resources.ApplyResources(Me.rdoBy, "rdoBy")
        Me.errPro.SetError(Me.rdoBy, resources.GetString("rdoBy.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.rdoBy, resources.GetString("rdoBy.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rdoBy, CType(resources.GetObject("rdoBy.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rdoBy, resources.GetString("rdoBy.HelpString"))
        Me.errPro.SetIconAlignment(Me.rdoBy, CType(resources.GetObject("rdoBy.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.rdoBy, CType(resources.GetObject("rdoBy.IconPadding"), Integer))
        Me.rdoBy.Name = "rdoBy"
        Me.HelpProvider1.SetShowHelp(Me.rdoBy, CType(resources.GetObject("rdoBy.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.rdoBy, resources.GetString("rdoBy.ToolTip"))
        '
        'rdoAll
        '
        resources.ApplyResources(Me.rdoAll, "rdoAll")
        Me.errPro.SetError(Me.rdoAll, resources.GetString("rdoAll.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.rdoAll, resources.GetString("rdoAll.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rdoAll, CType(resources.GetObject("rdoAll.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rdoAll, resources.GetString("rdoAll.HelpString"))
        Me.errPro.SetIconAlignment(Me.rdoAll, CType(resources.GetObject("rdoAll.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.rdoAll, CType(resources.GetObject("rdoAll.IconPadding"), Integer))
        Me.rdoAll.Name = "rdoAll"
        Me.HelpProvider1.SetShowHelp(Me.rdoAll, CType(resources.GetObject("rdoAll.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.rdoAll, resources.GetString("rdoAll.ToolTip"))
        '
        'txtMultiplier
        '
        resources.ApplyResources(Me.txtMultiplier, "txtMultiplier")
        Me.txtMultiplier.BackColor = System.Drawing.SystemColors.HighlightText
        Me.errPro.SetError(Me.txtMultiplier, resources.GetString("txtMultiplier.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtMultiplier, resources.GetString("txtMultiplier.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtMultiplier, CType(resources.GetObject("txtMultiplier.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtMultiplier, resources.GetString("txtMultiplier.HelpString"))
        Me.errPro.SetIconAlignment(Me.txtMultiplier, CType(resources.GetObject("txtMultiplier.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.txtMultiplier, CType(resources.GetObject("txtMultiplier.IconPadding"), Integer))
        Me.txtMultiplier.Name = "txtMultiplier"
        Me.txtMultiplier.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtMultiplier, CType(resources.GetObject("txtMultiplier.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtMultiplier, resources.GetString("txtMultiplier.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.errPro.SetError(Me.Label4, resources.GetString("Label4.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label4, resources.GetString("Label4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label4, CType(resources.GetObject("Label4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label4, resources.GetString("Label4.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label4, CType(resources.GetObject("Label4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label4, CType(resources.GetObject("Label4.IconPadding"), Integer))
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'errPro
        '
        Me.errPro.ContainerControl = Me
        resources.ApplyResources(Me.errPro, "errPro")
        '
        'tips
        '
        Me.tips.ShowAlways = True
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'FrmDistAssumptionComposer
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.ContainerControl1)
        Me.errPro.SetError(Me, resources.GetString("$this.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.errPro.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
        Me.Name = "FrmDistAssumptionComposer"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.ContainerControl1.ResumeLayout(False)
        Me.tbCtlDist.ResumeLayout(False)
        Me.tpRds.ResumeLayout(False)
        Me.tpRds.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.tpDgs.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.tpTr.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ContainerControl2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.errPro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
