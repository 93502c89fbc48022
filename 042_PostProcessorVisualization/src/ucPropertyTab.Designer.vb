<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucPropertyTab
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucPropertyTab))
        Me.grbDescription = New System.Windows.Forms.GroupBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.grbGraphProperties = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtGraphTitle = New System.Windows.Forms.TextBox()
        Me.txtXAxisTitle = New System.Windows.Forms.TextBox()
        Me.txtYAxisTitle = New System.Windows.Forms.TextBox()
        Me.lblGraphTitle = New System.Windows.Forms.Label()
        Me.lblXAxisValue = New System.Windows.Forms.Label()
        Me.txtXAxisValue = New System.Windows.Forms.TextBox()
        Me.lblXAxisTitle = New System.Windows.Forms.Label()
        Me.lblYAxisTitle = New System.Windows.Forms.Label()
        Me.cmbGraphType = New System.Windows.Forms.ComboBox()
        Me.grbAllProjects = New System.Windows.Forms.GroupBox()
        Me.rdiAllProjectsYes = New System.Windows.Forms.RadioButton()
        Me.rdiAllProjectsNo = New System.Windows.Forms.RadioButton()
        Me.lblAllProjects = New System.Windows.Forms.Label()
        Me.errorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.grbDescription.SuspendLayout()
        Me.grbGraphProperties.SuspendLayout()
        Me.grbAllProjects.SuspendLayout()
        CType(Me.errorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grbDescription
        '
        Me.grbDescription.Controls.Add(Me.txtDescription)
        resources.ApplyResources(Me.grbDescription, "grbDescription")
        Me.grbDescription.Name = "grbDescription"
        Me.grbDescription.TabStop = False
        '
        'txtDescription
        '
        resources.ApplyResources(Me.txtDescription, "txtDescription")
        Me.txtDescription.Name = "txtDescription"
        '
        'grbGraphProperties
        '
        Me.grbGraphProperties.Controls.Add(Me.Label1)
        Me.grbGraphProperties.Controls.Add(Me.txtGraphTitle)
        Me.grbGraphProperties.Controls.Add(Me.txtXAxisTitle)
        Me.grbGraphProperties.Controls.Add(Me.txtYAxisTitle)
        Me.grbGraphProperties.Controls.Add(Me.lblGraphTitle)
        Me.grbGraphProperties.Controls.Add(Me.lblXAxisValue)
        Me.grbGraphProperties.Controls.Add(Me.txtXAxisValue)
        Me.grbGraphProperties.Controls.Add(Me.lblXAxisTitle)
        Me.grbGraphProperties.Controls.Add(Me.lblYAxisTitle)
        Me.grbGraphProperties.Controls.Add(Me.cmbGraphType)
        resources.ApplyResources(Me.grbGraphProperties, "grbGraphProperties")
        Me.grbGraphProperties.Name = "grbGraphProperties"
        Me.grbGraphProperties.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtGraphTitle
        '
        resources.ApplyResources(Me.txtGraphTitle, "txtGraphTitle")
        Me.txtGraphTitle.Name = "txtGraphTitle"
        '
        'txtXAxisTitle
        '
        resources.ApplyResources(Me.txtXAxisTitle, "txtXAxisTitle")
        Me.txtXAxisTitle.Name = "txtXAxisTitle"
        '
        'txtYAxisTitle
        '
        resources.ApplyResources(Me.txtYAxisTitle, "txtYAxisTitle")
        Me.txtYAxisTitle.Name = "txtYAxisTitle"
        '
        'lblGraphTitle
        '
        resources.ApplyResources(Me.lblGraphTitle, "lblGraphTitle")
        Me.lblGraphTitle.Name = "lblGraphTitle"
        '
        'lblXAxisValue
        '
        resources.ApplyResources(Me.lblXAxisValue, "lblXAxisValue")
        Me.lblXAxisValue.Name = "lblXAxisValue"
        '
        'txtXAxisValue
        '
        resources.ApplyResources(Me.txtXAxisValue, "txtXAxisValue")
        Me.txtXAxisValue.Name = "txtXAxisValue"
        '
        'lblXAxisTitle
        '
        resources.ApplyResources(Me.lblXAxisTitle, "lblXAxisTitle")
        Me.lblXAxisTitle.Name = "lblXAxisTitle"
        '
        'lblYAxisTitle
        '
        resources.ApplyResources(Me.lblYAxisTitle, "lblYAxisTitle")
        Me.lblYAxisTitle.Name = "lblYAxisTitle"
        '
        'cmbGraphType
        '
        resources.ApplyResources(Me.cmbGraphType, "cmbGraphType")
        Me.cmbGraphType.Name = "cmbGraphType"
        '
        'grbAllProjects
        '
        Me.grbAllProjects.Controls.Add(Me.rdiAllProjectsYes)
        Me.grbAllProjects.Controls.Add(Me.rdiAllProjectsNo)
        Me.grbAllProjects.Controls.Add(Me.lblAllProjects)
        resources.ApplyResources(Me.grbAllProjects, "grbAllProjects")
        Me.grbAllProjects.Name = "grbAllProjects"
        Me.grbAllProjects.TabStop = False
        '
        'rdiAllProjectsYes
        '
        Me.rdiAllProjectsYes.Checked = True
        resources.ApplyResources(Me.rdiAllProjectsYes, "rdiAllProjectsYes")
        Me.rdiAllProjectsYes.Name = "rdiAllProjectsYes"
        Me.rdiAllProjectsYes.TabStop = True
        '
        'rdiAllProjectsNo
        '
        resources.ApplyResources(Me.rdiAllProjectsNo, "rdiAllProjectsNo")
        Me.rdiAllProjectsNo.Name = "rdiAllProjectsNo"
        '
        'lblAllProjects
        '
        resources.ApplyResources(Me.lblAllProjects, "lblAllProjects")
        Me.lblAllProjects.Name = "lblAllProjects"
        '
        'errorProvider
        '
        Me.errorProvider.ContainerControl = Me
        resources.ApplyResources(Me.errorProvider, "errorProvider")
        '
        'ucPropertyTab
        '
        Me.Controls.Add(Me.grbAllProjects)
        Me.Controls.Add(Me.grbDescription)
        Me.Controls.Add(Me.grbGraphProperties)
        Me.Name = "ucPropertyTab"
        resources.ApplyResources(Me, "$this")
        Me.grbDescription.ResumeLayout(False)
        Me.grbDescription.PerformLayout()
        Me.grbGraphProperties.ResumeLayout(False)
        Me.grbGraphProperties.PerformLayout()
        Me.grbAllProjects.ResumeLayout(False)
        CType(Me.errorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblGraphTitle As System.Windows.Forms.Label
    Friend WithEvents txtGraphTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblYAxisTitle As System.Windows.Forms.Label
    Friend WithEvents lblXAxisTitle As System.Windows.Forms.Label
    Friend WithEvents lblXAxisValue As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtYAxisTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtXAxisTitle As System.Windows.Forms.TextBox
    Friend WithEvents grbGraphProperties As System.Windows.Forms.GroupBox
    Friend WithEvents grbDescription As System.Windows.Forms.GroupBox
    Friend WithEvents txtXAxisValue As System.Windows.Forms.TextBox
    Friend WithEvents cmbGraphType As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdiAllProjectsNo As System.Windows.Forms.RadioButton
    Friend WithEvents rdiAllProjectsYes As System.Windows.Forms.RadioButton
    Friend WithEvents lblAllProjects As System.Windows.Forms.Label
    Friend WithEvents grbAllProjects As System.Windows.Forms.GroupBox
    Friend WithEvents errorProvider As System.Windows.Forms.ErrorProvider

End Class
