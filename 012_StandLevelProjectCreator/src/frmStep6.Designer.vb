<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStep6
	Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents lstGrowthCurves As System.Windows.Forms.ListBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents gbGCSpecies As System.Windows.Forms.GroupBox
	Friend WithEvents btnViewGC As System.Windows.Forms.Button
	Friend WithEvents cbSpecies As System.Windows.Forms.ComboBox
	Friend WithEvents btnAddGCSpecies As System.Windows.Forms.Button
	Friend WithEvents lblAvailableComponents As System.Windows.Forms.Label
	Friend WithEvents lblGCSpecies As System.Windows.Forms.Label
	Friend WithEvents lstSpeciesTypes As System.Windows.Forms.ListBox
	Friend WithEvents btnSaveGC As System.Windows.Forms.Button
	Friend WithEvents dgAgeVolume As System.Windows.Forms.DataGrid
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents menuCopyPaste As System.Windows.Forms.ContextMenu
    Friend WithEvents menuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents menuPaste As System.Windows.Forms.MenuItem
    Friend WithEvents tips As System.Windows.Forms.ToolTip
    Friend WithEvents btnBackStep6 As System.Windows.Forms.Button
	Friend WithEvents btnNextStep6 As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStep6))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnNextStep6 = New System.Windows.Forms.Button
        Me.lstGrowthCurves = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.gbGCSpecies = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnViewGC = New System.Windows.Forms.Button
        Me.cbSpecies = New System.Windows.Forms.ComboBox
        Me.btnAddGCSpecies = New System.Windows.Forms.Button
        Me.lblAvailableComponents = New System.Windows.Forms.Label
        Me.lblGCSpecies = New System.Windows.Forms.Label
        Me.lstSpeciesTypes = New System.Windows.Forms.ListBox
        Me.btnSaveGC = New System.Windows.Forms.Button
        Me.dgAgeVolume = New System.Windows.Forms.DataGrid
        Me.menuCopyPaste = New System.Windows.Forms.ContextMenu
        Me.menuCopy = New System.Windows.Forms.MenuItem
        Me.menuPaste = New System.Windows.Forms.MenuItem
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnBackStep6 = New System.Windows.Forms.Button
        Me.gbGCSpecies.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgAgeVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.tips.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        '
        'btnNextStep6
        '
        resources.ApplyResources(Me.btnNextStep6, "btnNextStep6")
        Me.btnNextStep6.Name = "btnNextStep6"
        Me.tips.SetToolTip(Me.btnNextStep6, resources.GetString("btnNextStep6.ToolTip"))
        '
        'lstGrowthCurves
        '
        resources.ApplyResources(Me.lstGrowthCurves, "lstGrowthCurves")
        Me.lstGrowthCurves.Name = "lstGrowthCurves"
        Me.tips.SetToolTip(Me.lstGrowthCurves, resources.GetString("lstGrowthCurves.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.tips.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'gbGCSpecies
        '
        resources.ApplyResources(Me.gbGCSpecies, "gbGCSpecies")
        Me.gbGCSpecies.Controls.Add(Me.PictureBox1)
        Me.gbGCSpecies.Controls.Add(Me.btnViewGC)
        Me.gbGCSpecies.Controls.Add(Me.cbSpecies)
        Me.gbGCSpecies.Controls.Add(Me.btnAddGCSpecies)
        Me.gbGCSpecies.Controls.Add(Me.lblAvailableComponents)
        Me.gbGCSpecies.Controls.Add(Me.lblGCSpecies)
        Me.gbGCSpecies.Controls.Add(Me.lstSpeciesTypes)
        Me.gbGCSpecies.Controls.Add(Me.btnSaveGC)
        Me.gbGCSpecies.Controls.Add(Me.dgAgeVolume)
        Me.gbGCSpecies.Name = "gbGCSpecies"
        Me.gbGCSpecies.TabStop = False
        Me.tips.SetToolTip(Me.gbGCSpecies, resources.GetString("gbGCSpecies.ToolTip"))
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        Me.tips.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
        '
        'btnViewGC
        '
        resources.ApplyResources(Me.btnViewGC, "btnViewGC")
        Me.btnViewGC.Name = "btnViewGC"
        Me.tips.SetToolTip(Me.btnViewGC, resources.GetString("btnViewGC.ToolTip"))
        '
        'cbSpecies
        '
        resources.ApplyResources(Me.cbSpecies, "cbSpecies")
        Me.cbSpecies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSpecies.Name = "cbSpecies"
        Me.tips.SetToolTip(Me.cbSpecies, resources.GetString("cbSpecies.ToolTip"))
        '
        'btnAddGCSpecies
        '
        resources.ApplyResources(Me.btnAddGCSpecies, "btnAddGCSpecies")
        Me.btnAddGCSpecies.Name = "btnAddGCSpecies"
        Me.tips.SetToolTip(Me.btnAddGCSpecies, resources.GetString("btnAddGCSpecies.ToolTip"))
        '
        'lblAvailableComponents
        '
        resources.ApplyResources(Me.lblAvailableComponents, "lblAvailableComponents")
        Me.lblAvailableComponents.Name = "lblAvailableComponents"
        Me.tips.SetToolTip(Me.lblAvailableComponents, resources.GetString("lblAvailableComponents.ToolTip"))
        '
        'lblGCSpecies
        '
        resources.ApplyResources(Me.lblGCSpecies, "lblGCSpecies")
        Me.lblGCSpecies.Name = "lblGCSpecies"
        Me.tips.SetToolTip(Me.lblGCSpecies, resources.GetString("lblGCSpecies.ToolTip"))
        '
        'lstSpeciesTypes
        '
        resources.ApplyResources(Me.lstSpeciesTypes, "lstSpeciesTypes")
        Me.lstSpeciesTypes.Name = "lstSpeciesTypes"
        Me.tips.SetToolTip(Me.lstSpeciesTypes, resources.GetString("lstSpeciesTypes.ToolTip"))
        '
        'btnSaveGC
        '
        resources.ApplyResources(Me.btnSaveGC, "btnSaveGC")
        Me.btnSaveGC.Name = "btnSaveGC"
        Me.tips.SetToolTip(Me.btnSaveGC, resources.GetString("btnSaveGC.ToolTip"))
        '
        'dgAgeVolume
        '
        resources.ApplyResources(Me.dgAgeVolume, "dgAgeVolume")
        Me.dgAgeVolume.CaptionVisible = False
        Me.dgAgeVolume.ContextMenu = Me.menuCopyPaste
        Me.dgAgeVolume.DataMember = ""
        Me.dgAgeVolume.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgAgeVolume.Name = "dgAgeVolume"
        Me.tips.SetToolTip(Me.dgAgeVolume, resources.GetString("dgAgeVolume.ToolTip"))
        '
        'menuCopyPaste
        '
        Me.menuCopyPaste.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuCopy, Me.menuPaste})
        resources.ApplyResources(Me.menuCopyPaste, "menuCopyPaste")
        '
        'menuCopy
        '
        resources.ApplyResources(Me.menuCopy, "menuCopy")
        Me.menuCopy.Index = 0
        '
        'menuPaste
        '
        resources.ApplyResources(Me.menuPaste, "menuPaste")
        Me.menuPaste.Index = 1
        '
        'btnBackStep6
        '
        resources.ApplyResources(Me.btnBackStep6, "btnBackStep6")
        Me.btnBackStep6.Name = "btnBackStep6"
        Me.tips.SetToolTip(Me.btnBackStep6, resources.GetString("btnBackStep6.ToolTip"))
        '
        'frmStep6
        '
        Me.AcceptButton = Me.btnSaveGC
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnBackStep6)
        Me.Controls.Add(Me.lstGrowthCurves)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gbGCSpecies)
        Me.Controls.Add(Me.btnNextStep6)
        Me.Controls.Add(Me.btnCancel)
        Me.MaximizeBox = False
        Me.Name = "frmStep6"
        Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.gbGCSpecies.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgAgeVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
