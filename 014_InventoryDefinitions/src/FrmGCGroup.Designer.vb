Partial Class FrmGCGroup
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
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lbGCGroup As System.Windows.Forms.ListBox
    Friend WithEvents lblGCGroups As System.Windows.Forms.Label
    Friend WithEvents btnAddNewGCGroup As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents dgGCGroupLookup As System.Windows.Forms.DataGrid
    Friend WithEvents tbAddDT As System.Windows.Forms.TextBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ButtonDeleteGroup As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGCGroup))
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ButtonDeleteGroup = New System.Windows.Forms.Button
        Me.btnAddNewGCGroup = New System.Windows.Forms.Button
        Me.lbGCGroup = New System.Windows.Forms.ListBox
        Me.lblGCGroups = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.btnEdit = New System.Windows.Forms.Button
        Me.dgGCGroupLookup = New System.Windows.Forms.DataGrid
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2.SuspendLayout()
        CType(Me.dgGCGroupLookup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.ButtonDeleteGroup)
        Me.Panel2.Controls.Add(Me.btnAddNewGCGroup)
        Me.Panel2.Controls.Add(Me.lbGCGroup)
        Me.Panel2.Controls.Add(Me.lblGCGroups)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel2, resources.GetString("Panel2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Panel2, CType(resources.GetObject("Panel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Panel2, resources.GetString("Panel2.HelpString"))
        Me.Panel2.Name = "Panel2"
        Me.HelpProvider1.SetShowHelp(Me.Panel2, CType(resources.GetObject("Panel2.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.Panel2, resources.GetString("Panel2.ToolTip"))
        '
        'ButtonDeleteGroup
        '
        resources.ApplyResources(Me.ButtonDeleteGroup, "ButtonDeleteGroup")
        Me.ButtonDeleteGroup.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonDeleteGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.ButtonDeleteGroup, resources.GetString("ButtonDeleteGroup.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ButtonDeleteGroup, CType(resources.GetObject("ButtonDeleteGroup.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ButtonDeleteGroup, resources.GetString("ButtonDeleteGroup.HelpString"))
        Me.ButtonDeleteGroup.Name = "ButtonDeleteGroup"
        Me.HelpProvider1.SetShowHelp(Me.ButtonDeleteGroup, CType(resources.GetObject("ButtonDeleteGroup.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.ButtonDeleteGroup, resources.GetString("ButtonDeleteGroup.ToolTip"))
        Me.ButtonDeleteGroup.UseVisualStyleBackColor = False
        '
        'btnAddNewGCGroup
        '
        resources.ApplyResources(Me.btnAddNewGCGroup, "btnAddNewGCGroup")
        Me.btnAddNewGCGroup.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddNewGCGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddNewGCGroup, resources.GetString("btnAddNewGCGroup.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddNewGCGroup, CType(resources.GetObject("btnAddNewGCGroup.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAddNewGCGroup, resources.GetString("btnAddNewGCGroup.HelpString"))
        Me.btnAddNewGCGroup.Name = "btnAddNewGCGroup"
        Me.HelpProvider1.SetShowHelp(Me.btnAddNewGCGroup, CType(resources.GetObject("btnAddNewGCGroup.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnAddNewGCGroup, resources.GetString("btnAddNewGCGroup.ToolTip"))
        Me.btnAddNewGCGroup.UseVisualStyleBackColor = False
        '
        'lbGCGroup
        '
        resources.ApplyResources(Me.lbGCGroup, "lbGCGroup")
        Me.HelpProvider1.SetHelpKeyword(Me.lbGCGroup, resources.GetString("lbGCGroup.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lbGCGroup, CType(resources.GetObject("lbGCGroup.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lbGCGroup, resources.GetString("lbGCGroup.HelpString"))
        Me.lbGCGroup.Name = "lbGCGroup"
        Me.HelpProvider1.SetShowHelp(Me.lbGCGroup, CType(resources.GetObject("lbGCGroup.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lbGCGroup, resources.GetString("lbGCGroup.ToolTip"))
        '
        'lblGCGroups
        '
        resources.ApplyResources(Me.lblGCGroups, "lblGCGroups")
        Me.HelpProvider1.SetHelpKeyword(Me.lblGCGroups, resources.GetString("lblGCGroups.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblGCGroups, CType(resources.GetObject("lblGCGroups.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblGCGroups, resources.GetString("lblGCGroups.HelpString"))
        Me.lblGCGroups.Name = "lblGCGroups"
        Me.HelpProvider1.SetShowHelp(Me.lblGCGroups, CType(resources.GetObject("lblGCGroups.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lblGCGroups, resources.GetString("lblGCGroups.ToolTip"))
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
        Me.HelpProvider1.SetHelpString(Me.btnEdit, resources.GetString("btnEdit.HelpString"))
        Me.btnEdit.Name = "btnEdit"
        Me.HelpProvider1.SetShowHelp(Me.btnEdit, CType(resources.GetObject("btnEdit.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnEdit, resources.GetString("btnEdit.ToolTip"))
        Me.btnEdit.UseVisualStyleBackColor = False
        '
        'dgGCGroupLookup
        '
        resources.ApplyResources(Me.dgGCGroupLookup, "dgGCGroupLookup")
        Me.dgGCGroupLookup.AlternatingBackColor = System.Drawing.Color.GhostWhite
        Me.dgGCGroupLookup.DataMember = ""
        Me.dgGCGroupLookup.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.dgGCGroupLookup, resources.GetString("dgGCGroupLookup.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.dgGCGroupLookup, CType(resources.GetObject("dgGCGroupLookup.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.dgGCGroupLookup, resources.GetString("dgGCGroupLookup.HelpString"))
        Me.dgGCGroupLookup.Name = "dgGCGroupLookup"
        Me.dgGCGroupLookup.PreferredColumnWidth = 300
        Me.dgGCGroupLookup.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.dgGCGroupLookup, CType(resources.GetObject("dgGCGroupLookup.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.dgGCGroupLookup, resources.GetString("dgGCGroupLookup.ToolTip"))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.HelpProvider1.SetHelpKeyword(Me.btnCancel, resources.GetString("btnCancel.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCancel, CType(resources.GetObject("btnCancel.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCancel, resources.GetString("btnCancel.HelpString"))
        Me.btnCancel.Name = "btnCancel"
        Me.HelpProvider1.SetShowHelp(Me.btnCancel, CType(resources.GetObject("btnCancel.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSave.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.HelpProvider1.SetHelpKeyword(Me.btnSave, resources.GetString("btnSave.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSave, CType(resources.GetObject("btnSave.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSave, resources.GetString("btnSave.HelpString"))
        Me.btnSave.Name = "btnSave"
        Me.HelpProvider1.SetShowHelp(Me.btnSave, CType(resources.GetObject("btnSave.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnSave, resources.GetString("btnSave.ToolTip"))
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Button1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.HelpProvider1.SetHelpKeyword(Me.Button1, resources.GetString("Button1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Button1, CType(resources.GetObject("Button1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Button1, resources.GetString("Button1.HelpString"))
        Me.Button1.Name = "Button1"
        Me.HelpProvider1.SetShowHelp(Me.Button1, CType(resources.GetObject("Button1.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.Button1, resources.GetString("Button1.ToolTip"))
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnDelete.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelete, resources.GetString("btnDelete.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelete, CType(resources.GetObject("btnDelete.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDelete, resources.GetString("btnDelete.HelpString"))
        Me.btnDelete.Name = "btnDelete"
        Me.HelpProvider1.SetShowHelp(Me.btnDelete, CType(resources.GetObject("btnDelete.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnDelete, resources.GetString("btnDelete.ToolTip"))
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'FrmGCGroup
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.dgGCGroupLookup)
        Me.Controls.Add(Me.Panel2)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.Name = "FrmGCGroup"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgGCGroupLookup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
