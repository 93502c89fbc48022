<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLanguageSelector
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnSelectLangauge As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ComboBoxAvailableLanguages As System.Windows.Forms.ComboBox
    Friend WithEvents chkbox_stopAsking As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanguageSelector))
        Me.btnSelectLangauge = New System.Windows.Forms.Button
        Me.ComboBoxAvailableLanguages = New System.Windows.Forms.ComboBox
        Me.chkbox_stopAsking = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'btnSelectLangauge
        '
        Me.btnSelectLangauge.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnSelectLangauge, "btnSelectLangauge")
        Me.btnSelectLangauge.Name = "btnSelectLangauge"
        Me.btnSelectLangauge.UseVisualStyleBackColor = True
        '
        'ComboBoxAvailableLanguages
        '
        resources.ApplyResources(Me.ComboBoxAvailableLanguages, "ComboBoxAvailableLanguages")
        Me.ComboBoxAvailableLanguages.FormattingEnabled = True
        Me.ComboBoxAvailableLanguages.Items.AddRange(New Object() {resources.GetString("ComboBoxAvailableLanguages.Items"), resources.GetString("ComboBoxAvailableLanguages.Items1"), resources.GetString("ComboBoxAvailableLanguages.Items2"), resources.GetString("ComboBoxAvailableLanguages.Items3"), resources.GetString("ComboBoxAvailableLanguages.Items4")})
        Me.ComboBoxAvailableLanguages.Name = "ComboBoxAvailableLanguages"
        '
        'chkbox_stopAsking
        '
        resources.ApplyResources(Me.chkbox_stopAsking, "chkbox_stopAsking")
        Me.chkbox_stopAsking.Name = "chkbox_stopAsking"
        '
        'frmLanguageSelector
        '
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.btnSelectLangauge)
        Me.Controls.Add(Me.ComboBoxAvailableLanguages)
        Me.Controls.Add(Me.chkbox_stopAsking)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLanguageSelector"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
