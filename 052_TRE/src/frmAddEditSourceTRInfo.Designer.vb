<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEditSourceTRInfo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddEditSourceTRInfo))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.numSwMax = New System.Windows.Forms.NumericUpDown()
        Me.numHwMax = New System.Windows.Forms.NumericUpDown()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.numHwMin = New System.Windows.Forms.NumericUpDown()
        Me.numSwMin = New System.Windows.Forms.NumericUpDown()
        Me.pnlTransitionalForestTypeClassifiers = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.numSwMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numHwMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numHwMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numSwMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.txtDescription)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.pnlTransitionalForestTypeClassifiers)
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox1, resources.GetString("GroupBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox1, CType(resources.GetObject("GroupBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox1, resources.GetString("GroupBox1.HelpString"))
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'txtDescription
        '
        resources.ApplyResources(Me.txtDescription, "txtDescription")
        Me.HelpProvider1.SetHelpKeyword(Me.txtDescription, resources.GetString("txtDescription.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtDescription, CType(resources.GetObject("txtDescription.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtDescription, resources.GetString("txtDescription.HelpString"))
        Me.txtDescription.Name = "txtDescription"
        Me.HelpProvider1.SetShowHelp(Me.txtDescription, CType(resources.GetObject("txtDescription.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.txtDescription, resources.GetString("txtDescription.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.HelpProvider1.SetHelpKeyword(Me.Label2, resources.GetString("Label2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label2, CType(resources.GetObject("Label2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label2, resources.GetString("Label2.HelpString"))
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.numSwMax)
        Me.GroupBox2.Controls.Add(Me.numHwMax)
        Me.GroupBox2.Controls.Add(Me.Label35)
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.Label33)
        Me.GroupBox2.Controls.Add(Me.numHwMin)
        Me.GroupBox2.Controls.Add(Me.numSwMin)
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox2, resources.GetString("GroupBox2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox2, CType(resources.GetObject("GroupBox2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox2, resources.GetString("GroupBox2.HelpString"))
        Me.GroupBox2.Name = "GroupBox2"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox2, CType(resources.GetObject("GroupBox2.ShowHelp"), Boolean))
        Me.GroupBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox2, resources.GetString("GroupBox2.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, resources.GetString("Label1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label1, resources.GetString("Label1.HelpString"))
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'numSwMax
        '
        resources.ApplyResources(Me.numSwMax, "numSwMax")
        Me.HelpProvider1.SetHelpKeyword(Me.numSwMax, resources.GetString("numSwMax.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.numSwMax, CType(resources.GetObject("numSwMax.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.numSwMax, resources.GetString("numSwMax.HelpString"))
        Me.numSwMax.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numSwMax.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numSwMax.Name = "numSwMax"
        Me.HelpProvider1.SetShowHelp(Me.numSwMax, CType(resources.GetObject("numSwMax.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.numSwMax, resources.GetString("numSwMax.ToolTip"))
        '
        'numHwMax
        '
        resources.ApplyResources(Me.numHwMax, "numHwMax")
        Me.HelpProvider1.SetHelpKeyword(Me.numHwMax, resources.GetString("numHwMax.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.numHwMax, CType(resources.GetObject("numHwMax.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.numHwMax, resources.GetString("numHwMax.HelpString"))
        Me.numHwMax.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numHwMax.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numHwMax.Name = "numHwMax"
        Me.HelpProvider1.SetShowHelp(Me.numHwMax, CType(resources.GetObject("numHwMax.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.numHwMax, resources.GetString("numHwMax.ToolTip"))
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.HelpProvider1.SetHelpKeyword(Me.Label35, resources.GetString("Label35.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label35, CType(resources.GetObject("Label35.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label35, resources.GetString("Label35.HelpString"))
        Me.Label35.Name = "Label35"
        Me.HelpProvider1.SetShowHelp(Me.Label35, CType(resources.GetObject("Label35.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.Label35, resources.GetString("Label35.ToolTip"))
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.HelpProvider1.SetHelpKeyword(Me.Label34, resources.GetString("Label34.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label34, CType(resources.GetObject("Label34.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label34, resources.GetString("Label34.HelpString"))
        Me.Label34.Name = "Label34"
        Me.HelpProvider1.SetShowHelp(Me.Label34, CType(resources.GetObject("Label34.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.Label34, resources.GetString("Label34.ToolTip"))
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.HelpProvider1.SetHelpKeyword(Me.Label33, resources.GetString("Label33.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label33, CType(resources.GetObject("Label33.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label33, resources.GetString("Label33.HelpString"))
        Me.Label33.Name = "Label33"
        Me.HelpProvider1.SetShowHelp(Me.Label33, CType(resources.GetObject("Label33.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.Label33, resources.GetString("Label33.ToolTip"))
        '
        'numHwMin
        '
        resources.ApplyResources(Me.numHwMin, "numHwMin")
        Me.HelpProvider1.SetHelpKeyword(Me.numHwMin, resources.GetString("numHwMin.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.numHwMin, CType(resources.GetObject("numHwMin.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.numHwMin, resources.GetString("numHwMin.HelpString"))
        Me.numHwMin.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numHwMin.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numHwMin.Name = "numHwMin"
        Me.HelpProvider1.SetShowHelp(Me.numHwMin, CType(resources.GetObject("numHwMin.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.numHwMin, resources.GetString("numHwMin.ToolTip"))
        '
        'numSwMin
        '
        resources.ApplyResources(Me.numSwMin, "numSwMin")
        Me.HelpProvider1.SetHelpKeyword(Me.numSwMin, resources.GetString("numSwMin.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.numSwMin, CType(resources.GetObject("numSwMin.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.numSwMin, resources.GetString("numSwMin.HelpString"))
        Me.numSwMin.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numSwMin.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.numSwMin.Name = "numSwMin"
        Me.HelpProvider1.SetShowHelp(Me.numSwMin, CType(resources.GetObject("numSwMin.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.numSwMin, resources.GetString("numSwMin.ToolTip"))
        '
        'pnlTransitionalForestTypeClassifiers
        '
        resources.ApplyResources(Me.pnlTransitionalForestTypeClassifiers, "pnlTransitionalForestTypeClassifiers")
        Me.pnlTransitionalForestTypeClassifiers.BackColor = System.Drawing.SystemColors.Desktop
        Me.HelpProvider1.SetHelpKeyword(Me.pnlTransitionalForestTypeClassifiers, resources.GetString("pnlTransitionalForestTypeClassifiers.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.pnlTransitionalForestTypeClassifiers, CType(resources.GetObject("pnlTransitionalForestTypeClassifiers.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.pnlTransitionalForestTypeClassifiers, resources.GetString("pnlTransitionalForestTypeClassifiers.HelpString"))
        Me.pnlTransitionalForestTypeClassifiers.Name = "pnlTransitionalForestTypeClassifiers"
        Me.HelpProvider1.SetShowHelp(Me.pnlTransitionalForestTypeClassifiers, CType(resources.GetObject("pnlTransitionalForestTypeClassifiers.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.pnlTransitionalForestTypeClassifiers, resources.GetString("pnlTransitionalForestTypeClassifiers.ToolTip"))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.btnCancel, resources.GetString("btnCancel.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCancel, CType(resources.GetObject("btnCancel.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCancel, resources.GetString("btnCancel.HelpString"))
        Me.btnCancel.Name = "btnCancel"
        Me.HelpProvider1.SetShowHelp(Me.btnCancel, CType(resources.GetObject("btnCancel.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.HelpProvider1.SetHelpKeyword(Me.btnAdd, resources.GetString("btnAdd.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAdd, CType(resources.GetObject("btnAdd.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAdd, resources.GetString("btnAdd.HelpString"))
        Me.btnAdd.Name = "btnAdd"
        Me.HelpProvider1.SetShowHelp(Me.btnAdd, CType(resources.GetObject("btnAdd.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnAdd, resources.GetString("btnAdd.ToolTip"))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmAddEditSourceTRInfo
        '
        Me.AcceptButton = Me.btnAdd
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddEditSourceTRInfo"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.numSwMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numHwMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numHwMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numSwMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlTransitionalForestTypeClassifiers As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents numSwMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents numHwMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents numHwMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents numSwMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
