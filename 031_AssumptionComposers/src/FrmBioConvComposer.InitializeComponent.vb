Partial Class FrmBioConvComposer
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBioConvComposer))
        Me.err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnEditPars = New System.Windows.Forms.Button()
        Me.btnUpdateVb = New System.Windows.Forms.Button()
        Me.btnEditBioPar = New System.Windows.Forms.Button()
        Me.btnUpdateBc = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.txtDesc = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpBtns = New System.Windows.Forms.GroupBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgBioToCarbon = New System.Windows.Forms.DataGrid()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.c3 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.c1 = New System.Windows.Forms.TextBox()
        Me.c2 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.b3 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.b2 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.b1 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.low_branches_prop = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.low_stemwood_prop = New System.Windows.Forms.TextBox()
        Me.high_stemwood_prop = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.high_branches_prop = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.high_foliage_prop = New System.Windows.Forms.TextBox()
        Me.high_stembark_prop = New System.Windows.Forms.TextBox()
        Me.low_foliage_prop = New System.Windows.Forms.TextBox()
        Me.low_stembark_prop = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.a3 = New System.Windows.Forms.TextBox()
        Me.a2 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.a1 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cap_sap = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.k_sap = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.b_sap = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.a_sap = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cap_nonmerch = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.k_nonmerch = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.b_nonmerch = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.a_nonmerch = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.cbSpecies = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cbSpus = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.max_volume = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.min_volume = New System.Windows.Forms.TextBox()
        Me.B = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.A = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ContainerControl2 = New System.Windows.Forms.ContainerControl()
        Me.lstBioConver = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ContainerControl1 = New System.Windows.Forms.ContainerControl()
        Me.DataGridBoolColumn1 = New System.Windows.Forms.DataGridBoolColumn()
        Me.DataGridBoolColumn2 = New System.Windows.Forms.DataGridBoolColumn()
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout
        Me.TabPage3.SuspendLayout
        Me.grpBtns.SuspendLayout
        Me.TabPage2.SuspendLayout
        CType(Me.dgBioToCarbon, System.ComponentModel.ISupportInitialize).BeginInit
        Me.TabPage1.SuspendLayout
        Me.GroupBox7.SuspendLayout
        Me.GroupBox2.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.GroupBox6.SuspendLayout
        Me.GroupBox5.SuspendLayout
        Me.GroupBox4.SuspendLayout
        Me.GroupBox9.SuspendLayout
        Me.GroupBox3.SuspendLayout
        Me.ContainerControl2.SuspendLayout
        Me.ContainerControl1.SuspendLayout
        Me.SuspendLayout
        '
        'err
        '
        Me.err.ContainerControl = Me
        resources.ApplyResources(Me.err, "err")
        '
        'btnEditPars
        '
        resources.ApplyResources(Me.btnEditPars, "btnEditPars")
        Me.err.SetError(Me.btnEditPars, resources.GetString("btnEditPars.Error"))
        Me.err.SetIconAlignment(Me.btnEditPars, CType(resources.GetObject("btnEditPars.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnEditPars, CType(resources.GetObject("btnEditPars.IconPadding"),Integer))
        Me.btnEditPars.Name = "btnEditPars"
        Me.tips.SetToolTip(Me.btnEditPars, resources.GetString("btnEditPars.ToolTip"))
        '
        'btnUpdateVb
        '
        resources.ApplyResources(Me.btnUpdateVb, "btnUpdateVb")
        Me.err.SetError(Me.btnUpdateVb, resources.GetString("btnUpdateVb.Error"))
        Me.err.SetIconAlignment(Me.btnUpdateVb, CType(resources.GetObject("btnUpdateVb.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnUpdateVb, CType(resources.GetObject("btnUpdateVb.IconPadding"),Integer))
        Me.btnUpdateVb.Name = "btnUpdateVb"
        Me.tips.SetToolTip(Me.btnUpdateVb, resources.GetString("btnUpdateVb.ToolTip"))
        '
        'btnEditBioPar
        '
        resources.ApplyResources(Me.btnEditBioPar, "btnEditBioPar")
        Me.err.SetError(Me.btnEditBioPar, resources.GetString("btnEditBioPar.Error"))
        Me.err.SetIconAlignment(Me.btnEditBioPar, CType(resources.GetObject("btnEditBioPar.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnEditBioPar, CType(resources.GetObject("btnEditBioPar.IconPadding"),Integer))
        Me.btnEditBioPar.Name = "btnEditBioPar"
        Me.tips.SetToolTip(Me.btnEditBioPar, resources.GetString("btnEditBioPar.ToolTip"))
        '
        'btnUpdateBc
        '
        resources.ApplyResources(Me.btnUpdateBc, "btnUpdateBc")
        Me.err.SetError(Me.btnUpdateBc, resources.GetString("btnUpdateBc.Error"))
        Me.err.SetIconAlignment(Me.btnUpdateBc, CType(resources.GetObject("btnUpdateBc.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnUpdateBc, CType(resources.GetObject("btnUpdateBc.IconPadding"),Integer))
        Me.btnUpdateBc.Name = "btnUpdateBc"
        Me.tips.SetToolTip(Me.btnUpdateBc, resources.GetString("btnUpdateBc.ToolTip"))
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.err.SetError(Me.btnAdd, resources.GetString("btnAdd.Error"))
        Me.err.SetIconAlignment(Me.btnAdd, CType(resources.GetObject("btnAdd.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnAdd, CType(resources.GetObject("btnAdd.IconPadding"),Integer))
        Me.btnAdd.Name = "btnAdd"
        Me.tips.SetToolTip(Me.btnAdd, resources.GetString("btnAdd.ToolTip"))
        '
        'btnCopy
        '
        resources.ApplyResources(Me.btnCopy, "btnCopy")
        Me.err.SetError(Me.btnCopy, resources.GetString("btnCopy.Error"))
        Me.err.SetIconAlignment(Me.btnCopy, CType(resources.GetObject("btnCopy.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnCopy, CType(resources.GetObject("btnCopy.IconPadding"),Integer))
        Me.btnCopy.Name = "btnCopy"
        Me.tips.SetToolTip(Me.btnCopy, resources.GetString("btnCopy.ToolTip"))
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.err.SetError(Me.btnEdit, resources.GetString("btnEdit.Error"))
        Me.err.SetIconAlignment(Me.btnEdit, CType(resources.GetObject("btnEdit.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnEdit, CType(resources.GetObject("btnEdit.IconPadding"),Integer))
        Me.btnEdit.Name = "btnEdit"
        Me.tips.SetToolTip(Me.btnEdit, resources.GetString("btnEdit.ToolTip"))
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.err.SetError(Me.btnDelete, resources.GetString("btnDelete.Error"))
        Me.err.SetIconAlignment(Me.btnDelete, CType(resources.GetObject("btnDelete.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnDelete, CType(resources.GetObject("btnDelete.IconPadding"),Integer))
        Me.btnDelete.Name = "btnDelete"
        Me.tips.SetToolTip(Me.btnDelete, resources.GetString("btnDelete.ToolTip"))
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.err.SetError(Me.btnSave, resources.GetString("btnSave.Error"))
        Me.err.SetIconAlignment(Me.btnSave, CType(resources.GetObject("btnSave.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnSave, CType(resources.GetObject("btnSave.IconPadding"),Integer))
        Me.btnSave.Name = "btnSave"
        Me.tips.SetToolTip(Me.btnSave, resources.GetString("btnSave.ToolTip"))
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.err.SetError(Me.TabControl1, resources.GetString("TabControl1.Error"))
        Me.err.SetIconAlignment(Me.TabControl1, CType(resources.GetObject("TabControl1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.TabControl1, CType(resources.GetObject("TabControl1.IconPadding"),Integer))
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.tips.SetToolTip(Me.TabControl1, resources.GetString("TabControl1.ToolTip"))
        '
        'TabPage3
        '
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Controls.Add(Me.txtDesc)
        Me.TabPage3.Controls.Add(Me.txtName)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.grpBtns)
        Me.TabPage3.Name = "TabPage3"
        Me.tips.SetToolTip(Me.TabPage3, resources.GetString("TabPage3.ToolTip"))
        '
        'txtDesc
        '
        resources.ApplyResources(Me.txtDesc, "txtDesc")
        Me.txtDesc.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.txtDesc, resources.GetString("txtDesc.Error"))
        Me.err.SetIconAlignment(Me.txtDesc, CType(resources.GetObject("txtDesc.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.txtDesc, CType(resources.GetObject("txtDesc.IconPadding"),Integer))
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ReadOnly = true
        Me.tips.SetToolTip(Me.txtDesc, resources.GetString("txtDesc.ToolTip"))
        '
        'txtName
        '
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.txtName, resources.GetString("txtName.Error"))
        Me.err.SetIconAlignment(Me.txtName, CType(resources.GetObject("txtName.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.txtName, CType(resources.GetObject("txtName.IconPadding"),Integer))
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = true
        Me.tips.SetToolTip(Me.txtName, resources.GetString("txtName.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.err.SetError(Me.Label3, resources.GetString("Label3.Error"))
        Me.err.SetIconAlignment(Me.Label3, CType(resources.GetObject("Label3.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label3, CType(resources.GetObject("Label3.IconPadding"),Integer))
        Me.Label3.Name = "Label3"
        Me.tips.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.err.SetError(Me.Label2, resources.GetString("Label2.Error"))
        Me.err.SetIconAlignment(Me.Label2, CType(resources.GetObject("Label2.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label2, CType(resources.GetObject("Label2.IconPadding"),Integer))
        Me.Label2.Name = "Label2"
        Me.tips.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'grpBtns
        '
        resources.ApplyResources(Me.grpBtns, "grpBtns")
        Me.grpBtns.Controls.Add(Me.btnCancel)
        Me.grpBtns.Controls.Add(Me.btnAdd)
        Me.grpBtns.Controls.Add(Me.btnCopy)
        Me.grpBtns.Controls.Add(Me.btnEdit)
        Me.grpBtns.Controls.Add(Me.btnDelete)
        Me.grpBtns.Controls.Add(Me.btnSave)
        Me.err.SetError(Me.grpBtns, resources.GetString("grpBtns.Error"))
        Me.err.SetIconAlignment(Me.grpBtns, CType(resources.GetObject("grpBtns.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.grpBtns, CType(resources.GetObject("grpBtns.IconPadding"),Integer))
        Me.grpBtns.Name = "grpBtns"
        Me.grpBtns.TabStop = false
        Me.tips.SetToolTip(Me.grpBtns, resources.GetString("grpBtns.ToolTip"))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.err.SetError(Me.btnCancel, resources.GetString("btnCancel.Error"))
        Me.err.SetIconAlignment(Me.btnCancel, CType(resources.GetObject("btnCancel.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnCancel, CType(resources.GetObject("btnCancel.IconPadding"),Integer))
        Me.btnCancel.Name = "btnCancel"
        Me.tips.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Controls.Add(Me.btnEditBioPar)
        Me.TabPage2.Controls.Add(Me.dgBioToCarbon)
        Me.TabPage2.Controls.Add(Me.btnUpdateBc)
        Me.TabPage2.Name = "TabPage2"
        Me.tips.SetToolTip(Me.TabPage2, resources.GetString("TabPage2.ToolTip"))
        '
        'dgBioToCarbon
        '
        resources.ApplyResources(Me.dgBioToCarbon, "dgBioToCarbon")
        Me.dgBioToCarbon.AllowSorting = false
        Me.dgBioToCarbon.CaptionBackColor = System.Drawing.SystemColors.Control
        Me.dgBioToCarbon.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgBioToCarbon.CaptionVisible = false
        Me.dgBioToCarbon.DataMember = ""
        Me.err.SetError(Me.dgBioToCarbon, resources.GetString("dgBioToCarbon.Error"))
        Me.dgBioToCarbon.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.err.SetIconAlignment(Me.dgBioToCarbon, CType(resources.GetObject("dgBioToCarbon.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.dgBioToCarbon, CType(resources.GetObject("dgBioToCarbon.IconPadding"),Integer))
        Me.dgBioToCarbon.Name = "dgBioToCarbon"
        Me.dgBioToCarbon.ReadOnly = true
        Me.tips.SetToolTip(Me.dgBioToCarbon, resources.GetString("dgBioToCarbon.ToolTip"))
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.GroupBox7)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.btnEditPars)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Controls.Add(Me.btnUpdateVb)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Name = "TabPage1"
        Me.tips.SetToolTip(Me.TabPage1, resources.GetString("TabPage1.ToolTip"))
        '
        'GroupBox7
        '
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Controls.Add(Me.Label26)
        Me.GroupBox7.Controls.Add(Me.c3)
        Me.GroupBox7.Controls.Add(Me.Label27)
        Me.GroupBox7.Controls.Add(Me.Label25)
        Me.GroupBox7.Controls.Add(Me.c1)
        Me.GroupBox7.Controls.Add(Me.c2)
        Me.err.SetError(Me.GroupBox7, resources.GetString("GroupBox7.Error"))
        Me.err.SetIconAlignment(Me.GroupBox7, CType(resources.GetObject("GroupBox7.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox7, CType(resources.GetObject("GroupBox7.IconPadding"),Integer))
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = false
        Me.tips.SetToolTip(Me.GroupBox7, resources.GetString("GroupBox7.ToolTip"))
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.err.SetError(Me.Label26, resources.GetString("Label26.Error"))
        Me.err.SetIconAlignment(Me.Label26, CType(resources.GetObject("Label26.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label26, CType(resources.GetObject("Label26.IconPadding"),Integer))
        Me.Label26.Name = "Label26"
        Me.tips.SetToolTip(Me.Label26, resources.GetString("Label26.ToolTip"))
        '
        'c3
        '
        resources.ApplyResources(Me.c3, "c3")
        Me.c3.BackColor = System.Drawing.SystemColors.HighlightText
        Me.err.SetError(Me.c3, resources.GetString("c3.Error"))
        Me.err.SetIconAlignment(Me.c3, CType(resources.GetObject("c3.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.c3, CType(resources.GetObject("c3.IconPadding"),Integer))
        Me.c3.Name = "c3"
        Me.c3.ReadOnly = true
        Me.tips.SetToolTip(Me.c3, resources.GetString("c3.ToolTip"))
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.err.SetError(Me.Label27, resources.GetString("Label27.Error"))
        Me.err.SetIconAlignment(Me.Label27, CType(resources.GetObject("Label27.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label27, CType(resources.GetObject("Label27.IconPadding"),Integer))
        Me.Label27.Name = "Label27"
        Me.tips.SetToolTip(Me.Label27, resources.GetString("Label27.ToolTip"))
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.err.SetError(Me.Label25, resources.GetString("Label25.Error"))
        Me.err.SetIconAlignment(Me.Label25, CType(resources.GetObject("Label25.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label25, CType(resources.GetObject("Label25.IconPadding"),Integer))
        Me.Label25.Name = "Label25"
        Me.tips.SetToolTip(Me.Label25, resources.GetString("Label25.ToolTip"))
        '
        'c1
        '
        resources.ApplyResources(Me.c1, "c1")
        Me.c1.BackColor = System.Drawing.SystemColors.HighlightText
        Me.err.SetError(Me.c1, resources.GetString("c1.Error"))
        Me.err.SetIconAlignment(Me.c1, CType(resources.GetObject("c1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.c1, CType(resources.GetObject("c1.IconPadding"),Integer))
        Me.c1.Name = "c1"
        Me.c1.ReadOnly = true
        Me.tips.SetToolTip(Me.c1, resources.GetString("c1.ToolTip"))
        '
        'c2
        '
        resources.ApplyResources(Me.c2, "c2")
        Me.c2.BackColor = System.Drawing.SystemColors.HighlightText
        Me.err.SetError(Me.c2, resources.GetString("c2.Error"))
        Me.err.SetIconAlignment(Me.c2, CType(resources.GetObject("c2.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.c2, CType(resources.GetObject("c2.IconPadding"),Integer))
        Me.c2.Name = "c2"
        Me.c2.ReadOnly = true
        Me.tips.SetToolTip(Me.c2, resources.GetString("c2.ToolTip"))
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.b3)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.b2)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.b1)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.err.SetError(Me.GroupBox2, resources.GetString("GroupBox2.Error"))
        Me.err.SetIconAlignment(Me.GroupBox2, CType(resources.GetObject("GroupBox2.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox2, CType(resources.GetObject("GroupBox2.IconPadding"),Integer))
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = false
        Me.tips.SetToolTip(Me.GroupBox2, resources.GetString("GroupBox2.ToolTip"))
        '
        'b3
        '
        resources.ApplyResources(Me.b3, "b3")
        Me.b3.BackColor = System.Drawing.SystemColors.HighlightText
        Me.err.SetError(Me.b3, resources.GetString("b3.Error"))
        Me.err.SetIconAlignment(Me.b3, CType(resources.GetObject("b3.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.b3, CType(resources.GetObject("b3.IconPadding"),Integer))
        Me.b3.Name = "b3"
        Me.b3.ReadOnly = true
        Me.tips.SetToolTip(Me.b3, resources.GetString("b3.ToolTip"))
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.err.SetError(Me.Label21, resources.GetString("Label21.Error"))
        Me.err.SetIconAlignment(Me.Label21, CType(resources.GetObject("Label21.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label21, CType(resources.GetObject("Label21.IconPadding"),Integer))
        Me.Label21.Name = "Label21"
        Me.tips.SetToolTip(Me.Label21, resources.GetString("Label21.ToolTip"))
        '
        'b2
        '
        resources.ApplyResources(Me.b2, "b2")
        Me.b2.BackColor = System.Drawing.SystemColors.HighlightText
        Me.err.SetError(Me.b2, resources.GetString("b2.Error"))
        Me.err.SetIconAlignment(Me.b2, CType(resources.GetObject("b2.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.b2, CType(resources.GetObject("b2.IconPadding"),Integer))
        Me.b2.Name = "b2"
        Me.b2.ReadOnly = true
        Me.tips.SetToolTip(Me.b2, resources.GetString("b2.ToolTip"))
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.err.SetError(Me.Label22, resources.GetString("Label22.Error"))
        Me.err.SetIconAlignment(Me.Label22, CType(resources.GetObject("Label22.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label22, CType(resources.GetObject("Label22.IconPadding"),Integer))
        Me.Label22.Name = "Label22"
        Me.tips.SetToolTip(Me.Label22, resources.GetString("Label22.ToolTip"))
        '
        'b1
        '
        resources.ApplyResources(Me.b1, "b1")
        Me.b1.BackColor = System.Drawing.SystemColors.HighlightText
        Me.err.SetError(Me.b1, resources.GetString("b1.Error"))
        Me.err.SetIconAlignment(Me.b1, CType(resources.GetObject("b1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.b1, CType(resources.GetObject("b1.IconPadding"),Integer))
        Me.b1.Name = "b1"
        Me.b1.ReadOnly = true
        Me.tips.SetToolTip(Me.b1, resources.GetString("b1.ToolTip"))
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.err.SetError(Me.Label23, resources.GetString("Label23.Error"))
        Me.err.SetIconAlignment(Me.Label23, CType(resources.GetObject("Label23.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label23, CType(resources.GetObject("Label23.IconPadding"),Integer))
        Me.Label23.Name = "Label23"
        Me.tips.SetToolTip(Me.Label23, resources.GetString("Label23.ToolTip"))
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.low_branches_prop)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.low_stemwood_prop)
        Me.GroupBox1.Controls.Add(Me.high_stemwood_prop)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.high_branches_prop)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.high_foliage_prop)
        Me.GroupBox1.Controls.Add(Me.high_stembark_prop)
        Me.GroupBox1.Controls.Add(Me.low_foliage_prop)
        Me.GroupBox1.Controls.Add(Me.low_stembark_prop)
        Me.err.SetError(Me.GroupBox1, resources.GetString("GroupBox1.Error"))
        Me.err.SetIconAlignment(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconPadding"),Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = false
        Me.tips.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.err.SetError(Me.Label36, resources.GetString("Label36.Error"))
        Me.err.SetIconAlignment(Me.Label36, CType(resources.GetObject("Label36.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label36, CType(resources.GetObject("Label36.IconPadding"),Integer))
        Me.Label36.Name = "Label36"
        Me.tips.SetToolTip(Me.Label36, resources.GetString("Label36.ToolTip"))
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.err.SetError(Me.Label35, resources.GetString("Label35.Error"))
        Me.err.SetIconAlignment(Me.Label35, CType(resources.GetObject("Label35.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label35, CType(resources.GetObject("Label35.IconPadding"),Integer))
        Me.Label35.Name = "Label35"
        Me.tips.SetToolTip(Me.Label35, resources.GetString("Label35.ToolTip"))
        '
        'low_branches_prop
        '
        resources.ApplyResources(Me.low_branches_prop, "low_branches_prop")
        Me.low_branches_prop.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.low_branches_prop, resources.GetString("low_branches_prop.Error"))
        Me.err.SetIconAlignment(Me.low_branches_prop, CType(resources.GetObject("low_branches_prop.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.low_branches_prop, CType(resources.GetObject("low_branches_prop.IconPadding"),Integer))
        Me.low_branches_prop.Name = "low_branches_prop"
        Me.low_branches_prop.ReadOnly = true
        Me.tips.SetToolTip(Me.low_branches_prop, resources.GetString("low_branches_prop.ToolTip"))
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.err.SetError(Me.Label31, resources.GetString("Label31.Error"))
        Me.err.SetIconAlignment(Me.Label31, CType(resources.GetObject("Label31.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label31, CType(resources.GetObject("Label31.IconPadding"),Integer))
        Me.Label31.Name = "Label31"
        Me.tips.SetToolTip(Me.Label31, resources.GetString("Label31.ToolTip"))
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.err.SetError(Me.Label28, resources.GetString("Label28.Error"))
        Me.err.SetIconAlignment(Me.Label28, CType(resources.GetObject("Label28.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label28, CType(resources.GetObject("Label28.IconPadding"),Integer))
        Me.Label28.Name = "Label28"
        Me.tips.SetToolTip(Me.Label28, resources.GetString("Label28.ToolTip"))
        '
        'low_stemwood_prop
        '
        resources.ApplyResources(Me.low_stemwood_prop, "low_stemwood_prop")
        Me.low_stemwood_prop.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.low_stemwood_prop, resources.GetString("low_stemwood_prop.Error"))
        Me.err.SetIconAlignment(Me.low_stemwood_prop, CType(resources.GetObject("low_stemwood_prop.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.low_stemwood_prop, CType(resources.GetObject("low_stemwood_prop.IconPadding"),Integer))
        Me.low_stemwood_prop.Name = "low_stemwood_prop"
        Me.low_stemwood_prop.ReadOnly = true
        Me.tips.SetToolTip(Me.low_stemwood_prop, resources.GetString("low_stemwood_prop.ToolTip"))
        '
        'high_stemwood_prop
        '
        resources.ApplyResources(Me.high_stemwood_prop, "high_stemwood_prop")
        Me.high_stemwood_prop.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.high_stemwood_prop, resources.GetString("high_stemwood_prop.Error"))
        Me.err.SetIconAlignment(Me.high_stemwood_prop, CType(resources.GetObject("high_stemwood_prop.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.high_stemwood_prop, CType(resources.GetObject("high_stemwood_prop.IconPadding"),Integer))
        Me.high_stemwood_prop.Name = "high_stemwood_prop"
        Me.high_stemwood_prop.ReadOnly = true
        Me.tips.SetToolTip(Me.high_stemwood_prop, resources.GetString("high_stemwood_prop.ToolTip"))
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.err.SetError(Me.Label30, resources.GetString("Label30.Error"))
        Me.err.SetIconAlignment(Me.Label30, CType(resources.GetObject("Label30.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label30, CType(resources.GetObject("Label30.IconPadding"),Integer))
        Me.Label30.Name = "Label30"
        Me.tips.SetToolTip(Me.Label30, resources.GetString("Label30.ToolTip"))
        '
        'high_branches_prop
        '
        resources.ApplyResources(Me.high_branches_prop, "high_branches_prop")
        Me.high_branches_prop.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.high_branches_prop, resources.GetString("high_branches_prop.Error"))
        Me.err.SetIconAlignment(Me.high_branches_prop, CType(resources.GetObject("high_branches_prop.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.high_branches_prop, CType(resources.GetObject("high_branches_prop.IconPadding"),Integer))
        Me.high_branches_prop.Name = "high_branches_prop"
        Me.high_branches_prop.ReadOnly = true
        Me.tips.SetToolTip(Me.high_branches_prop, resources.GetString("high_branches_prop.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.err.SetError(Me.Label5, resources.GetString("Label5.Error"))
        Me.err.SetIconAlignment(Me.Label5, CType(resources.GetObject("Label5.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label5, CType(resources.GetObject("Label5.IconPadding"),Integer))
        Me.Label5.Name = "Label5"
        Me.tips.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'high_foliage_prop
        '
        resources.ApplyResources(Me.high_foliage_prop, "high_foliage_prop")
        Me.high_foliage_prop.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.high_foliage_prop, resources.GetString("high_foliage_prop.Error"))
        Me.err.SetIconAlignment(Me.high_foliage_prop, CType(resources.GetObject("high_foliage_prop.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.high_foliage_prop, CType(resources.GetObject("high_foliage_prop.IconPadding"),Integer))
        Me.high_foliage_prop.Name = "high_foliage_prop"
        Me.high_foliage_prop.ReadOnly = true
        Me.tips.SetToolTip(Me.high_foliage_prop, resources.GetString("high_foliage_prop.ToolTip"))
        '
        'high_stembark_prop
        '
        resources.ApplyResources(Me.high_stembark_prop, "high_stembark_prop")
        Me.high_stembark_prop.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.high_stembark_prop, resources.GetString("high_stembark_prop.Error"))
        Me.err.SetIconAlignment(Me.high_stembark_prop, CType(resources.GetObject("high_stembark_prop.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.high_stembark_prop, CType(resources.GetObject("high_stembark_prop.IconPadding"),Integer))
        Me.high_stembark_prop.Name = "high_stembark_prop"
        Me.high_stembark_prop.ReadOnly = true
        Me.tips.SetToolTip(Me.high_stembark_prop, resources.GetString("high_stembark_prop.ToolTip"))
        '
        'low_foliage_prop
        '
        resources.ApplyResources(Me.low_foliage_prop, "low_foliage_prop")
        Me.low_foliage_prop.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.low_foliage_prop, resources.GetString("low_foliage_prop.Error"))
        Me.err.SetIconAlignment(Me.low_foliage_prop, CType(resources.GetObject("low_foliage_prop.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.low_foliage_prop, CType(resources.GetObject("low_foliage_prop.IconPadding"),Integer))
        Me.low_foliage_prop.Name = "low_foliage_prop"
        Me.low_foliage_prop.ReadOnly = true
        Me.tips.SetToolTip(Me.low_foliage_prop, resources.GetString("low_foliage_prop.ToolTip"))
        '
        'low_stembark_prop
        '
        resources.ApplyResources(Me.low_stembark_prop, "low_stembark_prop")
        Me.low_stembark_prop.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.low_stembark_prop, resources.GetString("low_stembark_prop.Error"))
        Me.err.SetIconAlignment(Me.low_stembark_prop, CType(resources.GetObject("low_stembark_prop.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.low_stembark_prop, CType(resources.GetObject("low_stembark_prop.IconPadding"),Integer))
        Me.low_stembark_prop.Name = "low_stembark_prop"
        Me.low_stembark_prop.ReadOnly = true
        Me.tips.SetToolTip(Me.low_stembark_prop, resources.GetString("low_stembark_prop.ToolTip"))
        '
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Controls.Add(Me.a3)
        Me.GroupBox6.Controls.Add(Me.a2)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.a1)
        Me.GroupBox6.Controls.Add(Me.Label19)
        Me.err.SetError(Me.GroupBox6, resources.GetString("GroupBox6.Error"))
        Me.err.SetIconAlignment(Me.GroupBox6, CType(resources.GetObject("GroupBox6.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox6, CType(resources.GetObject("GroupBox6.IconPadding"),Integer))
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = false
        Me.tips.SetToolTip(Me.GroupBox6, resources.GetString("GroupBox6.ToolTip"))
        '
        'a3
        '
        resources.ApplyResources(Me.a3, "a3")
        Me.a3.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.a3, resources.GetString("a3.Error"))
        Me.err.SetIconAlignment(Me.a3, CType(resources.GetObject("a3.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.a3, CType(resources.GetObject("a3.IconPadding"),Integer))
        Me.a3.Name = "a3"
        Me.a3.ReadOnly = true
        Me.tips.SetToolTip(Me.a3, resources.GetString("a3.ToolTip"))
        '
        'a2
        '
        resources.ApplyResources(Me.a2, "a2")
        Me.a2.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.a2, resources.GetString("a2.Error"))
        Me.err.SetIconAlignment(Me.a2, CType(resources.GetObject("a2.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.a2, CType(resources.GetObject("a2.IconPadding"),Integer))
        Me.a2.Name = "a2"
        Me.a2.ReadOnly = true
        Me.tips.SetToolTip(Me.a2, resources.GetString("a2.ToolTip"))
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.err.SetError(Me.Label17, resources.GetString("Label17.Error"))
        Me.err.SetIconAlignment(Me.Label17, CType(resources.GetObject("Label17.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label17, CType(resources.GetObject("Label17.IconPadding"),Integer))
        Me.Label17.Name = "Label17"
        Me.tips.SetToolTip(Me.Label17, resources.GetString("Label17.ToolTip"))
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.err.SetError(Me.Label18, resources.GetString("Label18.Error"))
        Me.err.SetIconAlignment(Me.Label18, CType(resources.GetObject("Label18.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label18, CType(resources.GetObject("Label18.IconPadding"),Integer))
        Me.Label18.Name = "Label18"
        Me.tips.SetToolTip(Me.Label18, resources.GetString("Label18.ToolTip"))
        '
        'a1
        '
        resources.ApplyResources(Me.a1, "a1")
        Me.a1.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.a1, resources.GetString("a1.Error"))
        Me.err.SetIconAlignment(Me.a1, CType(resources.GetObject("a1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.a1, CType(resources.GetObject("a1.IconPadding"),Integer))
        Me.a1.Name = "a1"
        Me.a1.ReadOnly = true
        Me.tips.SetToolTip(Me.a1, resources.GetString("a1.ToolTip"))
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.err.SetError(Me.Label19, resources.GetString("Label19.Error"))
        Me.err.SetIconAlignment(Me.Label19, CType(resources.GetObject("Label19.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label19, CType(resources.GetObject("Label19.IconPadding"),Integer))
        Me.Label19.Name = "Label19"
        Me.tips.SetToolTip(Me.Label19, resources.GetString("Label19.ToolTip"))
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Controls.Add(Me.cap_sap)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.k_sap)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.b_sap)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.a_sap)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.err.SetError(Me.GroupBox5, resources.GetString("GroupBox5.Error"))
        Me.err.SetIconAlignment(Me.GroupBox5, CType(resources.GetObject("GroupBox5.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox5, CType(resources.GetObject("GroupBox5.IconPadding"),Integer))
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = false
        Me.tips.SetToolTip(Me.GroupBox5, resources.GetString("GroupBox5.ToolTip"))
        '
        'cap_sap
        '
        resources.ApplyResources(Me.cap_sap, "cap_sap")
        Me.cap_sap.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.cap_sap, resources.GetString("cap_sap.Error"))
        Me.err.SetIconAlignment(Me.cap_sap, CType(resources.GetObject("cap_sap.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.cap_sap, CType(resources.GetObject("cap_sap.IconPadding"),Integer))
        Me.cap_sap.Name = "cap_sap"
        Me.cap_sap.ReadOnly = true
        Me.tips.SetToolTip(Me.cap_sap, resources.GetString("cap_sap.ToolTip"))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.err.SetError(Me.Label12, resources.GetString("Label12.Error"))
        Me.err.SetIconAlignment(Me.Label12, CType(resources.GetObject("Label12.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label12, CType(resources.GetObject("Label12.IconPadding"),Integer))
        Me.Label12.Name = "Label12"
        Me.tips.SetToolTip(Me.Label12, resources.GetString("Label12.ToolTip"))
        '
        'k_sap
        '
        resources.ApplyResources(Me.k_sap, "k_sap")
        Me.k_sap.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.k_sap, resources.GetString("k_sap.Error"))
        Me.err.SetIconAlignment(Me.k_sap, CType(resources.GetObject("k_sap.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.k_sap, CType(resources.GetObject("k_sap.IconPadding"),Integer))
        Me.k_sap.Name = "k_sap"
        Me.k_sap.ReadOnly = true
        Me.tips.SetToolTip(Me.k_sap, resources.GetString("k_sap.ToolTip"))
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.err.SetError(Me.Label13, resources.GetString("Label13.Error"))
        Me.err.SetIconAlignment(Me.Label13, CType(resources.GetObject("Label13.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label13, CType(resources.GetObject("Label13.IconPadding"),Integer))
        Me.Label13.Name = "Label13"
        Me.tips.SetToolTip(Me.Label13, resources.GetString("Label13.ToolTip"))
        '
        'b_sap
        '
        resources.ApplyResources(Me.b_sap, "b_sap")
        Me.b_sap.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.b_sap, resources.GetString("b_sap.Error"))
        Me.err.SetIconAlignment(Me.b_sap, CType(resources.GetObject("b_sap.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.b_sap, CType(resources.GetObject("b_sap.IconPadding"),Integer))
        Me.b_sap.Name = "b_sap"
        Me.b_sap.ReadOnly = true
        Me.tips.SetToolTip(Me.b_sap, resources.GetString("b_sap.ToolTip"))
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.err.SetError(Me.Label14, resources.GetString("Label14.Error"))
        Me.err.SetIconAlignment(Me.Label14, CType(resources.GetObject("Label14.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label14, CType(resources.GetObject("Label14.IconPadding"),Integer))
        Me.Label14.Name = "Label14"
        Me.tips.SetToolTip(Me.Label14, resources.GetString("Label14.ToolTip"))
        '
        'a_sap
        '
        resources.ApplyResources(Me.a_sap, "a_sap")
        Me.a_sap.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.a_sap, resources.GetString("a_sap.Error"))
        Me.err.SetIconAlignment(Me.a_sap, CType(resources.GetObject("a_sap.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.a_sap, CType(resources.GetObject("a_sap.IconPadding"),Integer))
        Me.a_sap.Name = "a_sap"
        Me.a_sap.ReadOnly = true
        Me.tips.SetToolTip(Me.a_sap, resources.GetString("a_sap.ToolTip"))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.err.SetError(Me.Label15, resources.GetString("Label15.Error"))
        Me.err.SetIconAlignment(Me.Label15, CType(resources.GetObject("Label15.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label15, CType(resources.GetObject("Label15.IconPadding"),Integer))
        Me.Label15.Name = "Label15"
        Me.tips.SetToolTip(Me.Label15, resources.GetString("Label15.ToolTip"))
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.cap_nonmerch)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.k_nonmerch)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.b_nonmerch)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.a_nonmerch)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.err.SetError(Me.GroupBox4, resources.GetString("GroupBox4.Error"))
        Me.err.SetIconAlignment(Me.GroupBox4, CType(resources.GetObject("GroupBox4.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox4, CType(resources.GetObject("GroupBox4.IconPadding"),Integer))
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = false
        Me.tips.SetToolTip(Me.GroupBox4, resources.GetString("GroupBox4.ToolTip"))
        '
        'cap_nonmerch
        '
        resources.ApplyResources(Me.cap_nonmerch, "cap_nonmerch")
        Me.cap_nonmerch.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.cap_nonmerch, resources.GetString("cap_nonmerch.Error"))
        Me.err.SetIconAlignment(Me.cap_nonmerch, CType(resources.GetObject("cap_nonmerch.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.cap_nonmerch, CType(resources.GetObject("cap_nonmerch.IconPadding"),Integer))
        Me.cap_nonmerch.Name = "cap_nonmerch"
        Me.cap_nonmerch.ReadOnly = true
        Me.tips.SetToolTip(Me.cap_nonmerch, resources.GetString("cap_nonmerch.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.err.SetError(Me.Label10, resources.GetString("Label10.Error"))
        Me.err.SetIconAlignment(Me.Label10, CType(resources.GetObject("Label10.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label10, CType(resources.GetObject("Label10.IconPadding"),Integer))
        Me.Label10.Name = "Label10"
        Me.tips.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
        '
        'k_nonmerch
        '
        resources.ApplyResources(Me.k_nonmerch, "k_nonmerch")
        Me.k_nonmerch.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.k_nonmerch, resources.GetString("k_nonmerch.Error"))
        Me.err.SetIconAlignment(Me.k_nonmerch, CType(resources.GetObject("k_nonmerch.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.k_nonmerch, CType(resources.GetObject("k_nonmerch.IconPadding"),Integer))
        Me.k_nonmerch.Name = "k_nonmerch"
        Me.k_nonmerch.ReadOnly = true
        Me.tips.SetToolTip(Me.k_nonmerch, resources.GetString("k_nonmerch.ToolTip"))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.err.SetError(Me.Label11, resources.GetString("Label11.Error"))
        Me.err.SetIconAlignment(Me.Label11, CType(resources.GetObject("Label11.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label11, CType(resources.GetObject("Label11.IconPadding"),Integer))
        Me.Label11.Name = "Label11"
        Me.tips.SetToolTip(Me.Label11, resources.GetString("Label11.ToolTip"))
        '
        'b_nonmerch
        '
        resources.ApplyResources(Me.b_nonmerch, "b_nonmerch")
        Me.b_nonmerch.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.b_nonmerch, resources.GetString("b_nonmerch.Error"))
        Me.err.SetIconAlignment(Me.b_nonmerch, CType(resources.GetObject("b_nonmerch.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.b_nonmerch, CType(resources.GetObject("b_nonmerch.IconPadding"),Integer))
        Me.b_nonmerch.Name = "b_nonmerch"
        Me.b_nonmerch.ReadOnly = true
        Me.tips.SetToolTip(Me.b_nonmerch, resources.GetString("b_nonmerch.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.err.SetError(Me.Label7, resources.GetString("Label7.Error"))
        Me.err.SetIconAlignment(Me.Label7, CType(resources.GetObject("Label7.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label7, CType(resources.GetObject("Label7.IconPadding"),Integer))
        Me.Label7.Name = "Label7"
        Me.tips.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'a_nonmerch
        '
        resources.ApplyResources(Me.a_nonmerch, "a_nonmerch")
        Me.a_nonmerch.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.a_nonmerch, resources.GetString("a_nonmerch.Error"))
        Me.err.SetIconAlignment(Me.a_nonmerch, CType(resources.GetObject("a_nonmerch.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.a_nonmerch, CType(resources.GetObject("a_nonmerch.IconPadding"),Integer))
        Me.a_nonmerch.Name = "a_nonmerch"
        Me.a_nonmerch.ReadOnly = true
        Me.tips.SetToolTip(Me.a_nonmerch, resources.GetString("a_nonmerch.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.err.SetError(Me.Label9, resources.GetString("Label9.Error"))
        Me.err.SetIconAlignment(Me.Label9, CType(resources.GetObject("Label9.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label9, CType(resources.GetObject("Label9.IconPadding"),Integer))
        Me.Label9.Name = "Label9"
        Me.tips.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
        '
        'GroupBox9
        '
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Controls.Add(Me.cbSpecies)
        Me.GroupBox9.Controls.Add(Me.Label16)
        Me.GroupBox9.Controls.Add(Me.cbSpus)
        Me.GroupBox9.Controls.Add(Me.Label20)
        Me.err.SetError(Me.GroupBox9, resources.GetString("GroupBox9.Error"))
        Me.err.SetIconAlignment(Me.GroupBox9, CType(resources.GetObject("GroupBox9.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox9, CType(resources.GetObject("GroupBox9.IconPadding"),Integer))
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.TabStop = false
        Me.tips.SetToolTip(Me.GroupBox9, resources.GetString("GroupBox9.ToolTip"))
        '
        'cbSpecies
        '
        resources.ApplyResources(Me.cbSpecies, "cbSpecies")
        Me.cbSpecies.BackColor = System.Drawing.SystemColors.Window
        Me.cbSpecies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.err.SetError(Me.cbSpecies, resources.GetString("cbSpecies.Error"))
        Me.err.SetIconAlignment(Me.cbSpecies, CType(resources.GetObject("cbSpecies.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.cbSpecies, CType(resources.GetObject("cbSpecies.IconPadding"),Integer))
        Me.cbSpecies.Name = "cbSpecies"
        Me.tips.SetToolTip(Me.cbSpecies, resources.GetString("cbSpecies.ToolTip"))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.err.SetError(Me.Label16, resources.GetString("Label16.Error"))
        Me.err.SetIconAlignment(Me.Label16, CType(resources.GetObject("Label16.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label16, CType(resources.GetObject("Label16.IconPadding"),Integer))
        Me.Label16.Name = "Label16"
        Me.tips.SetToolTip(Me.Label16, resources.GetString("Label16.ToolTip"))
        '
        'cbSpus
        '
        resources.ApplyResources(Me.cbSpus, "cbSpus")
        Me.cbSpus.BackColor = System.Drawing.SystemColors.Window
        Me.cbSpus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.err.SetError(Me.cbSpus, resources.GetString("cbSpus.Error"))
        Me.err.SetIconAlignment(Me.cbSpus, CType(resources.GetObject("cbSpus.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.cbSpus, CType(resources.GetObject("cbSpus.IconPadding"),Integer))
        Me.cbSpus.Name = "cbSpus"
        Me.tips.SetToolTip(Me.cbSpus, resources.GetString("cbSpus.ToolTip"))
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.err.SetError(Me.Label20, resources.GetString("Label20.Error"))
        Me.err.SetIconAlignment(Me.Label20, CType(resources.GetObject("Label20.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label20, CType(resources.GetObject("Label20.IconPadding"),Integer))
        Me.Label20.Name = "Label20"
        Me.tips.SetToolTip(Me.Label20, resources.GetString("Label20.ToolTip"))
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.max_volume)
        Me.GroupBox3.Controls.Add(Me.Label34)
        Me.GroupBox3.Controls.Add(Me.min_volume)
        Me.GroupBox3.Controls.Add(Me.B)
        Me.GroupBox3.Controls.Add(Me.Label33)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.A)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.err.SetError(Me.GroupBox3, resources.GetString("GroupBox3.Error"))
        Me.err.SetIconAlignment(Me.GroupBox3, CType(resources.GetObject("GroupBox3.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox3, CType(resources.GetObject("GroupBox3.IconPadding"),Integer))
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = false
        Me.tips.SetToolTip(Me.GroupBox3, resources.GetString("GroupBox3.ToolTip"))
        '
        'max_volume
        '
        resources.ApplyResources(Me.max_volume, "max_volume")
        Me.max_volume.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.max_volume, resources.GetString("max_volume.Error"))
        Me.err.SetIconAlignment(Me.max_volume, CType(resources.GetObject("max_volume.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.max_volume, CType(resources.GetObject("max_volume.IconPadding"),Integer))
        Me.max_volume.Name = "max_volume"
        Me.max_volume.ReadOnly = true
        Me.tips.SetToolTip(Me.max_volume, resources.GetString("max_volume.ToolTip"))
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.err.SetError(Me.Label34, resources.GetString("Label34.Error"))
        Me.err.SetIconAlignment(Me.Label34, CType(resources.GetObject("Label34.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label34, CType(resources.GetObject("Label34.IconPadding"),Integer))
        Me.Label34.Name = "Label34"
        Me.tips.SetToolTip(Me.Label34, resources.GetString("Label34.ToolTip"))
        '
        'min_volume
        '
        resources.ApplyResources(Me.min_volume, "min_volume")
        Me.min_volume.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.min_volume, resources.GetString("min_volume.Error"))
        Me.err.SetIconAlignment(Me.min_volume, CType(resources.GetObject("min_volume.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.min_volume, CType(resources.GetObject("min_volume.IconPadding"),Integer))
        Me.min_volume.Name = "min_volume"
        Me.min_volume.ReadOnly = true
        Me.tips.SetToolTip(Me.min_volume, resources.GetString("min_volume.ToolTip"))
        '
        'B
        '
        resources.ApplyResources(Me.B, "B")
        Me.B.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.B, resources.GetString("B.Error"))
        Me.err.SetIconAlignment(Me.B, CType(resources.GetObject("B.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.B, CType(resources.GetObject("B.IconPadding"),Integer))
        Me.B.Name = "B"
        Me.B.ReadOnly = true
        Me.tips.SetToolTip(Me.B, resources.GetString("B.ToolTip"))
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.err.SetError(Me.Label33, resources.GetString("Label33.Error"))
        Me.err.SetIconAlignment(Me.Label33, CType(resources.GetObject("Label33.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label33, CType(resources.GetObject("Label33.IconPadding"),Integer))
        Me.Label33.Name = "Label33"
        Me.tips.SetToolTip(Me.Label33, resources.GetString("Label33.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.err.SetError(Me.Label6, resources.GetString("Label6.Error"))
        Me.err.SetIconAlignment(Me.Label6, CType(resources.GetObject("Label6.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label6, CType(resources.GetObject("Label6.IconPadding"),Integer))
        Me.Label6.Name = "Label6"
        Me.tips.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'A
        '
        resources.ApplyResources(Me.A, "A")
        Me.A.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.A, resources.GetString("A.Error"))
        Me.err.SetIconAlignment(Me.A, CType(resources.GetObject("A.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.A, CType(resources.GetObject("A.IconPadding"),Integer))
        Me.A.Name = "A"
        Me.A.ReadOnly = true
        Me.tips.SetToolTip(Me.A, resources.GetString("A.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.err.SetError(Me.Label8, resources.GetString("Label8.Error"))
        Me.err.SetIconAlignment(Me.Label8, CType(resources.GetObject("Label8.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label8, CType(resources.GetObject("Label8.IconPadding"),Integer))
        Me.Label8.Name = "Label8"
        Me.tips.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
        '
        'ContainerControl2
        '
        resources.ApplyResources(Me.ContainerControl2, "ContainerControl2")
        Me.ContainerControl2.Controls.Add(Me.lstBioConver)
        Me.ContainerControl2.Controls.Add(Me.Label1)
        Me.err.SetError(Me.ContainerControl2, resources.GetString("ContainerControl2.Error"))
        Me.err.SetIconAlignment(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.IconPadding"),Integer))
        Me.ContainerControl2.Name = "ContainerControl2"
        Me.tips.SetToolTip(Me.ContainerControl2, resources.GetString("ContainerControl2.ToolTip"))
        '
        'lstBioConver
        '
        resources.ApplyResources(Me.lstBioConver, "lstBioConver")
        Me.err.SetError(Me.lstBioConver, resources.GetString("lstBioConver.Error"))
        Me.err.SetIconAlignment(Me.lstBioConver, CType(resources.GetObject("lstBioConver.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.lstBioConver, CType(resources.GetObject("lstBioConver.IconPadding"),Integer))
        Me.lstBioConver.Name = "lstBioConver"
        Me.tips.SetToolTip(Me.lstBioConver, resources.GetString("lstBioConver.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.err.SetError(Me.Label1, resources.GetString("Label1.Error"))
        Me.err.SetIconAlignment(Me.Label1, CType(resources.GetObject("Label1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label1, CType(resources.GetObject("Label1.IconPadding"),Integer))
        Me.Label1.Name = "Label1"
        Me.tips.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'ContainerControl1
        '
        resources.ApplyResources(Me.ContainerControl1, "ContainerControl1")
        Me.ContainerControl1.Controls.Add(Me.TabControl1)
        Me.ContainerControl1.Controls.Add(Me.ContainerControl2)
        Me.err.SetError(Me.ContainerControl1, resources.GetString("ContainerControl1.Error"))
        Me.err.SetIconAlignment(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.IconPadding"),Integer))
        Me.ContainerControl1.Name = "ContainerControl1"
        Me.tips.SetToolTip(Me.ContainerControl1, resources.GetString("ContainerControl1.ToolTip"))
        '
        'DataGridBoolColumn1
        '
        resources.ApplyResources(Me.DataGridBoolColumn1, "DataGridBoolColumn1")
        '
        'DataGridBoolColumn2
        '
        resources.ApplyResources(Me.DataGridBoolColumn2, "DataGridBoolColumn2")
        '
        'DataGridTextBoxColumn2
        '
        resources.ApplyResources(Me.DataGridTextBoxColumn2, "DataGridTextBoxColumn2")
        Me.DataGridTextBoxColumn2.Format = ""
        Me.DataGridTextBoxColumn2.FormatInfo = Nothing
        '
        'tips
        '
        Me.tips.ShowAlways = true
        '
        'FrmBioConvComposer
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.ContainerControl1)
        Me.err.SetError(Me, resources.GetString("$this.Error"))
        Me.err.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"),Integer))
        Me.Name = "FrmBioConvComposer"
        Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.err, System.ComponentModel.ISupportInitialize).EndInit
        Me.TabControl1.ResumeLayout(false)
        Me.TabPage3.ResumeLayout(false)
        Me.TabPage3.PerformLayout
        Me.grpBtns.ResumeLayout(false)
        Me.TabPage2.ResumeLayout(false)
        CType(Me.dgBioToCarbon, System.ComponentModel.ISupportInitialize).EndInit
        Me.TabPage1.ResumeLayout(false)
        Me.GroupBox7.ResumeLayout(false)
        Me.GroupBox7.PerformLayout
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.GroupBox6.ResumeLayout(false)
        Me.GroupBox6.PerformLayout
        Me.GroupBox5.ResumeLayout(false)
        Me.GroupBox5.PerformLayout
        Me.GroupBox4.ResumeLayout(false)
        Me.GroupBox4.PerformLayout
        Me.GroupBox9.ResumeLayout(false)
        Me.GroupBox3.ResumeLayout(false)
        Me.GroupBox3.PerformLayout
        Me.ContainerControl2.ResumeLayout(false)
        Me.ContainerControl1.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub

End Class
