Partial Class FrmDomTurnoverComposer
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDomTurnoverComposer))
        Me.ContainerControl1 = New System.Windows.Forms.ContainerControl
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.tbCtrl = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.txtDesc = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.grpBtns = New System.Windows.Forms.GroupBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnCopy = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.btnEditTurn = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.HardwoodBranchSnagToDOM = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.SoftwoodBranchSnagToDOM = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.HardwoodStemSnagToDOM = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.SoftwoodStemSnagToDOM = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.SoftwoodBranchTurnOverRate = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.HardwoodBranchTurnOverRate = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.StemAnnualTurnOverRate = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.AverageDOM = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.DecayMult = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.AverageAge = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnUpdateDomTurn = New System.Windows.Forms.Button
        Me.cbEco = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.HardwoodFoliageFallRate = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.SoftwoodFoliageFallRate = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.btnEditDomPar = New System.Windows.Forms.Button
        Me.grpCarbonFlux = New System.Windows.Forms.GroupBox
        Me.AnnualCarbonLossRate = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.AnnualCarbonAddition = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.q10 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.PropToAtmosphere = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.ReferenceTemp = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.MaxDecayRate_hard = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.MaxDecayRate_soft = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.OrganicMatterDecayRate = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.btnUpdateDomPar = New System.Windows.Forms.Button
        Me.cbSoil = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ContainerControl2 = New System.Windows.Forms.ContainerControl
        Me.lstDoms = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ContainerControl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tbCtrl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.grpBtns.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.grpCarbonFlux.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.ContainerControl2.SuspendLayout()
        CType(Me.err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContainerControl1
        '
        resources.ApplyResources(Me.ContainerControl1, "ContainerControl1")
        Me.ContainerControl1.Controls.Add(Me.Panel1)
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
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.tbCtrl)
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
        'tbCtrl
        '
        resources.ApplyResources(Me.tbCtrl, "tbCtrl")
        Me.tbCtrl.Controls.Add(Me.TabPage1)
        Me.tbCtrl.Controls.Add(Me.TabPage2)
        Me.tbCtrl.Controls.Add(Me.TabPage3)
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
        Me.TabPage1.Controls.Add(Me.txtDesc)
        Me.TabPage1.Controls.Add(Me.txtName)
        Me.TabPage1.Controls.Add(Me.Label22)
        Me.TabPage1.Controls.Add(Me.Label25)
        Me.TabPage1.Controls.Add(Me.grpBtns)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage1, resources.GetString("TabPage1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage1, CType(resources.GetObject("TabPage1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabPage1, resources.GetString("TabPage1.HelpString"))
        Me.TabPage1.Name = "TabPage1"
        Me.HelpProvider1.SetShowHelp(Me.TabPage1, CType(resources.GetObject("TabPage1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.TabPage1, resources.GetString("TabPage1.ToolTip"))
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtDesc
        '
        resources.ApplyResources(Me.txtDesc, "txtDesc")
        Me.txtDesc.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.txtDesc, resources.GetString("txtDesc.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtDesc, resources.GetString("txtDesc.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtDesc, CType(resources.GetObject("txtDesc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtDesc, resources.GetString("txtDesc.HelpString"))
        Me.err.SetIconAlignment(Me.txtDesc, CType(resources.GetObject("txtDesc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.txtDesc, CType(resources.GetObject("txtDesc.IconPadding"), Integer))
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtDesc, CType(resources.GetObject("txtDesc.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtDesc, resources.GetString("txtDesc.ToolTip"))
        '
        'txtName
        '
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.txtName, resources.GetString("txtName.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtName, resources.GetString("txtName.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtName, CType(resources.GetObject("txtName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtName, resources.GetString("txtName.HelpString"))
        Me.err.SetIconAlignment(Me.txtName, CType(resources.GetObject("txtName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.txtName, CType(resources.GetObject("txtName.IconPadding"), Integer))
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtName, CType(resources.GetObject("txtName.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtName, resources.GetString("txtName.ToolTip"))
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.err.SetError(Me.Label22, resources.GetString("Label22.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label22, resources.GetString("Label22.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label22, CType(resources.GetObject("Label22.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label22, resources.GetString("Label22.HelpString"))
        Me.err.SetIconAlignment(Me.Label22, CType(resources.GetObject("Label22.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label22, CType(resources.GetObject("Label22.IconPadding"), Integer))
        Me.Label22.Name = "Label22"
        Me.HelpProvider1.SetShowHelp(Me.Label22, CType(resources.GetObject("Label22.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label22, resources.GetString("Label22.ToolTip"))
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.err.SetError(Me.Label25, resources.GetString("Label25.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label25, resources.GetString("Label25.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label25, CType(resources.GetObject("Label25.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label25, resources.GetString("Label25.HelpString"))
        Me.err.SetIconAlignment(Me.Label25, CType(resources.GetObject("Label25.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label25, CType(resources.GetObject("Label25.IconPadding"), Integer))
        Me.Label25.Name = "Label25"
        Me.HelpProvider1.SetShowHelp(Me.Label25, CType(resources.GetObject("Label25.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label25, resources.GetString("Label25.ToolTip"))
        '
        'grpBtns
        '
        resources.ApplyResources(Me.grpBtns, "grpBtns")
        Me.grpBtns.Controls.Add(Me.btnSave)
        Me.grpBtns.Controls.Add(Me.btnCancel)
        Me.grpBtns.Controls.Add(Me.btnAdd)
        Me.grpBtns.Controls.Add(Me.btnCopy)
        Me.grpBtns.Controls.Add(Me.btnEdit)
        Me.grpBtns.Controls.Add(Me.btnDelete)
        Me.err.SetError(Me.grpBtns, resources.GetString("grpBtns.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.grpBtns, resources.GetString("grpBtns.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.grpBtns, CType(resources.GetObject("grpBtns.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.grpBtns, resources.GetString("grpBtns.HelpString"))
        Me.err.SetIconAlignment(Me.grpBtns, CType(resources.GetObject("grpBtns.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.grpBtns, CType(resources.GetObject("grpBtns.IconPadding"), Integer))
        Me.grpBtns.Name = "grpBtns"
        Me.HelpProvider1.SetShowHelp(Me.grpBtns, CType(resources.GetObject("grpBtns.ShowHelp"), Boolean))
        Me.grpBtns.TabStop = False
        Me.tips.SetToolTip(Me.grpBtns, resources.GetString("grpBtns.ToolTip"))
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.err.SetError(Me.btnSave, resources.GetString("btnSave.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnSave, resources.GetString("btnSave.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSave, CType(resources.GetObject("btnSave.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSave, resources.GetString("btnSave.HelpString"))
        Me.err.SetIconAlignment(Me.btnSave, CType(resources.GetObject("btnSave.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnSave, CType(resources.GetObject("btnSave.IconPadding"), Integer))
        Me.btnSave.Name = "btnSave"
        Me.HelpProvider1.SetShowHelp(Me.btnSave, CType(resources.GetObject("btnSave.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnSave, resources.GetString("btnSave.ToolTip"))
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
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.err.SetError(Me.btnAdd, resources.GetString("btnAdd.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnAdd, resources.GetString("btnAdd.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAdd, CType(resources.GetObject("btnAdd.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAdd, resources.GetString("btnAdd.HelpString"))
        Me.err.SetIconAlignment(Me.btnAdd, CType(resources.GetObject("btnAdd.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnAdd, CType(resources.GetObject("btnAdd.IconPadding"), Integer))
        Me.btnAdd.Name = "btnAdd"
        Me.HelpProvider1.SetShowHelp(Me.btnAdd, CType(resources.GetObject("btnAdd.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnAdd, resources.GetString("btnAdd.ToolTip"))
        '
        'btnCopy
        '
        resources.ApplyResources(Me.btnCopy, "btnCopy")
        Me.err.SetError(Me.btnCopy, resources.GetString("btnCopy.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCopy, resources.GetString("btnCopy.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCopy, CType(resources.GetObject("btnCopy.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCopy, resources.GetString("btnCopy.HelpString"))
        Me.err.SetIconAlignment(Me.btnCopy, CType(resources.GetObject("btnCopy.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnCopy, CType(resources.GetObject("btnCopy.IconPadding"), Integer))
        Me.btnCopy.Name = "btnCopy"
        Me.HelpProvider1.SetShowHelp(Me.btnCopy, CType(resources.GetObject("btnCopy.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCopy, resources.GetString("btnCopy.ToolTip"))
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.err.SetError(Me.btnEdit, resources.GetString("btnEdit.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEdit, resources.GetString("btnEdit.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEdit, CType(resources.GetObject("btnEdit.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEdit, resources.GetString("btnEdit.HelpString"))
        Me.err.SetIconAlignment(Me.btnEdit, CType(resources.GetObject("btnEdit.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnEdit, CType(resources.GetObject("btnEdit.IconPadding"), Integer))
        Me.btnEdit.Name = "btnEdit"
        Me.HelpProvider1.SetShowHelp(Me.btnEdit, CType(resources.GetObject("btnEdit.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnEdit, resources.GetString("btnEdit.ToolTip"))
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.err.SetError(Me.btnDelete, resources.GetString("btnDelete.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelete, resources.GetString("btnDelete.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelete, CType(resources.GetObject("btnDelete.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDelete, resources.GetString("btnDelete.HelpString"))
        Me.err.SetIconAlignment(Me.btnDelete, CType(resources.GetObject("btnDelete.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnDelete, CType(resources.GetObject("btnDelete.IconPadding"), Integer))
        Me.btnDelete.Name = "btnDelete"
        Me.HelpProvider1.SetShowHelp(Me.btnDelete, CType(resources.GetObject("btnDelete.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnDelete, resources.GetString("btnDelete.ToolTip"))
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Controls.Add(Me.btnEditTurn)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.btnUpdateDomTurn)
        Me.TabPage2.Controls.Add(Me.cbEco)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage2, resources.GetString("TabPage2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage2, CType(resources.GetObject("TabPage2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabPage2, resources.GetString("TabPage2.HelpString"))
        Me.TabPage2.Name = "TabPage2"
        Me.HelpProvider1.SetShowHelp(Me.TabPage2, CType(resources.GetObject("TabPage2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.TabPage2, resources.GetString("TabPage2.ToolTip"))
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnEditTurn
        '
        resources.ApplyResources(Me.btnEditTurn, "btnEditTurn")
        Me.err.SetError(Me.btnEditTurn, resources.GetString("btnEditTurn.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEditTurn, resources.GetString("btnEditTurn.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEditTurn, CType(resources.GetObject("btnEditTurn.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEditTurn, resources.GetString("btnEditTurn.HelpString"))
        Me.err.SetIconAlignment(Me.btnEditTurn, CType(resources.GetObject("btnEditTurn.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnEditTurn, CType(resources.GetObject("btnEditTurn.IconPadding"), Integer))
        Me.btnEditTurn.Name = "btnEditTurn"
        Me.HelpProvider1.SetShowHelp(Me.btnEditTurn, CType(resources.GetObject("btnEditTurn.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnEditTurn, resources.GetString("btnEditTurn.ToolTip"))
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.HardwoodBranchSnagToDOM)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.SoftwoodBranchSnagToDOM)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.HardwoodStemSnagToDOM)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.SoftwoodStemSnagToDOM)
        Me.GroupBox3.Controls.Add(Me.Label12)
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
        'HardwoodBranchSnagToDOM
        '
        resources.ApplyResources(Me.HardwoodBranchSnagToDOM, "HardwoodBranchSnagToDOM")
        Me.HardwoodBranchSnagToDOM.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.HardwoodBranchSnagToDOM, resources.GetString("HardwoodBranchSnagToDOM.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.HardwoodBranchSnagToDOM, resources.GetString("HardwoodBranchSnagToDOM.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.HardwoodBranchSnagToDOM, CType(resources.GetObject("HardwoodBranchSnagToDOM.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.HardwoodBranchSnagToDOM, resources.GetString("HardwoodBranchSnagToDOM.HelpString"))
        Me.err.SetIconAlignment(Me.HardwoodBranchSnagToDOM, CType(resources.GetObject("HardwoodBranchSnagToDOM.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.HardwoodBranchSnagToDOM, CType(resources.GetObject("HardwoodBranchSnagToDOM.IconPadding"), Integer))
        Me.HardwoodBranchSnagToDOM.Name = "HardwoodBranchSnagToDOM"
        Me.HardwoodBranchSnagToDOM.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.HardwoodBranchSnagToDOM, CType(resources.GetObject("HardwoodBranchSnagToDOM.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.HardwoodBranchSnagToDOM, resources.GetString("HardwoodBranchSnagToDOM.ToolTip"))
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.err.SetError(Me.Label14, resources.GetString("Label14.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label14, resources.GetString("Label14.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label14, CType(resources.GetObject("Label14.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label14, resources.GetString("Label14.HelpString"))
        Me.err.SetIconAlignment(Me.Label14, CType(resources.GetObject("Label14.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label14, CType(resources.GetObject("Label14.IconPadding"), Integer))
        Me.Label14.Name = "Label14"
        Me.HelpProvider1.SetShowHelp(Me.Label14, CType(resources.GetObject("Label14.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label14, resources.GetString("Label14.ToolTip"))
        '
        'SoftwoodBranchSnagToDOM
        '
        resources.ApplyResources(Me.SoftwoodBranchSnagToDOM, "SoftwoodBranchSnagToDOM")
        Me.SoftwoodBranchSnagToDOM.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.SoftwoodBranchSnagToDOM, resources.GetString("SoftwoodBranchSnagToDOM.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.SoftwoodBranchSnagToDOM, resources.GetString("SoftwoodBranchSnagToDOM.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SoftwoodBranchSnagToDOM, CType(resources.GetObject("SoftwoodBranchSnagToDOM.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SoftwoodBranchSnagToDOM, resources.GetString("SoftwoodBranchSnagToDOM.HelpString"))
        Me.err.SetIconAlignment(Me.SoftwoodBranchSnagToDOM, CType(resources.GetObject("SoftwoodBranchSnagToDOM.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.SoftwoodBranchSnagToDOM, CType(resources.GetObject("SoftwoodBranchSnagToDOM.IconPadding"), Integer))
        Me.SoftwoodBranchSnagToDOM.Name = "SoftwoodBranchSnagToDOM"
        Me.SoftwoodBranchSnagToDOM.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.SoftwoodBranchSnagToDOM, CType(resources.GetObject("SoftwoodBranchSnagToDOM.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.SoftwoodBranchSnagToDOM, resources.GetString("SoftwoodBranchSnagToDOM.ToolTip"))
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
        'HardwoodStemSnagToDOM
        '
        resources.ApplyResources(Me.HardwoodStemSnagToDOM, "HardwoodStemSnagToDOM")
        Me.HardwoodStemSnagToDOM.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.HardwoodStemSnagToDOM, resources.GetString("HardwoodStemSnagToDOM.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.HardwoodStemSnagToDOM, resources.GetString("HardwoodStemSnagToDOM.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.HardwoodStemSnagToDOM, CType(resources.GetObject("HardwoodStemSnagToDOM.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.HardwoodStemSnagToDOM, resources.GetString("HardwoodStemSnagToDOM.HelpString"))
        Me.err.SetIconAlignment(Me.HardwoodStemSnagToDOM, CType(resources.GetObject("HardwoodStemSnagToDOM.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.HardwoodStemSnagToDOM, CType(resources.GetObject("HardwoodStemSnagToDOM.IconPadding"), Integer))
        Me.HardwoodStemSnagToDOM.Name = "HardwoodStemSnagToDOM"
        Me.HardwoodStemSnagToDOM.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.HardwoodStemSnagToDOM, CType(resources.GetObject("HardwoodStemSnagToDOM.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.HardwoodStemSnagToDOM, resources.GetString("HardwoodStemSnagToDOM.ToolTip"))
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
        'SoftwoodStemSnagToDOM
        '
        resources.ApplyResources(Me.SoftwoodStemSnagToDOM, "SoftwoodStemSnagToDOM")
        Me.SoftwoodStemSnagToDOM.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.SoftwoodStemSnagToDOM, resources.GetString("SoftwoodStemSnagToDOM.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.SoftwoodStemSnagToDOM, resources.GetString("SoftwoodStemSnagToDOM.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SoftwoodStemSnagToDOM, CType(resources.GetObject("SoftwoodStemSnagToDOM.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SoftwoodStemSnagToDOM, resources.GetString("SoftwoodStemSnagToDOM.HelpString"))
        Me.err.SetIconAlignment(Me.SoftwoodStemSnagToDOM, CType(resources.GetObject("SoftwoodStemSnagToDOM.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.SoftwoodStemSnagToDOM, CType(resources.GetObject("SoftwoodStemSnagToDOM.IconPadding"), Integer))
        Me.SoftwoodStemSnagToDOM.Name = "SoftwoodStemSnagToDOM"
        Me.SoftwoodStemSnagToDOM.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.SoftwoodStemSnagToDOM, CType(resources.GetObject("SoftwoodStemSnagToDOM.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.SoftwoodStemSnagToDOM, resources.GetString("SoftwoodStemSnagToDOM.ToolTip"))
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
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.SoftwoodBranchTurnOverRate)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.HardwoodBranchTurnOverRate)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.StemAnnualTurnOverRate)
        Me.GroupBox2.Controls.Add(Me.Label9)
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
        'SoftwoodBranchTurnOverRate
        '
        resources.ApplyResources(Me.SoftwoodBranchTurnOverRate, "SoftwoodBranchTurnOverRate")
        Me.SoftwoodBranchTurnOverRate.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.SoftwoodBranchTurnOverRate, resources.GetString("SoftwoodBranchTurnOverRate.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.SoftwoodBranchTurnOverRate, resources.GetString("SoftwoodBranchTurnOverRate.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SoftwoodBranchTurnOverRate, CType(resources.GetObject("SoftwoodBranchTurnOverRate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SoftwoodBranchTurnOverRate, resources.GetString("SoftwoodBranchTurnOverRate.HelpString"))
        Me.err.SetIconAlignment(Me.SoftwoodBranchTurnOverRate, CType(resources.GetObject("SoftwoodBranchTurnOverRate.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.SoftwoodBranchTurnOverRate, CType(resources.GetObject("SoftwoodBranchTurnOverRate.IconPadding"), Integer))
        Me.SoftwoodBranchTurnOverRate.Name = "SoftwoodBranchTurnOverRate"
        Me.SoftwoodBranchTurnOverRate.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.SoftwoodBranchTurnOverRate, CType(resources.GetObject("SoftwoodBranchTurnOverRate.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.SoftwoodBranchTurnOverRate, resources.GetString("SoftwoodBranchTurnOverRate.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.err.SetError(Me.Label7, resources.GetString("Label7.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label7, resources.GetString("Label7.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label7, CType(resources.GetObject("Label7.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label7, resources.GetString("Label7.HelpString"))
        Me.err.SetIconAlignment(Me.Label7, CType(resources.GetObject("Label7.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label7, CType(resources.GetObject("Label7.IconPadding"), Integer))
        Me.Label7.Name = "Label7"
        Me.HelpProvider1.SetShowHelp(Me.Label7, CType(resources.GetObject("Label7.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'HardwoodBranchTurnOverRate
        '
        resources.ApplyResources(Me.HardwoodBranchTurnOverRate, "HardwoodBranchTurnOverRate")
        Me.HardwoodBranchTurnOverRate.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.HardwoodBranchTurnOverRate, resources.GetString("HardwoodBranchTurnOverRate.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.HardwoodBranchTurnOverRate, resources.GetString("HardwoodBranchTurnOverRate.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.HardwoodBranchTurnOverRate, CType(resources.GetObject("HardwoodBranchTurnOverRate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.HardwoodBranchTurnOverRate, resources.GetString("HardwoodBranchTurnOverRate.HelpString"))
        Me.err.SetIconAlignment(Me.HardwoodBranchTurnOverRate, CType(resources.GetObject("HardwoodBranchTurnOverRate.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.HardwoodBranchTurnOverRate, CType(resources.GetObject("HardwoodBranchTurnOverRate.IconPadding"), Integer))
        Me.HardwoodBranchTurnOverRate.Name = "HardwoodBranchTurnOverRate"
        Me.HardwoodBranchTurnOverRate.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.HardwoodBranchTurnOverRate, CType(resources.GetObject("HardwoodBranchTurnOverRate.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.HardwoodBranchTurnOverRate, resources.GetString("HardwoodBranchTurnOverRate.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.err.SetError(Me.Label8, resources.GetString("Label8.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label8, resources.GetString("Label8.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label8, CType(resources.GetObject("Label8.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label8, resources.GetString("Label8.HelpString"))
        Me.err.SetIconAlignment(Me.Label8, CType(resources.GetObject("Label8.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label8, CType(resources.GetObject("Label8.IconPadding"), Integer))
        Me.Label8.Name = "Label8"
        Me.HelpProvider1.SetShowHelp(Me.Label8, CType(resources.GetObject("Label8.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
        '
        'StemAnnualTurnOverRate
        '
        resources.ApplyResources(Me.StemAnnualTurnOverRate, "StemAnnualTurnOverRate")
        Me.StemAnnualTurnOverRate.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.StemAnnualTurnOverRate, resources.GetString("StemAnnualTurnOverRate.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.StemAnnualTurnOverRate, resources.GetString("StemAnnualTurnOverRate.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.StemAnnualTurnOverRate, CType(resources.GetObject("StemAnnualTurnOverRate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.StemAnnualTurnOverRate, resources.GetString("StemAnnualTurnOverRate.HelpString"))
        Me.err.SetIconAlignment(Me.StemAnnualTurnOverRate, CType(resources.GetObject("StemAnnualTurnOverRate.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.StemAnnualTurnOverRate, CType(resources.GetObject("StemAnnualTurnOverRate.IconPadding"), Integer))
        Me.StemAnnualTurnOverRate.Name = "StemAnnualTurnOverRate"
        Me.StemAnnualTurnOverRate.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.StemAnnualTurnOverRate, CType(resources.GetObject("StemAnnualTurnOverRate.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.StemAnnualTurnOverRate, resources.GetString("StemAnnualTurnOverRate.ToolTip"))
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
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.AverageDOM)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.DecayMult)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.AverageAge)
        Me.GroupBox1.Controls.Add(Me.Label4)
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
        'AverageDOM
        '
        resources.ApplyResources(Me.AverageDOM, "AverageDOM")
        Me.AverageDOM.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.AverageDOM, resources.GetString("AverageDOM.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.AverageDOM, resources.GetString("AverageDOM.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.AverageDOM, CType(resources.GetObject("AverageDOM.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.AverageDOM, resources.GetString("AverageDOM.HelpString"))
        Me.err.SetIconAlignment(Me.AverageDOM, CType(resources.GetObject("AverageDOM.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.AverageDOM, CType(resources.GetObject("AverageDOM.IconPadding"), Integer))
        Me.AverageDOM.Name = "AverageDOM"
        Me.AverageDOM.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.AverageDOM, CType(resources.GetObject("AverageDOM.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.AverageDOM, resources.GetString("AverageDOM.ToolTip"))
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
        'DecayMult
        '
        resources.ApplyResources(Me.DecayMult, "DecayMult")
        Me.DecayMult.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.DecayMult, resources.GetString("DecayMult.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.DecayMult, resources.GetString("DecayMult.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.DecayMult, CType(resources.GetObject("DecayMult.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.DecayMult, resources.GetString("DecayMult.HelpString"))
        Me.err.SetIconAlignment(Me.DecayMult, CType(resources.GetObject("DecayMult.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.DecayMult, CType(resources.GetObject("DecayMult.IconPadding"), Integer))
        Me.DecayMult.Name = "DecayMult"
        Me.DecayMult.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.DecayMult, CType(resources.GetObject("DecayMult.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.DecayMult, resources.GetString("DecayMult.ToolTip"))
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
        'AverageAge
        '
        resources.ApplyResources(Me.AverageAge, "AverageAge")
        Me.AverageAge.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.AverageAge, resources.GetString("AverageAge.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.AverageAge, resources.GetString("AverageAge.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.AverageAge, CType(resources.GetObject("AverageAge.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.AverageAge, resources.GetString("AverageAge.HelpString"))
        Me.err.SetIconAlignment(Me.AverageAge, CType(resources.GetObject("AverageAge.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.AverageAge, CType(resources.GetObject("AverageAge.IconPadding"), Integer))
        Me.AverageAge.Name = "AverageAge"
        Me.AverageAge.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.AverageAge, CType(resources.GetObject("AverageAge.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.AverageAge, resources.GetString("AverageAge.ToolTip"))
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
        'btnUpdateDomTurn
        '
        resources.ApplyResources(Me.btnUpdateDomTurn, "btnUpdateDomTurn")
        Me.err.SetError(Me.btnUpdateDomTurn, resources.GetString("btnUpdateDomTurn.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnUpdateDomTurn, resources.GetString("btnUpdateDomTurn.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnUpdateDomTurn, CType(resources.GetObject("btnUpdateDomTurn.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnUpdateDomTurn, resources.GetString("btnUpdateDomTurn.HelpString"))
        Me.err.SetIconAlignment(Me.btnUpdateDomTurn, CType(resources.GetObject("btnUpdateDomTurn.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnUpdateDomTurn, CType(resources.GetObject("btnUpdateDomTurn.IconPadding"), Integer))
        Me.btnUpdateDomTurn.Name = "btnUpdateDomTurn"
        Me.HelpProvider1.SetShowHelp(Me.btnUpdateDomTurn, CType(resources.GetObject("btnUpdateDomTurn.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnUpdateDomTurn, resources.GetString("btnUpdateDomTurn.ToolTip"))
        '
        'cbEco
        '
        resources.ApplyResources(Me.cbEco, "cbEco")
        Me.cbEco.BackColor = System.Drawing.SystemColors.Window
        Me.cbEco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.err.SetError(Me.cbEco, resources.GetString("cbEco.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbEco, resources.GetString("cbEco.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbEco, CType(resources.GetObject("cbEco.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbEco, resources.GetString("cbEco.HelpString"))
        Me.err.SetIconAlignment(Me.cbEco, CType(resources.GetObject("cbEco.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.cbEco, CType(resources.GetObject("cbEco.IconPadding"), Integer))
        Me.cbEco.Name = "cbEco"
        Me.HelpProvider1.SetShowHelp(Me.cbEco, CType(resources.GetObject("cbEco.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbEco, resources.GetString("cbEco.ToolTip"))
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
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.HardwoodFoliageFallRate)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.SoftwoodFoliageFallRate)
        Me.GroupBox4.Controls.Add(Me.Label16)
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
        'HardwoodFoliageFallRate
        '
        resources.ApplyResources(Me.HardwoodFoliageFallRate, "HardwoodFoliageFallRate")
        Me.HardwoodFoliageFallRate.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.HardwoodFoliageFallRate, resources.GetString("HardwoodFoliageFallRate.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.HardwoodFoliageFallRate, resources.GetString("HardwoodFoliageFallRate.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.HardwoodFoliageFallRate, CType(resources.GetObject("HardwoodFoliageFallRate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.HardwoodFoliageFallRate, resources.GetString("HardwoodFoliageFallRate.HelpString"))
        Me.err.SetIconAlignment(Me.HardwoodFoliageFallRate, CType(resources.GetObject("HardwoodFoliageFallRate.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.HardwoodFoliageFallRate, CType(resources.GetObject("HardwoodFoliageFallRate.IconPadding"), Integer))
        Me.HardwoodFoliageFallRate.Name = "HardwoodFoliageFallRate"
        Me.HardwoodFoliageFallRate.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.HardwoodFoliageFallRate, CType(resources.GetObject("HardwoodFoliageFallRate.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.HardwoodFoliageFallRate, resources.GetString("HardwoodFoliageFallRate.ToolTip"))
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.err.SetError(Me.Label13, resources.GetString("Label13.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label13, resources.GetString("Label13.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label13, CType(resources.GetObject("Label13.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label13, resources.GetString("Label13.HelpString"))
        Me.err.SetIconAlignment(Me.Label13, CType(resources.GetObject("Label13.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label13, CType(resources.GetObject("Label13.IconPadding"), Integer))
        Me.Label13.Name = "Label13"
        Me.HelpProvider1.SetShowHelp(Me.Label13, CType(resources.GetObject("Label13.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label13, resources.GetString("Label13.ToolTip"))
        '
        'SoftwoodFoliageFallRate
        '
        resources.ApplyResources(Me.SoftwoodFoliageFallRate, "SoftwoodFoliageFallRate")
        Me.SoftwoodFoliageFallRate.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.SoftwoodFoliageFallRate, resources.GetString("SoftwoodFoliageFallRate.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.SoftwoodFoliageFallRate, resources.GetString("SoftwoodFoliageFallRate.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SoftwoodFoliageFallRate, CType(resources.GetObject("SoftwoodFoliageFallRate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SoftwoodFoliageFallRate, resources.GetString("SoftwoodFoliageFallRate.HelpString"))
        Me.err.SetIconAlignment(Me.SoftwoodFoliageFallRate, CType(resources.GetObject("SoftwoodFoliageFallRate.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.SoftwoodFoliageFallRate, CType(resources.GetObject("SoftwoodFoliageFallRate.IconPadding"), Integer))
        Me.SoftwoodFoliageFallRate.Name = "SoftwoodFoliageFallRate"
        Me.SoftwoodFoliageFallRate.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.SoftwoodFoliageFallRate, CType(resources.GetObject("SoftwoodFoliageFallRate.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.SoftwoodFoliageFallRate, resources.GetString("SoftwoodFoliageFallRate.ToolTip"))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.err.SetError(Me.Label16, resources.GetString("Label16.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label16, resources.GetString("Label16.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label16, CType(resources.GetObject("Label16.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label16, resources.GetString("Label16.HelpString"))
        Me.err.SetIconAlignment(Me.Label16, CType(resources.GetObject("Label16.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label16, CType(resources.GetObject("Label16.IconPadding"), Integer))
        Me.Label16.Name = "Label16"
        Me.HelpProvider1.SetShowHelp(Me.Label16, CType(resources.GetObject("Label16.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label16, resources.GetString("Label16.ToolTip"))
        '
        'TabPage3
        '
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Controls.Add(Me.btnEditDomPar)
        Me.TabPage3.Controls.Add(Me.grpCarbonFlux)
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        Me.TabPage3.Controls.Add(Me.GroupBox5)
        Me.TabPage3.Controls.Add(Me.btnUpdateDomPar)
        Me.TabPage3.Controls.Add(Me.cbSoil)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage3, resources.GetString("TabPage3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage3, CType(resources.GetObject("TabPage3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabPage3, resources.GetString("TabPage3.HelpString"))
        Me.TabPage3.Name = "TabPage3"
        Me.HelpProvider1.SetShowHelp(Me.TabPage3, CType(resources.GetObject("TabPage3.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.TabPage3, resources.GetString("TabPage3.ToolTip"))
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'btnEditDomPar
        '
        resources.ApplyResources(Me.btnEditDomPar, "btnEditDomPar")
        Me.err.SetError(Me.btnEditDomPar, resources.GetString("btnEditDomPar.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEditDomPar, resources.GetString("btnEditDomPar.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEditDomPar, CType(resources.GetObject("btnEditDomPar.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEditDomPar, resources.GetString("btnEditDomPar.HelpString"))
        Me.err.SetIconAlignment(Me.btnEditDomPar, CType(resources.GetObject("btnEditDomPar.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnEditDomPar, CType(resources.GetObject("btnEditDomPar.IconPadding"), Integer))
        Me.btnEditDomPar.Name = "btnEditDomPar"
        Me.HelpProvider1.SetShowHelp(Me.btnEditDomPar, CType(resources.GetObject("btnEditDomPar.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnEditDomPar, resources.GetString("btnEditDomPar.ToolTip"))
        '
        'grpCarbonFlux
        '
        resources.ApplyResources(Me.grpCarbonFlux, "grpCarbonFlux")
        Me.grpCarbonFlux.Controls.Add(Me.AnnualCarbonLossRate)
        Me.grpCarbonFlux.Controls.Add(Me.Label23)
        Me.grpCarbonFlux.Controls.Add(Me.AnnualCarbonAddition)
        Me.grpCarbonFlux.Controls.Add(Me.Label24)
        Me.err.SetError(Me.grpCarbonFlux, resources.GetString("grpCarbonFlux.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.grpCarbonFlux, resources.GetString("grpCarbonFlux.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.grpCarbonFlux, CType(resources.GetObject("grpCarbonFlux.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.grpCarbonFlux, resources.GetString("grpCarbonFlux.HelpString"))
        Me.err.SetIconAlignment(Me.grpCarbonFlux, CType(resources.GetObject("grpCarbonFlux.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.grpCarbonFlux, CType(resources.GetObject("grpCarbonFlux.IconPadding"), Integer))
        Me.grpCarbonFlux.Name = "grpCarbonFlux"
        Me.HelpProvider1.SetShowHelp(Me.grpCarbonFlux, CType(resources.GetObject("grpCarbonFlux.ShowHelp"), Boolean))
        Me.grpCarbonFlux.TabStop = False
        Me.tips.SetToolTip(Me.grpCarbonFlux, resources.GetString("grpCarbonFlux.ToolTip"))
        '
        'AnnualCarbonLossRate
        '
        resources.ApplyResources(Me.AnnualCarbonLossRate, "AnnualCarbonLossRate")
        Me.AnnualCarbonLossRate.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.AnnualCarbonLossRate, resources.GetString("AnnualCarbonLossRate.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.AnnualCarbonLossRate, resources.GetString("AnnualCarbonLossRate.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.AnnualCarbonLossRate, CType(resources.GetObject("AnnualCarbonLossRate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.AnnualCarbonLossRate, resources.GetString("AnnualCarbonLossRate.HelpString"))
        Me.err.SetIconAlignment(Me.AnnualCarbonLossRate, CType(resources.GetObject("AnnualCarbonLossRate.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.AnnualCarbonLossRate, CType(resources.GetObject("AnnualCarbonLossRate.IconPadding"), Integer))
        Me.AnnualCarbonLossRate.Name = "AnnualCarbonLossRate"
        Me.AnnualCarbonLossRate.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.AnnualCarbonLossRate, CType(resources.GetObject("AnnualCarbonLossRate.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.AnnualCarbonLossRate, resources.GetString("AnnualCarbonLossRate.ToolTip"))
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.err.SetError(Me.Label23, resources.GetString("Label23.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label23, resources.GetString("Label23.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label23, CType(resources.GetObject("Label23.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label23, resources.GetString("Label23.HelpString"))
        Me.err.SetIconAlignment(Me.Label23, CType(resources.GetObject("Label23.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label23, CType(resources.GetObject("Label23.IconPadding"), Integer))
        Me.Label23.Name = "Label23"
        Me.HelpProvider1.SetShowHelp(Me.Label23, CType(resources.GetObject("Label23.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label23, resources.GetString("Label23.ToolTip"))
        '
        'AnnualCarbonAddition
        '
        resources.ApplyResources(Me.AnnualCarbonAddition, "AnnualCarbonAddition")
        Me.AnnualCarbonAddition.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.AnnualCarbonAddition, resources.GetString("AnnualCarbonAddition.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.AnnualCarbonAddition, resources.GetString("AnnualCarbonAddition.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.AnnualCarbonAddition, CType(resources.GetObject("AnnualCarbonAddition.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.AnnualCarbonAddition, resources.GetString("AnnualCarbonAddition.HelpString"))
        Me.err.SetIconAlignment(Me.AnnualCarbonAddition, CType(resources.GetObject("AnnualCarbonAddition.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.AnnualCarbonAddition, CType(resources.GetObject("AnnualCarbonAddition.IconPadding"), Integer))
        Me.AnnualCarbonAddition.Name = "AnnualCarbonAddition"
        Me.AnnualCarbonAddition.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.AnnualCarbonAddition, CType(resources.GetObject("AnnualCarbonAddition.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.AnnualCarbonAddition, resources.GetString("AnnualCarbonAddition.ToolTip"))
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.err.SetError(Me.Label24, resources.GetString("Label24.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label24, resources.GetString("Label24.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label24, CType(resources.GetObject("Label24.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label24, resources.GetString("Label24.HelpString"))
        Me.err.SetIconAlignment(Me.Label24, CType(resources.GetObject("Label24.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label24, CType(resources.GetObject("Label24.IconPadding"), Integer))
        Me.Label24.Name = "Label24"
        Me.HelpProvider1.SetShowHelp(Me.Label24, CType(resources.GetObject("Label24.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label24, resources.GetString("Label24.ToolTip"))
        '
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Controls.Add(Me.q10)
        Me.GroupBox6.Controls.Add(Me.Label19)
        Me.GroupBox6.Controls.Add(Me.PropToAtmosphere)
        Me.GroupBox6.Controls.Add(Me.Label20)
        Me.GroupBox6.Controls.Add(Me.ReferenceTemp)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.err.SetError(Me.GroupBox6, resources.GetString("GroupBox6.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox6, resources.GetString("GroupBox6.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox6, CType(resources.GetObject("GroupBox6.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox6, resources.GetString("GroupBox6.HelpString"))
        Me.err.SetIconAlignment(Me.GroupBox6, CType(resources.GetObject("GroupBox6.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox6, CType(resources.GetObject("GroupBox6.IconPadding"), Integer))
        Me.GroupBox6.Name = "GroupBox6"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox6, CType(resources.GetObject("GroupBox6.ShowHelp"), Boolean))
        Me.GroupBox6.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox6, resources.GetString("GroupBox6.ToolTip"))
        '
        'q10
        '
        resources.ApplyResources(Me.q10, "q10")
        Me.q10.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.q10, resources.GetString("q10.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.q10, resources.GetString("q10.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.q10, CType(resources.GetObject("q10.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.q10, resources.GetString("q10.HelpString"))
        Me.err.SetIconAlignment(Me.q10, CType(resources.GetObject("q10.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.q10, CType(resources.GetObject("q10.IconPadding"), Integer))
        Me.q10.Name = "q10"
        Me.q10.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.q10, CType(resources.GetObject("q10.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.q10, resources.GetString("q10.ToolTip"))
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.err.SetError(Me.Label19, resources.GetString("Label19.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label19, resources.GetString("Label19.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label19, CType(resources.GetObject("Label19.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label19, resources.GetString("Label19.HelpString"))
        Me.err.SetIconAlignment(Me.Label19, CType(resources.GetObject("Label19.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label19, CType(resources.GetObject("Label19.IconPadding"), Integer))
        Me.Label19.Name = "Label19"
        Me.HelpProvider1.SetShowHelp(Me.Label19, CType(resources.GetObject("Label19.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label19, resources.GetString("Label19.ToolTip"))
        '
        'PropToAtmosphere
        '
        resources.ApplyResources(Me.PropToAtmosphere, "PropToAtmosphere")
        Me.PropToAtmosphere.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.PropToAtmosphere, resources.GetString("PropToAtmosphere.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.PropToAtmosphere, resources.GetString("PropToAtmosphere.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.PropToAtmosphere, CType(resources.GetObject("PropToAtmosphere.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.PropToAtmosphere, resources.GetString("PropToAtmosphere.HelpString"))
        Me.err.SetIconAlignment(Me.PropToAtmosphere, CType(resources.GetObject("PropToAtmosphere.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.PropToAtmosphere, CType(resources.GetObject("PropToAtmosphere.IconPadding"), Integer))
        Me.PropToAtmosphere.Name = "PropToAtmosphere"
        Me.PropToAtmosphere.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.PropToAtmosphere, CType(resources.GetObject("PropToAtmosphere.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.PropToAtmosphere, resources.GetString("PropToAtmosphere.ToolTip"))
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.err.SetError(Me.Label20, resources.GetString("Label20.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label20, resources.GetString("Label20.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label20, CType(resources.GetObject("Label20.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label20, resources.GetString("Label20.HelpString"))
        Me.err.SetIconAlignment(Me.Label20, CType(resources.GetObject("Label20.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label20, CType(resources.GetObject("Label20.IconPadding"), Integer))
        Me.Label20.Name = "Label20"
        Me.HelpProvider1.SetShowHelp(Me.Label20, CType(resources.GetObject("Label20.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label20, resources.GetString("Label20.ToolTip"))
        '
        'ReferenceTemp
        '
        resources.ApplyResources(Me.ReferenceTemp, "ReferenceTemp")
        Me.ReferenceTemp.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.ReferenceTemp, resources.GetString("ReferenceTemp.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ReferenceTemp, resources.GetString("ReferenceTemp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ReferenceTemp, CType(resources.GetObject("ReferenceTemp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ReferenceTemp, resources.GetString("ReferenceTemp.HelpString"))
        Me.err.SetIconAlignment(Me.ReferenceTemp, CType(resources.GetObject("ReferenceTemp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.ReferenceTemp, CType(resources.GetObject("ReferenceTemp.IconPadding"), Integer))
        Me.ReferenceTemp.Name = "ReferenceTemp"
        Me.ReferenceTemp.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.ReferenceTemp, CType(resources.GetObject("ReferenceTemp.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.ReferenceTemp, resources.GetString("ReferenceTemp.ToolTip"))
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.err.SetError(Me.Label21, resources.GetString("Label21.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label21, resources.GetString("Label21.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label21, CType(resources.GetObject("Label21.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label21, resources.GetString("Label21.HelpString"))
        Me.err.SetIconAlignment(Me.Label21, CType(resources.GetObject("Label21.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label21, CType(resources.GetObject("Label21.IconPadding"), Integer))
        Me.Label21.Name = "Label21"
        Me.HelpProvider1.SetShowHelp(Me.Label21, CType(resources.GetObject("Label21.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label21, resources.GetString("Label21.ToolTip"))
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Controls.Add(Me.MaxDecayRate_hard)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.MaxDecayRate_soft)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.OrganicMatterDecayRate)
        Me.GroupBox5.Controls.Add(Me.Label18)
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
        'MaxDecayRate_hard
        '
        resources.ApplyResources(Me.MaxDecayRate_hard, "MaxDecayRate_hard")
        Me.MaxDecayRate_hard.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.MaxDecayRate_hard, resources.GetString("MaxDecayRate_hard.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.MaxDecayRate_hard, resources.GetString("MaxDecayRate_hard.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.MaxDecayRate_hard, CType(resources.GetObject("MaxDecayRate_hard.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.MaxDecayRate_hard, resources.GetString("MaxDecayRate_hard.HelpString"))
        Me.err.SetIconAlignment(Me.MaxDecayRate_hard, CType(resources.GetObject("MaxDecayRate_hard.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.MaxDecayRate_hard, CType(resources.GetObject("MaxDecayRate_hard.IconPadding"), Integer))
        Me.MaxDecayRate_hard.Name = "MaxDecayRate_hard"
        Me.MaxDecayRate_hard.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.MaxDecayRate_hard, CType(resources.GetObject("MaxDecayRate_hard.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.MaxDecayRate_hard, resources.GetString("MaxDecayRate_hard.ToolTip"))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.err.SetError(Me.Label15, resources.GetString("Label15.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label15, resources.GetString("Label15.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label15, CType(resources.GetObject("Label15.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label15, resources.GetString("Label15.HelpString"))
        Me.err.SetIconAlignment(Me.Label15, CType(resources.GetObject("Label15.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label15, CType(resources.GetObject("Label15.IconPadding"), Integer))
        Me.Label15.Name = "Label15"
        Me.HelpProvider1.SetShowHelp(Me.Label15, CType(resources.GetObject("Label15.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label15, resources.GetString("Label15.ToolTip"))
        '
        'MaxDecayRate_soft
        '
        resources.ApplyResources(Me.MaxDecayRate_soft, "MaxDecayRate_soft")
        Me.MaxDecayRate_soft.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.MaxDecayRate_soft, resources.GetString("MaxDecayRate_soft.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.MaxDecayRate_soft, resources.GetString("MaxDecayRate_soft.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.MaxDecayRate_soft, CType(resources.GetObject("MaxDecayRate_soft.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.MaxDecayRate_soft, resources.GetString("MaxDecayRate_soft.HelpString"))
        Me.err.SetIconAlignment(Me.MaxDecayRate_soft, CType(resources.GetObject("MaxDecayRate_soft.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.MaxDecayRate_soft, CType(resources.GetObject("MaxDecayRate_soft.IconPadding"), Integer))
        Me.MaxDecayRate_soft.Name = "MaxDecayRate_soft"
        Me.MaxDecayRate_soft.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.MaxDecayRate_soft, CType(resources.GetObject("MaxDecayRate_soft.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.MaxDecayRate_soft, resources.GetString("MaxDecayRate_soft.ToolTip"))
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.err.SetError(Me.Label17, resources.GetString("Label17.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label17, resources.GetString("Label17.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label17, CType(resources.GetObject("Label17.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label17, resources.GetString("Label17.HelpString"))
        Me.err.SetIconAlignment(Me.Label17, CType(resources.GetObject("Label17.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label17, CType(resources.GetObject("Label17.IconPadding"), Integer))
        Me.Label17.Name = "Label17"
        Me.HelpProvider1.SetShowHelp(Me.Label17, CType(resources.GetObject("Label17.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label17, resources.GetString("Label17.ToolTip"))
        '
        'OrganicMatterDecayRate
        '
        resources.ApplyResources(Me.OrganicMatterDecayRate, "OrganicMatterDecayRate")
        Me.OrganicMatterDecayRate.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.OrganicMatterDecayRate, resources.GetString("OrganicMatterDecayRate.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.OrganicMatterDecayRate, resources.GetString("OrganicMatterDecayRate.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.OrganicMatterDecayRate, CType(resources.GetObject("OrganicMatterDecayRate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.OrganicMatterDecayRate, resources.GetString("OrganicMatterDecayRate.HelpString"))
        Me.err.SetIconAlignment(Me.OrganicMatterDecayRate, CType(resources.GetObject("OrganicMatterDecayRate.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.OrganicMatterDecayRate, CType(resources.GetObject("OrganicMatterDecayRate.IconPadding"), Integer))
        Me.OrganicMatterDecayRate.Name = "OrganicMatterDecayRate"
        Me.OrganicMatterDecayRate.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.OrganicMatterDecayRate, CType(resources.GetObject("OrganicMatterDecayRate.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.OrganicMatterDecayRate, resources.GetString("OrganicMatterDecayRate.ToolTip"))
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.err.SetError(Me.Label18, resources.GetString("Label18.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label18, resources.GetString("Label18.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label18, CType(resources.GetObject("Label18.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label18, resources.GetString("Label18.HelpString"))
        Me.err.SetIconAlignment(Me.Label18, CType(resources.GetObject("Label18.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label18, CType(resources.GetObject("Label18.IconPadding"), Integer))
        Me.Label18.Name = "Label18"
        Me.HelpProvider1.SetShowHelp(Me.Label18, CType(resources.GetObject("Label18.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label18, resources.GetString("Label18.ToolTip"))
        '
        'btnUpdateDomPar
        '
        resources.ApplyResources(Me.btnUpdateDomPar, "btnUpdateDomPar")
        Me.err.SetError(Me.btnUpdateDomPar, resources.GetString("btnUpdateDomPar.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnUpdateDomPar, resources.GetString("btnUpdateDomPar.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnUpdateDomPar, CType(resources.GetObject("btnUpdateDomPar.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnUpdateDomPar, resources.GetString("btnUpdateDomPar.HelpString"))
        Me.err.SetIconAlignment(Me.btnUpdateDomPar, CType(resources.GetObject("btnUpdateDomPar.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnUpdateDomPar, CType(resources.GetObject("btnUpdateDomPar.IconPadding"), Integer))
        Me.btnUpdateDomPar.Name = "btnUpdateDomPar"
        Me.HelpProvider1.SetShowHelp(Me.btnUpdateDomPar, CType(resources.GetObject("btnUpdateDomPar.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnUpdateDomPar, resources.GetString("btnUpdateDomPar.ToolTip"))
        '
        'cbSoil
        '
        resources.ApplyResources(Me.cbSoil, "cbSoil")
        Me.cbSoil.BackColor = System.Drawing.SystemColors.Window
        Me.cbSoil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.err.SetError(Me.cbSoil, resources.GetString("cbSoil.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbSoil, resources.GetString("cbSoil.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbSoil, CType(resources.GetObject("cbSoil.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbSoil, resources.GetString("cbSoil.HelpString"))
        Me.err.SetIconAlignment(Me.cbSoil, CType(resources.GetObject("cbSoil.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.cbSoil, CType(resources.GetObject("cbSoil.IconPadding"), Integer))
        Me.cbSoil.Name = "cbSoil"
        Me.HelpProvider1.SetShowHelp(Me.cbSoil, CType(resources.GetObject("cbSoil.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbSoil, resources.GetString("cbSoil.ToolTip"))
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
        'ContainerControl2
        '
        resources.ApplyResources(Me.ContainerControl2, "ContainerControl2")
        Me.ContainerControl2.Controls.Add(Me.lstDoms)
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
        'lstDoms
        '
        resources.ApplyResources(Me.lstDoms, "lstDoms")
        Me.err.SetError(Me.lstDoms, resources.GetString("lstDoms.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstDoms, resources.GetString("lstDoms.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstDoms, CType(resources.GetObject("lstDoms.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstDoms, resources.GetString("lstDoms.HelpString"))
        Me.err.SetIconAlignment(Me.lstDoms, CType(resources.GetObject("lstDoms.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.lstDoms, CType(resources.GetObject("lstDoms.IconPadding"), Integer))
        Me.lstDoms.Name = "lstDoms"
        Me.HelpProvider1.SetShowHelp(Me.lstDoms, CType(resources.GetObject("lstDoms.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lstDoms, resources.GetString("lstDoms.ToolTip"))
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
        'FrmDomTurnoverComposer
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.ContainerControl1)
        Me.err.SetError(Me, resources.GetString("$this.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.err.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
        Me.Name = "FrmDomTurnoverComposer"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.ContainerControl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.tbCtrl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.grpBtns.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.grpCarbonFlux.ResumeLayout(False)
        Me.grpCarbonFlux.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ContainerControl2.ResumeLayout(False)
        CType(Me.err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
