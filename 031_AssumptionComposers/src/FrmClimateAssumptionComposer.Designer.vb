Partial Class FrmClimateAssumptionComposer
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

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
           Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmClimateAssumptionComposer))
		Me.ContainerControl1 = New System.Windows.Forms.ContainerControl()
		Me.tbCtrl = New System.Windows.Forms.TabControl()
		Me.TabPage1 = New System.Windows.Forms.TabPage()
		Me.PictureBox2 = New System.Windows.Forms.PictureBox()
		Me.PictureBox1 = New System.Windows.Forms.PictureBox()
		Me.chkSpuGrp = New System.Windows.Forms.CheckBox()
		Me.btnAddAva = New System.Windows.Forms.Button()
		Me.btnRemoveApp = New System.Windows.Forms.Button()
		Me.lstAvaSpuGrpClms = New System.Windows.Forms.ListBox()
		Me.lstAppSpuGrpClms = New System.Windows.Forms.ListBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.cbRcSpuGrp = New System.Windows.Forms.ComboBox()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.txtRcDesc = New System.Windows.Forms.TextBox()
		Me.txtRcName = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.btnAddRc = New System.Windows.Forms.Button()
		Me.btnCopyRc = New System.Windows.Forms.Button()
		Me.btnEditRc = New System.Windows.Forms.Button()
		Me.btnDelRc = New System.Windows.Forms.Button()
		Me.btnSaveRc = New System.Windows.Forms.Button()
		Me.TabPage2 = New System.Windows.Forms.TabPage()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.GroupBox4 = New System.Windows.Forms.GroupBox()
		Me.txtSpuRcDesc = New System.Windows.Forms.TextBox()
		Me.txtSpuRcName = New System.Windows.Forms.TextBox()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.cbSpuGrp = New System.Windows.Forms.ComboBox()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.btnEdtClm = New System.Windows.Forms.Button()
		Me.lstSpuGrpClms = New System.Windows.Forms.ListBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.btnCancelSpuRc = New System.Windows.Forms.Button()
		Me.btnAddSpuRc = New System.Windows.Forms.Button()
		Me.btnCopySpuRc = New System.Windows.Forms.Button()
		Me.btnEditSpuRc = New System.Windows.Forms.Button()
		Me.btnDelSpuRc = New System.Windows.Forms.Button()
		Me.btnSaveSpuRc = New System.Windows.Forms.Button()
		Me.Splitter1 = New System.Windows.Forms.Splitter()
		Me.ContainerControl2 = New System.Windows.Forms.ContainerControl()
		Me.trvClm = New System.Windows.Forms.TreeView()
		Me.conMnu = New System.Windows.Forms.ContextMenu()
		Me.MenuItem1 = New System.Windows.Forms.MenuItem()
		Me.MenuItem2 = New System.Windows.Forms.MenuItem()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.err = New System.Windows.Forms.ErrorProvider(Me.components)
		Me.tips = New System.Windows.Forms.ToolTip(Me.components)
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
		Me.ContainerControl1.SuspendLayout()
		Me.tbCtrl.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel1.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.TabPage2.SuspendLayout()
		Me.GroupBox4.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.ContainerControl2.SuspendLayout()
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
		Me.tbCtrl.Name = "tbCtrl"
		Me.tbCtrl.SelectedIndex = 0
		Me.HelpProvider1.SetShowHelp(Me.tbCtrl, CType(resources.GetObject("tbCtrl.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.tbCtrl, resources.GetString("tbCtrl.ToolTip"))
		'
		'TabPage1
		'
		resources.ApplyResources(Me.TabPage1, "TabPage1")
		Me.TabPage1.Controls.Add(Me.PictureBox2)
		Me.TabPage1.Controls.Add(Me.PictureBox1)
		Me.TabPage1.Controls.Add(Me.chkSpuGrp)
		Me.TabPage1.Controls.Add(Me.btnAddAva)
		Me.TabPage1.Controls.Add(Me.btnRemoveApp)
		Me.TabPage1.Controls.Add(Me.lstAvaSpuGrpClms)
		Me.TabPage1.Controls.Add(Me.lstAppSpuGrpClms)
		Me.TabPage1.Controls.Add(Me.Label5)
		Me.TabPage1.Controls.Add(Me.Label4)
		Me.TabPage1.Controls.Add(Me.GroupBox2)
		Me.TabPage1.Controls.Add(Me.cbRcSpuGrp)
		Me.TabPage1.Controls.Add(Me.Panel1)
		Me.TabPage1.Controls.Add(Me.GroupBox3)
		Me.HelpProvider1.SetHelpKeyword(Me.TabPage1, resources.GetString("TabPage1.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.TabPage1, CType(resources.GetObject("TabPage1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.TabPage1, resources.GetString("TabPage1.HelpString"))
		Me.TabPage1.Name = "TabPage1"
		Me.HelpProvider1.SetShowHelp(Me.TabPage1, CType(resources.GetObject("TabPage1.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.TabPage1, resources.GetString("TabPage1.ToolTip"))
		Me.TabPage1.UseVisualStyleBackColor = True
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
		'lstAvaSpuGrpClms
		'
		resources.ApplyResources(Me.lstAvaSpuGrpClms, "lstAvaSpuGrpClms")
		Me.err.SetError(Me.lstAvaSpuGrpClms, resources.GetString("lstAvaSpuGrpClms.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.lstAvaSpuGrpClms, resources.GetString("lstAvaSpuGrpClms.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.lstAvaSpuGrpClms, CType(resources.GetObject("lstAvaSpuGrpClms.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.lstAvaSpuGrpClms, resources.GetString("lstAvaSpuGrpClms.HelpString"))
		Me.err.SetIconAlignment(Me.lstAvaSpuGrpClms, CType(resources.GetObject("lstAvaSpuGrpClms.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.lstAvaSpuGrpClms, CType(resources.GetObject("lstAvaSpuGrpClms.IconPadding"), Integer))
		Me.lstAvaSpuGrpClms.Name = "lstAvaSpuGrpClms"
		Me.HelpProvider1.SetShowHelp(Me.lstAvaSpuGrpClms, CType(resources.GetObject("lstAvaSpuGrpClms.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.lstAvaSpuGrpClms, resources.GetString("lstAvaSpuGrpClms.ToolTip"))
		'
		'lstAppSpuGrpClms
		'
		resources.ApplyResources(Me.lstAppSpuGrpClms, "lstAppSpuGrpClms")
		Me.err.SetError(Me.lstAppSpuGrpClms, resources.GetString("lstAppSpuGrpClms.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.lstAppSpuGrpClms, resources.GetString("lstAppSpuGrpClms.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.lstAppSpuGrpClms, CType(resources.GetObject("lstAppSpuGrpClms.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.lstAppSpuGrpClms, resources.GetString("lstAppSpuGrpClms.HelpString"))
		Me.err.SetIconAlignment(Me.lstAppSpuGrpClms, CType(resources.GetObject("lstAppSpuGrpClms.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.lstAppSpuGrpClms, CType(resources.GetObject("lstAppSpuGrpClms.IconPadding"), Integer))
		Me.lstAppSpuGrpClms.Name = "lstAppSpuGrpClms"
		Me.HelpProvider1.SetShowHelp(Me.lstAppSpuGrpClms, CType(resources.GetObject("lstAppSpuGrpClms.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.lstAppSpuGrpClms, resources.GetString("lstAppSpuGrpClms.ToolTip"))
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
		'cbRcSpuGrp
		'
		resources.ApplyResources(Me.cbRcSpuGrp, "cbRcSpuGrp")
		Me.cbRcSpuGrp.BackColor = System.Drawing.SystemColors.Window
		Me.cbRcSpuGrp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.err.SetError(Me.cbRcSpuGrp, resources.GetString("cbRcSpuGrp.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.cbRcSpuGrp, resources.GetString("cbRcSpuGrp.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.cbRcSpuGrp, CType(resources.GetObject("cbRcSpuGrp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.cbRcSpuGrp, resources.GetString("cbRcSpuGrp.HelpString"))
		Me.err.SetIconAlignment(Me.cbRcSpuGrp, CType(resources.GetObject("cbRcSpuGrp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.cbRcSpuGrp, CType(resources.GetObject("cbRcSpuGrp.IconPadding"), Integer))
		Me.cbRcSpuGrp.Name = "cbRcSpuGrp"
		Me.HelpProvider1.SetShowHelp(Me.cbRcSpuGrp, CType(resources.GetObject("cbRcSpuGrp.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.cbRcSpuGrp, resources.GetString("cbRcSpuGrp.ToolTip"))
		'
		'Panel1
		'
		resources.ApplyResources(Me.Panel1, "Panel1")
		Me.Panel1.Controls.Add(Me.txtRcDesc)
		Me.Panel1.Controls.Add(Me.txtRcName)
		Me.Panel1.Controls.Add(Me.Label2)
		Me.Panel1.Controls.Add(Me.Label3)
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
		'txtRcDesc
		'
		resources.ApplyResources(Me.txtRcDesc, "txtRcDesc")
		Me.txtRcDesc.BackColor = System.Drawing.SystemColors.Window
		Me.err.SetError(Me.txtRcDesc, resources.GetString("txtRcDesc.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtRcDesc, resources.GetString("txtRcDesc.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtRcDesc, CType(resources.GetObject("txtRcDesc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtRcDesc, resources.GetString("txtRcDesc.HelpString"))
		Me.err.SetIconAlignment(Me.txtRcDesc, CType(resources.GetObject("txtRcDesc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.txtRcDesc, CType(resources.GetObject("txtRcDesc.IconPadding"), Integer))
		Me.txtRcDesc.Name = "txtRcDesc"
		Me.txtRcDesc.ReadOnly = True
		Me.HelpProvider1.SetShowHelp(Me.txtRcDesc, CType(resources.GetObject("txtRcDesc.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.txtRcDesc, resources.GetString("txtRcDesc.ToolTip"))
		'
		'txtRcName
		'
		resources.ApplyResources(Me.txtRcName, "txtRcName")
		Me.txtRcName.BackColor = System.Drawing.SystemColors.Window
		Me.err.SetError(Me.txtRcName, resources.GetString("txtRcName.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtRcName, resources.GetString("txtRcName.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtRcName, CType(resources.GetObject("txtRcName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtRcName, resources.GetString("txtRcName.HelpString"))
		Me.err.SetIconAlignment(Me.txtRcName, CType(resources.GetObject("txtRcName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.txtRcName, CType(resources.GetObject("txtRcName.IconPadding"), Integer))
		Me.txtRcName.Name = "txtRcName"
		Me.txtRcName.ReadOnly = True
		Me.HelpProvider1.SetShowHelp(Me.txtRcName, CType(resources.GetObject("txtRcName.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.txtRcName, resources.GetString("txtRcName.ToolTip"))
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
		'GroupBox3
		'
		resources.ApplyResources(Me.GroupBox3, "GroupBox3")
		Me.GroupBox3.Controls.Add(Me.btnCancel)
		Me.GroupBox3.Controls.Add(Me.btnAddRc)
		Me.GroupBox3.Controls.Add(Me.btnCopyRc)
		Me.GroupBox3.Controls.Add(Me.btnEditRc)
		Me.GroupBox3.Controls.Add(Me.btnDelRc)
		Me.GroupBox3.Controls.Add(Me.btnSaveRc)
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
		'btnAddRc
		'
		resources.ApplyResources(Me.btnAddRc, "btnAddRc")
		Me.err.SetError(Me.btnAddRc, resources.GetString("btnAddRc.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnAddRc, resources.GetString("btnAddRc.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnAddRc, CType(resources.GetObject("btnAddRc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnAddRc, resources.GetString("btnAddRc.HelpString"))
		Me.err.SetIconAlignment(Me.btnAddRc, CType(resources.GetObject("btnAddRc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.btnAddRc, CType(resources.GetObject("btnAddRc.IconPadding"), Integer))
		Me.btnAddRc.Name = "btnAddRc"
		Me.HelpProvider1.SetShowHelp(Me.btnAddRc, CType(resources.GetObject("btnAddRc.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.btnAddRc, resources.GetString("btnAddRc.ToolTip"))
		'
		'btnCopyRc
		'
		resources.ApplyResources(Me.btnCopyRc, "btnCopyRc")
		Me.err.SetError(Me.btnCopyRc, resources.GetString("btnCopyRc.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnCopyRc, resources.GetString("btnCopyRc.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnCopyRc, CType(resources.GetObject("btnCopyRc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnCopyRc, resources.GetString("btnCopyRc.HelpString"))
		Me.err.SetIconAlignment(Me.btnCopyRc, CType(resources.GetObject("btnCopyRc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.btnCopyRc, CType(resources.GetObject("btnCopyRc.IconPadding"), Integer))
		Me.btnCopyRc.Name = "btnCopyRc"
		Me.HelpProvider1.SetShowHelp(Me.btnCopyRc, CType(resources.GetObject("btnCopyRc.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.btnCopyRc, resources.GetString("btnCopyRc.ToolTip"))
		'
		'btnEditRc
		'
		resources.ApplyResources(Me.btnEditRc, "btnEditRc")
		Me.err.SetError(Me.btnEditRc, resources.GetString("btnEditRc.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnEditRc, resources.GetString("btnEditRc.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnEditRc, CType(resources.GetObject("btnEditRc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnEditRc, resources.GetString("btnEditRc.HelpString"))
		Me.err.SetIconAlignment(Me.btnEditRc, CType(resources.GetObject("btnEditRc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.btnEditRc, CType(resources.GetObject("btnEditRc.IconPadding"), Integer))
		Me.btnEditRc.Name = "btnEditRc"
		Me.HelpProvider1.SetShowHelp(Me.btnEditRc, CType(resources.GetObject("btnEditRc.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.btnEditRc, resources.GetString("btnEditRc.ToolTip"))
		'
		'btnDelRc
		'
		resources.ApplyResources(Me.btnDelRc, "btnDelRc")
		Me.err.SetError(Me.btnDelRc, resources.GetString("btnDelRc.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnDelRc, resources.GetString("btnDelRc.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnDelRc, CType(resources.GetObject("btnDelRc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnDelRc, resources.GetString("btnDelRc.HelpString"))
		Me.err.SetIconAlignment(Me.btnDelRc, CType(resources.GetObject("btnDelRc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.btnDelRc, CType(resources.GetObject("btnDelRc.IconPadding"), Integer))
		Me.btnDelRc.Name = "btnDelRc"
		Me.HelpProvider1.SetShowHelp(Me.btnDelRc, CType(resources.GetObject("btnDelRc.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.btnDelRc, resources.GetString("btnDelRc.ToolTip"))
		'
		'btnSaveRc
		'
		resources.ApplyResources(Me.btnSaveRc, "btnSaveRc")
		Me.err.SetError(Me.btnSaveRc, resources.GetString("btnSaveRc.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnSaveRc, resources.GetString("btnSaveRc.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnSaveRc, CType(resources.GetObject("btnSaveRc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnSaveRc, resources.GetString("btnSaveRc.HelpString"))
		Me.err.SetIconAlignment(Me.btnSaveRc, CType(resources.GetObject("btnSaveRc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.btnSaveRc, CType(resources.GetObject("btnSaveRc.IconPadding"), Integer))
		Me.btnSaveRc.Name = "btnSaveRc"
		Me.HelpProvider1.SetShowHelp(Me.btnSaveRc, CType(resources.GetObject("btnSaveRc.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.btnSaveRc, resources.GetString("btnSaveRc.ToolTip"))
		'
		'TabPage2
		'
		resources.ApplyResources(Me.TabPage2, "TabPage2")
		Me.TabPage2.Controls.Add(Me.Label6)
		Me.TabPage2.Controls.Add(Me.GroupBox4)
		Me.TabPage2.Controls.Add(Me.lstSpuGrpClms)
		Me.TabPage2.Controls.Add(Me.GroupBox1)
		Me.HelpProvider1.SetHelpKeyword(Me.TabPage2, resources.GetString("TabPage2.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.TabPage2, CType(resources.GetObject("TabPage2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.TabPage2, resources.GetString("TabPage2.HelpString"))
		Me.TabPage2.Name = "TabPage2"
		Me.HelpProvider1.SetShowHelp(Me.TabPage2, CType(resources.GetObject("TabPage2.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.TabPage2, resources.GetString("TabPage2.ToolTip"))
		Me.TabPage2.UseVisualStyleBackColor = True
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
		'GroupBox4
		'
		resources.ApplyResources(Me.GroupBox4, "GroupBox4")
		Me.GroupBox4.Controls.Add(Me.txtSpuRcDesc)
		Me.GroupBox4.Controls.Add(Me.txtSpuRcName)
		Me.GroupBox4.Controls.Add(Me.Label9)
		Me.GroupBox4.Controls.Add(Me.Label10)
		Me.GroupBox4.Controls.Add(Me.cbSpuGrp)
		Me.GroupBox4.Controls.Add(Me.Label11)
		Me.GroupBox4.Controls.Add(Me.btnEdtClm)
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
		'txtSpuRcDesc
		'
		resources.ApplyResources(Me.txtSpuRcDesc, "txtSpuRcDesc")
		Me.txtSpuRcDesc.BackColor = System.Drawing.SystemColors.Window
		Me.err.SetError(Me.txtSpuRcDesc, resources.GetString("txtSpuRcDesc.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtSpuRcDesc, resources.GetString("txtSpuRcDesc.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtSpuRcDesc, CType(resources.GetObject("txtSpuRcDesc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtSpuRcDesc, resources.GetString("txtSpuRcDesc.HelpString"))
		Me.err.SetIconAlignment(Me.txtSpuRcDesc, CType(resources.GetObject("txtSpuRcDesc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.txtSpuRcDesc, CType(resources.GetObject("txtSpuRcDesc.IconPadding"), Integer))
		Me.txtSpuRcDesc.Name = "txtSpuRcDesc"
		Me.txtSpuRcDesc.ReadOnly = True
		Me.HelpProvider1.SetShowHelp(Me.txtSpuRcDesc, CType(resources.GetObject("txtSpuRcDesc.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.txtSpuRcDesc, resources.GetString("txtSpuRcDesc.ToolTip"))
		'
		'txtSpuRcName
		'
		resources.ApplyResources(Me.txtSpuRcName, "txtSpuRcName")
		Me.txtSpuRcName.BackColor = System.Drawing.SystemColors.Window
		Me.err.SetError(Me.txtSpuRcName, resources.GetString("txtSpuRcName.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.txtSpuRcName, resources.GetString("txtSpuRcName.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.txtSpuRcName, CType(resources.GetObject("txtSpuRcName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.txtSpuRcName, resources.GetString("txtSpuRcName.HelpString"))
		Me.err.SetIconAlignment(Me.txtSpuRcName, CType(resources.GetObject("txtSpuRcName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.txtSpuRcName, CType(resources.GetObject("txtSpuRcName.IconPadding"), Integer))
		Me.txtSpuRcName.Name = "txtSpuRcName"
		Me.txtSpuRcName.ReadOnly = True
		Me.HelpProvider1.SetShowHelp(Me.txtSpuRcName, CType(resources.GetObject("txtSpuRcName.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.txtSpuRcName, resources.GetString("txtSpuRcName.ToolTip"))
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
		'btnEdtClm
		'
		resources.ApplyResources(Me.btnEdtClm, "btnEdtClm")
		Me.err.SetError(Me.btnEdtClm, resources.GetString("btnEdtClm.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnEdtClm, resources.GetString("btnEdtClm.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnEdtClm, CType(resources.GetObject("btnEdtClm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnEdtClm, resources.GetString("btnEdtClm.HelpString"))
		Me.err.SetIconAlignment(Me.btnEdtClm, CType(resources.GetObject("btnEdtClm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.btnEdtClm, CType(resources.GetObject("btnEdtClm.IconPadding"), Integer))
		Me.btnEdtClm.Name = "btnEdtClm"
		Me.HelpProvider1.SetShowHelp(Me.btnEdtClm, CType(resources.GetObject("btnEdtClm.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.btnEdtClm, resources.GetString("btnEdtClm.ToolTip"))
		'
		'lstSpuGrpClms
		'
		resources.ApplyResources(Me.lstSpuGrpClms, "lstSpuGrpClms")
		Me.err.SetError(Me.lstSpuGrpClms, resources.GetString("lstSpuGrpClms.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.lstSpuGrpClms, resources.GetString("lstSpuGrpClms.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.lstSpuGrpClms, CType(resources.GetObject("lstSpuGrpClms.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.lstSpuGrpClms, resources.GetString("lstSpuGrpClms.HelpString"))
		Me.err.SetIconAlignment(Me.lstSpuGrpClms, CType(resources.GetObject("lstSpuGrpClms.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.lstSpuGrpClms, CType(resources.GetObject("lstSpuGrpClms.IconPadding"), Integer))
		Me.lstSpuGrpClms.Name = "lstSpuGrpClms"
		Me.HelpProvider1.SetShowHelp(Me.lstSpuGrpClms, CType(resources.GetObject("lstSpuGrpClms.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.lstSpuGrpClms, resources.GetString("lstSpuGrpClms.ToolTip"))
		'
		'GroupBox1
		'
		resources.ApplyResources(Me.GroupBox1, "GroupBox1")
		Me.GroupBox1.Controls.Add(Me.btnCancelSpuRc)
		Me.GroupBox1.Controls.Add(Me.btnAddSpuRc)
		Me.GroupBox1.Controls.Add(Me.btnCopySpuRc)
		Me.GroupBox1.Controls.Add(Me.btnEditSpuRc)
		Me.GroupBox1.Controls.Add(Me.btnDelSpuRc)
		Me.GroupBox1.Controls.Add(Me.btnSaveSpuRc)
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
		'btnCancelSpuRc
		'
		resources.ApplyResources(Me.btnCancelSpuRc, "btnCancelSpuRc")
		Me.err.SetError(Me.btnCancelSpuRc, resources.GetString("btnCancelSpuRc.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnCancelSpuRc, resources.GetString("btnCancelSpuRc.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnCancelSpuRc, CType(resources.GetObject("btnCancelSpuRc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnCancelSpuRc, resources.GetString("btnCancelSpuRc.HelpString"))
		Me.err.SetIconAlignment(Me.btnCancelSpuRc, CType(resources.GetObject("btnCancelSpuRc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.btnCancelSpuRc, CType(resources.GetObject("btnCancelSpuRc.IconPadding"), Integer))
		Me.btnCancelSpuRc.Name = "btnCancelSpuRc"
		Me.HelpProvider1.SetShowHelp(Me.btnCancelSpuRc, CType(resources.GetObject("btnCancelSpuRc.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.btnCancelSpuRc, resources.GetString("btnCancelSpuRc.ToolTip"))
		'
		'btnAddSpuRc
		'
		resources.ApplyResources(Me.btnAddSpuRc, "btnAddSpuRc")
		Me.err.SetError(Me.btnAddSpuRc, resources.GetString("btnAddSpuRc.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnAddSpuRc, resources.GetString("btnAddSpuRc.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnAddSpuRc, CType(resources.GetObject("btnAddSpuRc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnAddSpuRc, resources.GetString("btnAddSpuRc.HelpString"))
		Me.err.SetIconAlignment(Me.btnAddSpuRc, CType(resources.GetObject("btnAddSpuRc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.btnAddSpuRc, CType(resources.GetObject("btnAddSpuRc.IconPadding"), Integer))
		Me.btnAddSpuRc.Name = "btnAddSpuRc"
		Me.HelpProvider1.SetShowHelp(Me.btnAddSpuRc, CType(resources.GetObject("btnAddSpuRc.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.btnAddSpuRc, resources.GetString("btnAddSpuRc.ToolTip"))
		'
		'btnCopySpuRc
		'
		resources.ApplyResources(Me.btnCopySpuRc, "btnCopySpuRc")
		Me.err.SetError(Me.btnCopySpuRc, resources.GetString("btnCopySpuRc.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnCopySpuRc, resources.GetString("btnCopySpuRc.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnCopySpuRc, CType(resources.GetObject("btnCopySpuRc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnCopySpuRc, resources.GetString("btnCopySpuRc.HelpString"))
		Me.err.SetIconAlignment(Me.btnCopySpuRc, CType(resources.GetObject("btnCopySpuRc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.btnCopySpuRc, CType(resources.GetObject("btnCopySpuRc.IconPadding"), Integer))
		Me.btnCopySpuRc.Name = "btnCopySpuRc"
		Me.HelpProvider1.SetShowHelp(Me.btnCopySpuRc, CType(resources.GetObject("btnCopySpuRc.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.btnCopySpuRc, resources.GetString("btnCopySpuRc.ToolTip"))
		'
		'btnEditSpuRc
		'
		resources.ApplyResources(Me.btnEditSpuRc, "btnEditSpuRc")
		Me.err.SetError(Me.btnEditSpuRc, resources.GetString("btnEditSpuRc.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnEditSpuRc, resources.GetString("btnEditSpuRc.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnEditSpuRc, CType(resources.GetObject("btnEditSpuRc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnEditSpuRc, resources.GetString("btnEditSpuRc.HelpString"))
		Me.err.SetIconAlignment(Me.btnEditSpuRc, CType(resources.GetObject("btnEditSpuRc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.btnEditSpuRc, CType(resources.GetObject("btnEditSpuRc.IconPadding"), Integer))
		Me.btnEditSpuRc.Name = "btnEditSpuRc"
		Me.HelpProvider1.SetShowHelp(Me.btnEditSpuRc, CType(resources.GetObject("btnEditSpuRc.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.btnEditSpuRc, resources.GetString("btnEditSpuRc.ToolTip"))
		'
		'btnDelSpuRc
		'
		resources.ApplyResources(Me.btnDelSpuRc, "btnDelSpuRc")
		Me.err.SetError(Me.btnDelSpuRc, resources.GetString("btnDelSpuRc.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnDelSpuRc, resources.GetString("btnDelSpuRc.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnDelSpuRc, CType(resources.GetObject("btnDelSpuRc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnDelSpuRc, resources.GetString("btnDelSpuRc.HelpString"))
		Me.err.SetIconAlignment(Me.btnDelSpuRc, CType(resources.GetObject("btnDelSpuRc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.btnDelSpuRc, CType(resources.GetObject("btnDelSpuRc.IconPadding"), Integer))
		Me.btnDelSpuRc.Name = "btnDelSpuRc"
		Me.HelpProvider1.SetShowHelp(Me.btnDelSpuRc, CType(resources.GetObject("btnDelSpuRc.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.btnDelSpuRc, resources.GetString("btnDelSpuRc.ToolTip"))
		'
		'btnSaveSpuRc
		'
		resources.ApplyResources(Me.btnSaveSpuRc, "btnSaveSpuRc")
		Me.err.SetError(Me.btnSaveSpuRc, resources.GetString("btnSaveSpuRc.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.btnSaveSpuRc, resources.GetString("btnSaveSpuRc.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.btnSaveSpuRc, CType(resources.GetObject("btnSaveSpuRc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.btnSaveSpuRc, resources.GetString("btnSaveSpuRc.HelpString"))
		Me.err.SetIconAlignment(Me.btnSaveSpuRc, CType(resources.GetObject("btnSaveSpuRc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.btnSaveSpuRc, CType(resources.GetObject("btnSaveSpuRc.IconPadding"), Integer))
		Me.btnSaveSpuRc.Name = "btnSaveSpuRc"
		Me.HelpProvider1.SetShowHelp(Me.btnSaveSpuRc, CType(resources.GetObject("btnSaveSpuRc.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.btnSaveSpuRc, resources.GetString("btnSaveSpuRc.ToolTip"))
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
		Me.ContainerControl2.Controls.Add(Me.trvClm)
		Me.ContainerControl2.Controls.Add(Me.Label1)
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
		'trvClm
		'
		resources.ApplyResources(Me.trvClm, "trvClm")
		Me.trvClm.ContextMenu = Me.conMnu
		Me.err.SetError(Me.trvClm, resources.GetString("trvClm.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me.trvClm, resources.GetString("trvClm.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me.trvClm, CType(resources.GetObject("trvClm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me.trvClm, resources.GetString("trvClm.HelpString"))
		Me.trvClm.HideSelection = False
		Me.err.SetIconAlignment(Me.trvClm, CType(resources.GetObject("trvClm.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me.trvClm, CType(resources.GetObject("trvClm.IconPadding"), Integer))
		Me.trvClm.ItemHeight = 16
		Me.trvClm.Name = "trvClm"
		Me.HelpProvider1.SetShowHelp(Me.trvClm, CType(resources.GetObject("trvClm.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me.trvClm, resources.GetString("trvClm.ToolTip"))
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
		'err
		'
		Me.err.ContainerControl = Me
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
		'FrmClimateAssumptionComposer
		'
		resources.ApplyResources(Me, "$this")
		Me.Controls.Add(Me.ContainerControl1)
		Me.err.SetError(Me, resources.GetString("$this.Error"))
		Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
		Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
		Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
		Me.err.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
		Me.err.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
		Me.Name = "FrmClimateAssumptionComposer"
		Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
		Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
		Me.ContainerControl1.ResumeLayout(False)
		Me.tbCtrl.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.GroupBox3.ResumeLayout(False)
		Me.TabPage2.ResumeLayout(False)
		Me.GroupBox4.ResumeLayout(False)
		Me.GroupBox4.PerformLayout()
		Me.GroupBox1.ResumeLayout(False)
		Me.ContainerControl2.ResumeLayout(False)
		CType(Me.err, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents ContainerControl1 As System.Windows.Forms.ContainerControl
	Friend WithEvents ContainerControl2 As System.Windows.Forms.ContainerControl
	Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents trvClm As System.Windows.Forms.TreeView
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents btnAddRc As System.Windows.Forms.Button
	Friend WithEvents btnCopyRc As System.Windows.Forms.Button
	Friend WithEvents btnEditRc As System.Windows.Forms.Button
	Friend WithEvents btnDelRc As System.Windows.Forms.Button
	Friend WithEvents btnSaveRc As System.Windows.Forms.Button
	Friend WithEvents btnAddSpuRc As System.Windows.Forms.Button
	Friend WithEvents btnCopySpuRc As System.Windows.Forms.Button
	Friend WithEvents btnEditSpuRc As System.Windows.Forms.Button
	Friend WithEvents btnDelSpuRc As System.Windows.Forms.Button
	Friend WithEvents btnSaveSpuRc As System.Windows.Forms.Button
	Friend WithEvents txtRcName As System.Windows.Forms.TextBox
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents txtRcDesc As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents chkSpuGrp As System.Windows.Forms.CheckBox
	Friend WithEvents btnAddAva As System.Windows.Forms.Button
	Friend WithEvents btnRemoveApp As System.Windows.Forms.Button
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents cbRcSpuGrp As System.Windows.Forms.ComboBox
	Friend WithEvents lstAvaSpuGrpClms As System.Windows.Forms.ListBox
	Friend WithEvents lstAppSpuGrpClms As System.Windows.Forms.ListBox
       Friend WithEvents lstSpuGrpClms As System.Windows.Forms.ListBox
	Friend WithEvents conMnu As System.Windows.Forms.ContextMenu
	Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
	Friend WithEvents err As System.Windows.Forms.ErrorProvider
	Friend WithEvents btnEdtClm As System.Windows.Forms.Button
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents cbSpuGrp As System.Windows.Forms.ComboBox
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents txtSpuRcDesc As System.Windows.Forms.TextBox
	Friend WithEvents txtSpuRcName As System.Windows.Forms.TextBox
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents tips As System.Windows.Forms.ToolTip
	Friend WithEvents btnCancelSpuRc As System.Windows.Forms.Button
	Friend WithEvents Label6 As System.Windows.Forms.Label
       Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents tbCtrl As System.Windows.Forms.TabControl
	Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
       Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
       Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

   End Class
