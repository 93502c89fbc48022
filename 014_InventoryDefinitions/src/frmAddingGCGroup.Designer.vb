<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAddingGCGroup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ButtonWriteGroup = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ListBoxMatches = New System.Windows.Forms.ListBox
        Me.ButtonFindMatches = New System.Windows.Forms.Button
        Me.ButtonRemoveMatch = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.PanelClassifierSelector = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBoxGroupName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TimerThreadMonitor = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ButtonWriteGroup
        '
        Me.ButtonWriteGroup.Location = New System.Drawing.Point(128, 381)
        Me.ButtonWriteGroup.Name = "ButtonWriteGroup"
        Me.ButtonWriteGroup.Size = New System.Drawing.Size(85, 23)
        Me.ButtonWriteGroup.TabIndex = 0
        Me.ButtonWriteGroup.Text = "Write Group"
        Me.ButtonWriteGroup.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(219, 381)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ListBoxMatches
        '
        Me.ListBoxMatches.FormattingEnabled = True
        Me.ListBoxMatches.Location = New System.Drawing.Point(12, 193)
        Me.ListBoxMatches.Name = "ListBoxMatches"
        Me.ListBoxMatches.Size = New System.Drawing.Size(282, 121)
        Me.ListBoxMatches.TabIndex = 2
        '
        'ButtonFindMatches
        '
        Me.ButtonFindMatches.Location = New System.Drawing.Point(208, 164)
        Me.ButtonFindMatches.Name = "ButtonFindMatches"
        Me.ButtonFindMatches.Size = New System.Drawing.Size(85, 23)
        Me.ButtonFindMatches.TabIndex = 3
        Me.ButtonFindMatches.Text = "Find Matches"
        Me.ButtonFindMatches.UseVisualStyleBackColor = True
        '
        'ButtonRemoveMatch
        '
        Me.ButtonRemoveMatch.Location = New System.Drawing.Point(219, 320)
        Me.ButtonRemoveMatch.Name = "ButtonRemoveMatch"
        Me.ButtonRemoveMatch.Size = New System.Drawing.Size(75, 23)
        Me.ButtonRemoveMatch.TabIndex = 4
        Me.ButtonRemoveMatch.Text = "Remove"
        Me.ButtonRemoveMatch.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 381)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(110, 23)
        Me.ProgressBar1.TabIndex = 5
        '
        'PanelClassifierSelector
        '
        Me.PanelClassifierSelector.Location = New System.Drawing.Point(12, 12)
        Me.PanelClassifierSelector.Name = "PanelClassifierSelector"
        Me.PanelClassifierSelector.Size = New System.Drawing.Size(281, 146)
        Me.PanelClassifierSelector.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 177)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Matches"
        '
        'TextBoxGroupName
        '
        Me.TextBoxGroupName.Location = New System.Drawing.Point(53, 349)
        Me.TextBoxGroupName.Name = "TextBoxGroupName"
        Me.TextBoxGroupName.Size = New System.Drawing.Size(241, 20)
        Me.TextBoxGroupName.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 352)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Name"
        '
        'TimerThreadMonitor
        '
        Me.TimerThreadMonitor.Enabled = True
        '
        'FrmAddingGCGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(306, 410)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxGroupName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PanelClassifierSelector)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.ButtonRemoveMatch)
        Me.Controls.Add(Me.ButtonFindMatches)
        Me.Controls.Add(Me.ListBoxMatches)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonWriteGroup)
        Me.Name = "FrmAddingGCGroup"
        Me.Text = "Add a GC group"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonWriteGroup As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ListBoxMatches As System.Windows.Forms.ListBox
    Friend WithEvents ButtonFindMatches As System.Windows.Forms.Button
    Friend WithEvents ButtonRemoveMatch As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PanelClassifierSelector As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxGroupName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TimerThreadMonitor As System.Windows.Forms.Timer
End Class
