<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLanguageSelectorFromMenu
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxAvailableLanguages As System.Windows.Forms.ComboBox
    Friend WithEvents btnSelectLanguage As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanguageSelectorFromMenu))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnSelectLanguage = New System.Windows.Forms.Button
        Me.ComboBoxAvailableLanguages = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = Nothing
        Me.GroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackgroundImage = Nothing
        Me.GroupBox1.Controls.Add(Me.btnSelectLanguage)
        Me.GroupBox1.Controls.Add(Me.ComboBoxAvailableLanguages)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'btnSelectLanguage
        '
        Me.btnSelectLanguage.AccessibleDescription = Nothing
        Me.btnSelectLanguage.AccessibleName = Nothing
        resources.ApplyResources(Me.btnSelectLanguage, "btnSelectLanguage")
        Me.btnSelectLanguage.BackgroundImage = Nothing
        Me.btnSelectLanguage.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSelectLanguage.Font = Nothing
        Me.btnSelectLanguage.Name = "btnSelectLanguage"
        Me.btnSelectLanguage.UseVisualStyleBackColor = True
        '
        'ComboBoxAvailableLanguages
        '
        Me.ComboBoxAvailableLanguages.AccessibleDescription = Nothing
        Me.ComboBoxAvailableLanguages.AccessibleName = Nothing
        resources.ApplyResources(Me.ComboBoxAvailableLanguages, "ComboBoxAvailableLanguages")
        Me.ComboBoxAvailableLanguages.BackgroundImage = Nothing
        Me.ComboBoxAvailableLanguages.Font = Nothing
        Me.ComboBoxAvailableLanguages.FormattingEnabled = True
        Me.ComboBoxAvailableLanguages.Items.AddRange(New Object() {resources.GetString("ComboBoxAvailableLanguages.Items"), resources.GetString("ComboBoxAvailableLanguages.Items1"), resources.GetString("ComboBoxAvailableLanguages.Items2")})
        Me.ComboBoxAvailableLanguages.Name = "ComboBoxAvailableLanguages"
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.Name = "Label1"
        '
        'frmLanguageSelectorFromMenu
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = Nothing
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLanguageSelectorFromMenu"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
