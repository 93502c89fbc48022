Partial Public Class FrmInventoryGroup
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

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

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lbInventoryGroup As System.Windows.Forms.ListBox
    Friend WithEvents lblInventoryGroups As System.Windows.Forms.Label
    Friend WithEvents btnSaveDT As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents dgInventoryGroupLookup As System.Windows.Forms.DataGrid
    Friend WithEvents tbAddDT As System.Windows.Forms.TextBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ButtonDeleteGroup As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmInventoryGroup))
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ButtonDeleteGroup = New System.Windows.Forms.Button
        Me.btnSaveDT = New System.Windows.Forms.Button
        Me.lbInventoryGroup = New System.Windows.Forms.ListBox
        Me.lblInventoryGroups = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.btnEdit = New System.Windows.Forms.Button
        Me.dgInventoryGroupLookup = New System.Windows.Forms.DataGrid
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2.SuspendLayout()
        CType(Me.dgInventoryGroupLookup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.ButtonDeleteGroup)
        Me.Panel2.Controls.Add(Me.btnSaveDT)
        Me.Panel2.Controls.Add(Me.lbInventoryGroup)
        Me.Panel2.Controls.Add(Me.lblInventoryGroups)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        Me.HelpProvider1.SetShowHelp(Me.Panel2, CType(resources.GetObject("Panel2.ShowHelp"), Boolean))
        '
        'ButtonDeleteGroup
        '
        Me.ButtonDeleteGroup.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonDeleteGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.ButtonDeleteGroup, resources.GetString("ButtonDeleteGroup.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ButtonDeleteGroup, CType(resources.GetObject("ButtonDeleteGroup.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ButtonDeleteGroup, resources.GetString("ButtonDeleteGroup.HelpString"))
        resources.ApplyResources(Me.ButtonDeleteGroup, "ButtonDeleteGroup")
        Me.ButtonDeleteGroup.Name = "ButtonDeleteGroup"
        Me.HelpProvider1.SetShowHelp(Me.ButtonDeleteGroup, CType(resources.GetObject("ButtonDeleteGroup.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.ButtonDeleteGroup, resources.GetString("ButtonDeleteGroup.ToolTip"))
        Me.ButtonDeleteGroup.UseVisualStyleBackColor = False
        '
        'btnSaveDT
        '
        Me.btnSaveDT.BackColor = System.Drawing.SystemColors.Control
        Me.btnSaveDT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.btnSaveDT, resources.GetString("btnSaveDT.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSaveDT, CType(resources.GetObject("btnSaveDT.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSaveDT, resources.GetString("btnSaveDT.HelpString"))
        resources.ApplyResources(Me.btnSaveDT, "btnSaveDT")
        Me.btnSaveDT.Name = "btnSaveDT"
        Me.HelpProvider1.SetShowHelp(Me.btnSaveDT, CType(resources.GetObject("btnSaveDT.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnSaveDT, resources.GetString("btnSaveDT.ToolTip"))
        Me.btnSaveDT.UseVisualStyleBackColor = False
        '
        'lbInventoryGroup
        '
        resources.ApplyResources(Me.lbInventoryGroup, "lbInventoryGroup")
        Me.HelpProvider1.SetHelpKeyword(Me.lbInventoryGroup, resources.GetString("lbInventoryGroup.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lbInventoryGroup, CType(resources.GetObject("lbInventoryGroup.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lbInventoryGroup, resources.GetString("lbInventoryGroup.HelpString"))
        Me.lbInventoryGroup.Name = "lbInventoryGroup"
        Me.HelpProvider1.SetShowHelp(Me.lbInventoryGroup, CType(resources.GetObject("lbInventoryGroup.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lbInventoryGroup, resources.GetString("lbInventoryGroup.ToolTip"))
        '
        'lblInventoryGroups
        '
        resources.ApplyResources(Me.lblInventoryGroups, "lblInventoryGroups")
        Me.lblInventoryGroups.Name = "lblInventoryGroups"
        Me.HelpProvider1.SetShowHelp(Me.lblInventoryGroups, CType(resources.GetObject("lblInventoryGroups.ShowHelp"), Boolean))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEdit.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.HelpProvider1.SetHelpKeyword(Me.btnEdit, resources.GetString("btnEdit.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEdit, CType(resources.GetObject("btnEdit.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.btnEdit.Name = "btnEdit"
        Me.HelpProvider1.SetShowHelp(Me.btnEdit, CType(resources.GetObject("btnEdit.ShowHelp"), Boolean))
        Me.btnEdit.UseVisualStyleBackColor = False
        '
        'dgInventoryGroupLookup
        '
        Me.dgInventoryGroupLookup.AlternatingBackColor = System.Drawing.Color.GhostWhite
        resources.ApplyResources(Me.dgInventoryGroupLookup, "dgInventoryGroupLookup")
        Me.dgInventoryGroupLookup.DataMember = ""
        Me.dgInventoryGroupLookup.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgInventoryGroupLookup.Name = "dgInventoryGroupLookup"
        Me.dgInventoryGroupLookup.PreferredColumnWidth = 300
        Me.dgInventoryGroupLookup.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.dgInventoryGroupLookup, CType(resources.GetObject("dgInventoryGroupLookup.ShowHelp"), Boolean))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCancel.Name = "btnCancel"
        Me.HelpProvider1.SetShowHelp(Me.btnCancel, CType(resources.GetObject("btnCancel.ShowHelp"), Boolean))
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSave.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSave.Name = "btnSave"
        Me.HelpProvider1.SetShowHelp(Me.btnSave, CType(resources.GetObject("btnSave.ShowHelp"), Boolean))
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Button1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Button1.Name = "Button1"
        Me.HelpProvider1.SetShowHelp(Me.Button1, CType(resources.GetObject("Button1.ShowHelp"), Boolean))
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnDelete.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnDelete.Name = "btnDelete"
        Me.HelpProvider1.SetShowHelp(Me.btnDelete, CType(resources.GetObject("btnDelete.ShowHelp"), Boolean))
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'FrmInventoryGroup
        '
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.dgInventoryGroupLookup)
        Me.Controls.Add(Me.Panel2)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "FrmInventoryGroup"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        resources.ApplyResources(Me, "$this")
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgInventoryGroupLookup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
