<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAddingInventoryGroup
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
        Me.TextBoxGroupName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.ListBoxMatches = New System.Windows.Forms.ListBox
        Me.TextBoxAgeGreaterThan = New System.Windows.Forms.TextBox
        Me.ButtonUpdateMatches = New System.Windows.Forms.Button
        Me.ButtonRemoveMatch = New System.Windows.Forms.Button
        Me.GroupBoxMatchingCriteria = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.CheckBoxSelectLandClasses = New System.Windows.Forms.CheckBox
        Me.ListBoxLandClass = New System.Windows.Forms.ListBox
        Me.GroupBoxClassifierValues = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RadioButtonAreaRange = New System.Windows.Forms.RadioButton
        Me.RadioButtonAreaAny = New System.Windows.Forms.RadioButton
        Me.TextBoxAreaGreaterThan = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBoxAreaLessThan = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioButtonAnyAge = New System.Windows.Forms.RadioButton
        Me.RadioButtonAgeSingle = New System.Windows.Forms.RadioButton
        Me.TextBoxAgeEqualTo = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.RadioButtonAgeRange = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBoxAgeLessThan = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.TimerThreadMonitor = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBoxInventoryGroup = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBoxMatchingCriteria.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBoxInventoryGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonWriteGroup
        '
        Me.ButtonWriteGroup.Location = New System.Drawing.Point(382, 614)
        Me.ButtonWriteGroup.Name = "ButtonWriteGroup"
        Me.ButtonWriteGroup.Size = New System.Drawing.Size(97, 23)
        Me.ButtonWriteGroup.TabIndex = 0
        Me.ButtonWriteGroup.Text = "Write Group"
        Me.ButtonWriteGroup.UseVisualStyleBackColor = True
        '
        'TextBoxGroupName
        '
        Me.TextBoxGroupName.Location = New System.Drawing.Point(86, 182)
        Me.TextBoxGroupName.Name = "TextBoxGroupName"
        Me.TextBoxGroupName.Size = New System.Drawing.Size(278, 20)
        Me.TextBoxGroupName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 185)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Group Name:"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 627)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(364, 10)
        Me.ProgressBar1.TabIndex = 5
        '
        'ListBoxMatches
        '
        Me.ListBoxMatches.FormattingEnabled = True
        Me.ListBoxMatches.Location = New System.Drawing.Point(8, 23)
        Me.ListBoxMatches.Name = "ListBoxMatches"
        Me.ListBoxMatches.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBoxMatches.Size = New System.Drawing.Size(531, 147)
        Me.ListBoxMatches.TabIndex = 6
        '
        'TextBoxAgeGreaterThan
        '
        Me.TextBoxAgeGreaterThan.Enabled = False
        Me.TextBoxAgeGreaterThan.Location = New System.Drawing.Point(168, 71)
        Me.TextBoxAgeGreaterThan.Name = "TextBoxAgeGreaterThan"
        Me.TextBoxAgeGreaterThan.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxAgeGreaterThan.TabIndex = 7
        '
        'ButtonUpdateMatches
        '
        Me.ButtonUpdateMatches.Location = New System.Drawing.Point(222, 349)
        Me.ButtonUpdateMatches.Name = "ButtonUpdateMatches"
        Me.ButtonUpdateMatches.Size = New System.Drawing.Size(104, 23)
        Me.ButtonUpdateMatches.TabIndex = 8
        Me.ButtonUpdateMatches.Text = "Update matches"
        Me.ButtonUpdateMatches.UseVisualStyleBackColor = True
        '
        'ButtonRemoveMatch
        '
        Me.ButtonRemoveMatch.Location = New System.Drawing.Point(439, 180)
        Me.ButtonRemoveMatch.Name = "ButtonRemoveMatch"
        Me.ButtonRemoveMatch.Size = New System.Drawing.Size(104, 23)
        Me.ButtonRemoveMatch.TabIndex = 9
        Me.ButtonRemoveMatch.Text = "Remove"
        Me.ButtonRemoveMatch.UseVisualStyleBackColor = True
        '
        'GroupBoxMatchingCriteria
        '
        Me.GroupBoxMatchingCriteria.Controls.Add(Me.GroupBox5)
        Me.GroupBoxMatchingCriteria.Controls.Add(Me.GroupBoxClassifierValues)
        Me.GroupBoxMatchingCriteria.Controls.Add(Me.GroupBox3)
        Me.GroupBoxMatchingCriteria.Controls.Add(Me.ButtonUpdateMatches)
        Me.GroupBoxMatchingCriteria.Controls.Add(Me.GroupBox2)
        Me.GroupBoxMatchingCriteria.Location = New System.Drawing.Point(12, 12)
        Me.GroupBoxMatchingCriteria.Name = "GroupBoxMatchingCriteria"
        Me.GroupBoxMatchingCriteria.Size = New System.Drawing.Size(549, 381)
        Me.GroupBoxMatchingCriteria.TabIndex = 10
        Me.GroupBoxMatchingCriteria.TabStop = False
        Me.GroupBoxMatchingCriteria.Text = "Partitioning values"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckBoxSelectLandClasses)
        Me.GroupBox5.Controls.Add(Me.ListBoxLandClass)
        Me.GroupBox5.Location = New System.Drawing.Point(10, 151)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(236, 192)
        Me.GroupBox5.TabIndex = 15
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Land Class"
        '
        'CheckBoxSelectLandClasses
        '
        Me.CheckBoxSelectLandClasses.AutoSize = True
        Me.CheckBoxSelectLandClasses.Location = New System.Drawing.Point(6, 19)
        Me.CheckBoxSelectLandClasses.Name = "CheckBoxSelectLandClasses"
        Me.CheckBoxSelectLandClasses.Size = New System.Drawing.Size(114, 17)
        Me.CheckBoxSelectLandClasses.TabIndex = 0
        Me.CheckBoxSelectLandClasses.Text = "Select landclasses"
        Me.CheckBoxSelectLandClasses.UseVisualStyleBackColor = True
        '
        'ListBoxLandClass
        '
        Me.ListBoxLandClass.Enabled = False
        Me.ListBoxLandClass.FormattingEnabled = True
        Me.ListBoxLandClass.HorizontalScrollbar = True
        Me.ListBoxLandClass.Location = New System.Drawing.Point(6, 45)
        Me.ListBoxLandClass.Name = "ListBoxLandClass"
        Me.ListBoxLandClass.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBoxLandClass.Size = New System.Drawing.Size(222, 134)
        Me.ListBoxLandClass.TabIndex = 0
        '
        'GroupBoxClassifierValues
        '
        Me.GroupBoxClassifierValues.Location = New System.Drawing.Point(252, 151)
        Me.GroupBoxClassifierValues.Name = "GroupBoxClassifierValues"
        Me.GroupBoxClassifierValues.Size = New System.Drawing.Size(291, 192)
        Me.GroupBoxClassifierValues.TabIndex = 14
        Me.GroupBoxClassifierValues.TabStop = False
        Me.GroupBoxClassifierValues.Text = "Classifier Values"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButtonAreaRange)
        Me.GroupBox3.Controls.Add(Me.RadioButtonAreaAny)
        Me.GroupBox3.Controls.Add(Me.TextBoxAreaGreaterThan)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.TextBoxAreaLessThan)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Location = New System.Drawing.Point(271, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(272, 126)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Area"
        '
        'RadioButtonAreaRange
        '
        Me.RadioButtonAreaRange.AutoSize = True
        Me.RadioButtonAreaRange.Location = New System.Drawing.Point(18, 56)
        Me.RadioButtonAreaRange.Name = "RadioButtonAreaRange"
        Me.RadioButtonAreaRange.Size = New System.Drawing.Size(57, 17)
        Me.RadioButtonAreaRange.TabIndex = 17
        Me.RadioButtonAreaRange.Text = "Range"
        Me.RadioButtonAreaRange.UseVisualStyleBackColor = True
        '
        'RadioButtonAreaAny
        '
        Me.RadioButtonAreaAny.AutoSize = True
        Me.RadioButtonAreaAny.Checked = True
        Me.RadioButtonAreaAny.Location = New System.Drawing.Point(18, 22)
        Me.RadioButtonAreaAny.Name = "RadioButtonAreaAny"
        Me.RadioButtonAreaAny.Size = New System.Drawing.Size(43, 17)
        Me.RadioButtonAreaAny.TabIndex = 16
        Me.RadioButtonAreaAny.TabStop = True
        Me.RadioButtonAreaAny.Text = "Any"
        Me.RadioButtonAreaAny.UseVisualStyleBackColor = True
        '
        'TextBoxAreaGreaterThan
        '
        Me.TextBoxAreaGreaterThan.Enabled = False
        Me.TextBoxAreaGreaterThan.Location = New System.Drawing.Point(172, 55)
        Me.TextBoxAreaGreaterThan.Name = "TextBoxAreaGreaterThan"
        Me.TextBoxAreaGreaterThan.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxAreaGreaterThan.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(109, 85)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(57, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Less Than"
        '
        'TextBoxAreaLessThan
        '
        Me.TextBoxAreaLessThan.Enabled = False
        Me.TextBoxAreaLessThan.Location = New System.Drawing.Point(172, 81)
        Me.TextBoxAreaLessThan.Name = "TextBoxAreaLessThan"
        Me.TextBoxAreaLessThan.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxAreaLessThan.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(96, 59)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Greater Than"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButtonAnyAge)
        Me.GroupBox2.Controls.Add(Me.RadioButtonAgeSingle)
        Me.GroupBox2.Controls.Add(Me.TextBoxAgeEqualTo)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.RadioButtonAgeRange)
        Me.GroupBox2.Controls.Add(Me.TextBoxAgeGreaterThan)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TextBoxAgeLessThan)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 19)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(255, 126)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Age"
        '
        'RadioButtonAnyAge
        '
        Me.RadioButtonAnyAge.AutoSize = True
        Me.RadioButtonAnyAge.Checked = True
        Me.RadioButtonAnyAge.Location = New System.Drawing.Point(20, 19)
        Me.RadioButtonAnyAge.Name = "RadioButtonAnyAge"
        Me.RadioButtonAnyAge.Size = New System.Drawing.Size(43, 17)
        Me.RadioButtonAnyAge.TabIndex = 17
        Me.RadioButtonAnyAge.TabStop = True
        Me.RadioButtonAnyAge.Text = "Any"
        Me.RadioButtonAnyAge.UseVisualStyleBackColor = True
        '
        'RadioButtonAgeSingle
        '
        Me.RadioButtonAgeSingle.AutoSize = True
        Me.RadioButtonAgeSingle.Location = New System.Drawing.Point(20, 45)
        Me.RadioButtonAgeSingle.Name = "RadioButtonAgeSingle"
        Me.RadioButtonAgeSingle.Size = New System.Drawing.Size(54, 17)
        Me.RadioButtonAgeSingle.TabIndex = 15
        Me.RadioButtonAgeSingle.Text = "Single"
        Me.RadioButtonAgeSingle.UseVisualStyleBackColor = True
        '
        'TextBoxAgeEqualTo
        '
        Me.TextBoxAgeEqualTo.Location = New System.Drawing.Point(168, 44)
        Me.TextBoxAgeEqualTo.Name = "TextBoxAgeEqualTo"
        Me.TextBoxAgeEqualTo.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxAgeEqualTo.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(112, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Equal To"
        '
        'RadioButtonAgeRange
        '
        Me.RadioButtonAgeRange.AutoSize = True
        Me.RadioButtonAgeRange.Location = New System.Drawing.Point(20, 71)
        Me.RadioButtonAgeRange.Name = "RadioButtonAgeRange"
        Me.RadioButtonAgeRange.Size = New System.Drawing.Size(57, 17)
        Me.RadioButtonAgeRange.TabIndex = 12
        Me.RadioButtonAgeRange.Text = "Range"
        Me.RadioButtonAgeRange.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(105, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Less Than"
        '
        'TextBoxAgeLessThan
        '
        Me.TextBoxAgeLessThan.Enabled = False
        Me.TextBoxAgeLessThan.Location = New System.Drawing.Point(168, 97)
        Me.TextBoxAgeLessThan.Name = "TextBoxAgeLessThan"
        Me.TextBoxAgeLessThan.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxAgeLessThan.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(92, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Greater Than"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(485, 614)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(76, 23)
        Me.ButtonCancel.TabIndex = 12
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'TimerThreadMonitor
        '
        Me.TimerThreadMonitor.Enabled = True
        '
        'GroupBoxInventoryGroup
        '
        Me.GroupBoxInventoryGroup.Controls.Add(Me.ListBoxMatches)
        Me.GroupBoxInventoryGroup.Controls.Add(Me.ButtonRemoveMatch)
        Me.GroupBoxInventoryGroup.Controls.Add(Me.TextBoxGroupName)
        Me.GroupBoxInventoryGroup.Controls.Add(Me.Label1)
        Me.GroupBoxInventoryGroup.Location = New System.Drawing.Point(12, 399)
        Me.GroupBoxInventoryGroup.Name = "GroupBoxInventoryGroup"
        Me.GroupBoxInventoryGroup.Size = New System.Drawing.Size(549, 209)
        Me.GroupBoxInventoryGroup.TabIndex = 13
        Me.GroupBoxInventoryGroup.TabStop = False
        Me.GroupBoxInventoryGroup.Text = "Inventory Records to Group"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 611)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Label2"
        '
        'FrmAddingInventoryGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(573, 647)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBoxInventoryGroup)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.GroupBoxMatchingCriteria)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.ButtonWriteGroup)
        Me.Name = "FrmAddingInventoryGroup"
        Me.Text = "Add an inventory group"
        Me.GroupBoxMatchingCriteria.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBoxInventoryGroup.ResumeLayout(False)
        Me.GroupBoxInventoryGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonWriteGroup As System.Windows.Forms.Button
    Friend WithEvents TextBoxGroupName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ListBoxMatches As System.Windows.Forms.ListBox
    Friend WithEvents TextBoxAgeGreaterThan As System.Windows.Forms.TextBox
    Friend WithEvents ButtonUpdateMatches As System.Windows.Forms.Button
    Friend WithEvents ButtonRemoveMatch As System.Windows.Forms.Button
    Friend WithEvents GroupBoxMatchingCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAgeLessThan As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonAgeRange As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAgeSingle As System.Windows.Forms.RadioButton
    Friend WithEvents TextBoxAgeEqualTo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxAreaGreaterThan As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAreaLessThan As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxClassifierValues As System.Windows.Forms.GroupBox
    Friend WithEvents ListBoxLandClass As System.Windows.Forms.ListBox
    Friend WithEvents RadioButtonAreaRange As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAreaAny As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonAnyAge As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents CheckBoxSelectLandClasses As System.Windows.Forms.CheckBox
    Friend WithEvents TimerThreadMonitor As System.Windows.Forms.Timer
    Friend WithEvents GroupBoxInventoryGroup As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
