<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSpuAdmEco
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lstAvaSPUs As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnAddDgs As System.Windows.Forms.Button
    Friend WithEvents btnRmvDgs As System.Windows.Forms.Button
    Friend WithEvents lstAppSPUs As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents lstDefaultAdmins As System.Windows.Forms.ListBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lstDefinedAdims As System.Windows.Forms.ListBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtMapSheetID As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbEco As System.Windows.Forms.ComboBox
    Friend WithEvents cbAdmin As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents lstDefaultEcos As System.Windows.Forms.ListBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lstDefinedEcos As System.Windows.Forms.ListBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lstSPUs As System.Windows.Forms.ListBox
    Friend WithEvents trvSPUGrp As System.Windows.Forms.TreeView
    Friend WithEvents tbCtrDetails As System.Windows.Forms.TabControl
    Friend WithEvents txtSpuGrpDesc As System.Windows.Forms.TextBox
    Friend WithEvents txtDefaultSpuId As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblSPU As System.Windows.Forms.Label
    Friend WithEvents grpboxSPU As System.Windows.Forms.GroupBox
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucSpuAdmEco))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.btnDel = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.tbCtrDetails = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lstAvaSPUs = New System.Windows.Forms.ListBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnAddDgs = New System.Windows.Forms.Button
        Me.btnRmvDgs = New System.Windows.Forms.Button
        Me.lstAppSPUs = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtSpuGrpDesc = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.grpboxSPU = New System.Windows.Forms.GroupBox
        Me.txtDefaultSpuId = New System.Windows.Forms.TextBox
        Me.txtMapSheetID = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cbEco = New System.Windows.Forms.ComboBox
        Me.cbAdmin = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lstSPUs = New System.Windows.Forms.ListBox
        Me.lblSPU = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label11 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.lstDefaultAdmins = New System.Windows.Forms.ListBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.lstDefinedAdims = New System.Windows.Forms.ListBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Label12 = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.lstDefaultEcos = New System.Windows.Forms.ListBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.lstDefinedEcos = New System.Windows.Forms.ListBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.trvSPUGrp = New System.Windows.Forms.TreeView
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.tbCtrDetails.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.grpboxSPU.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.trvSPUGrp)
        Me.Panel1.Name = "Panel1"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.GroupBox7)
        Me.Panel2.Controls.Add(Me.tbCtrDetails)
        Me.Panel2.Name = "Panel2"
        '
        'GroupBox7
        '
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Controls.Add(Me.btnDel)
        Me.GroupBox7.Controls.Add(Me.btnCancel)
        Me.GroupBox7.Controls.Add(Me.btnEdit)
        Me.GroupBox7.Controls.Add(Me.btnAdd)
        Me.GroupBox7.Controls.Add(Me.btnSave)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'btnDel
        '
        resources.ApplyResources(Me.btnDel, "btnDel")
        Me.btnDel.BackColor = System.Drawing.SystemColors.Control
        Me.btnDel.Name = "btnDel"
        Me.btnDel.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.BackColor = System.Drawing.SystemColors.Control
        Me.btnEdit.CausesValidation = False
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.UseVisualStyleBackColor = False
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.BackColor = System.Drawing.SystemColors.Control
        Me.btnAdd.CausesValidation = False
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.Name = "btnSave"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'tbCtrDetails
        '
        resources.ApplyResources(Me.tbCtrDetails, "tbCtrDetails")
        Me.tbCtrDetails.Controls.Add(Me.TabPage1)
        Me.tbCtrDetails.Controls.Add(Me.TabPage2)
        Me.tbCtrDetails.Controls.Add(Me.TabPage3)
        Me.tbCtrDetails.Controls.Add(Me.TabPage4)
        Me.tbCtrDetails.Name = "tbCtrDetails"
        Me.tbCtrDetails.SelectedIndex = 0
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.lstAvaSPUs)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.PictureBox2)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.btnAddDgs)
        Me.TabPage1.Controls.Add(Me.btnRmvDgs)
        Me.TabPage1.Controls.Add(Me.lstAppSPUs)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.txtSpuGrpDesc)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lstAvaSPUs
        '
        resources.ApplyResources(Me.lstAvaSPUs, "lstAvaSPUs")
        Me.lstAvaSPUs.Name = "lstAvaSPUs"
        Me.lstAvaSPUs.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'btnAddDgs
        '
        resources.ApplyResources(Me.btnAddDgs, "btnAddDgs")
        Me.btnAddDgs.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddDgs.Name = "btnAddDgs"
        Me.btnAddDgs.UseVisualStyleBackColor = False
        '
        'btnRmvDgs
        '
        resources.ApplyResources(Me.btnRmvDgs, "btnRmvDgs")
        Me.btnRmvDgs.BackColor = System.Drawing.SystemColors.Control
        Me.btnRmvDgs.Name = "btnRmvDgs"
        Me.btnRmvDgs.UseVisualStyleBackColor = False
        '
        'lstAppSPUs
        '
        resources.ApplyResources(Me.lstAppSPUs, "lstAppSPUs")
        Me.lstAppSPUs.Name = "lstAppSPUs"
        Me.lstAppSPUs.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'txtSpuGrpDesc
        '
        resources.ApplyResources(Me.txtSpuGrpDesc, "txtSpuGrpDesc")
        Me.txtSpuGrpDesc.Name = "txtSpuGrpDesc"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Controls.Add(Me.grpboxSPU)
        Me.TabPage2.Controls.Add(Me.lstSPUs)
        Me.TabPage2.Controls.Add(Me.lblSPU)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'grpboxSPU
        '
        resources.ApplyResources(Me.grpboxSPU, "grpboxSPU")
        Me.grpboxSPU.Controls.Add(Me.txtDefaultSpuId)
        Me.grpboxSPU.Controls.Add(Me.txtMapSheetID)
        Me.grpboxSPU.Controls.Add(Me.Label8)
        Me.grpboxSPU.Controls.Add(Me.CheckBox1)
        Me.grpboxSPU.Controls.Add(Me.Label7)
        Me.grpboxSPU.Controls.Add(Me.cbEco)
        Me.grpboxSPU.Controls.Add(Me.cbAdmin)
        Me.grpboxSPU.Controls.Add(Me.Label6)
        Me.grpboxSPU.Controls.Add(Me.Label5)
        Me.grpboxSPU.Name = "grpboxSPU"
        Me.grpboxSPU.TabStop = False
        '
        'txtDefaultSpuId
        '
        resources.ApplyResources(Me.txtDefaultSpuId, "txtDefaultSpuId")
        Me.txtDefaultSpuId.Name = "txtDefaultSpuId"
        Me.txtDefaultSpuId.ReadOnly = True
        '
        'txtMapSheetID
        '
        resources.ApplyResources(Me.txtMapSheetID, "txtMapSheetID")
        Me.txtMapSheetID.Name = "txtMapSheetID"
        Me.txtMapSheetID.ReadOnly = True
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Name = "CheckBox1"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'cbEco
        '
        resources.ApplyResources(Me.cbEco, "cbEco")
        Me.cbEco.Name = "cbEco"
        '
        'cbAdmin
        '
        resources.ApplyResources(Me.cbAdmin, "cbAdmin")
        Me.cbAdmin.Name = "cbAdmin"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'lstSPUs
        '
        resources.ApplyResources(Me.lstSPUs, "lstSPUs")
        Me.lstSPUs.Name = "lstSPUs"
        '
        'lblSPU
        '
        resources.ApplyResources(Me.lblSPU, "lblSPU")
        Me.lblSPU.Name = "lblSPU"
        '
        'TabPage3
        '
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.PictureBox3)
        Me.TabPage3.Controls.Add(Me.lstDefaultAdmins)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.lstDefinedAdims)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'PictureBox3
        '
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'lstDefaultAdmins
        '
        resources.ApplyResources(Me.lstDefaultAdmins, "lstDefaultAdmins")
        Me.lstDefaultAdmins.Name = "lstDefaultAdmins"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'lstDefinedAdims
        '
        resources.ApplyResources(Me.lstDefinedAdims, "lstDefinedAdims")
        Me.lstDefinedAdims.Name = "lstDefinedAdims"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'TabPage4
        '
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Controls.Add(Me.PictureBox4)
        Me.TabPage4.Controls.Add(Me.lstDefaultEcos)
        Me.TabPage4.Controls.Add(Me.Label13)
        Me.TabPage4.Controls.Add(Me.lstDefinedEcos)
        Me.TabPage4.Controls.Add(Me.Label14)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'PictureBox4
        '
        resources.ApplyResources(Me.PictureBox4, "PictureBox4")
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.TabStop = False
        '
        'lstDefaultEcos
        '
        resources.ApplyResources(Me.lstDefaultEcos, "lstDefaultEcos")
        Me.lstDefaultEcos.Name = "lstDefaultEcos"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'lstDefinedEcos
        '
        resources.ApplyResources(Me.lstDefinedEcos, "lstDefinedEcos")
        Me.lstDefinedEcos.Name = "lstDefinedEcos"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'Splitter1
        '
        resources.ApplyResources(Me.Splitter1, "Splitter1")
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.TabStop = False
        '
        'trvSPUGrp
        '
        resources.ApplyResources(Me.trvSPUGrp, "trvSPUGrp")
        Me.trvSPUGrp.ContextMenu = Me.ContextMenu1
        Me.trvSPUGrp.HideSelection = False
        Me.trvSPUGrp.ItemHeight = 16
        Me.trvSPUGrp.Name = "trvSPUGrp"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2})
        resources.ApplyResources(Me.ContextMenu1, "ContextMenu1")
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
        'ucSpuAdmEco
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucSpuAdmEco"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.tbCtrDetails.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.grpboxSPU.ResumeLayout(False)
        Me.grpboxSPU.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
