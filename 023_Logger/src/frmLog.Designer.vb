Partial Class frmLog
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        Log.LogForm = Nothing
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents ImageList As System.Windows.Forms.ImageList
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLog))
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.SplitPanel = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtDetails = New System.Windows.Forms.TextBox()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.lvLog = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.btnSaveAs = New System.Windows.Forms.Button()
        Me.chkEnabled = New System.Windows.Forms.CheckBox()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.chkScroll = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.SplitPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "")
        Me.ImageList.Images.SetKeyName(1, "")
        Me.ImageList.Images.SetKeyName(2, "")
        Me.ImageList.Images.SetKeyName(3, "")
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.FileName = "doc1"
        resources.ApplyResources(Me.SaveFileDialog, "SaveFileDialog")
        '
        'SplitPanel
        '
        Me.SplitPanel.AccessibleDescription = Nothing
        Me.SplitPanel.AccessibleName = Nothing
        resources.ApplyResources(Me.SplitPanel, "SplitPanel")
        Me.SplitPanel.BackgroundImage = Nothing
        Me.SplitPanel.Controls.Add(Me.Splitter1)
        Me.SplitPanel.Controls.Add(Me.BottomPanel)
        Me.SplitPanel.Controls.Add(Me.TopPanel)
        Me.SplitPanel.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.SplitPanel, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.SplitPanel, CType(resources.GetObject("SplitPanel.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SplitPanel, Nothing)
        Me.SplitPanel.Name = "SplitPanel"
        Me.HelpProvider1.SetShowHelp(Me.SplitPanel, CType(resources.GetObject("SplitPanel.ShowHelp"), Boolean))
        '
        'Splitter1
        '
        Me.Splitter1.AccessibleDescription = Nothing
        Me.Splitter1.AccessibleName = Nothing
        resources.ApplyResources(Me.Splitter1, "Splitter1")
        Me.Splitter1.BackgroundImage = Nothing
        Me.Splitter1.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.Splitter1, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.Splitter1, CType(resources.GetObject("Splitter1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Splitter1, Nothing)
        Me.Splitter1.Name = "Splitter1"
        Me.HelpProvider1.SetShowHelp(Me.Splitter1, CType(resources.GetObject("Splitter1.ShowHelp"), Boolean))
        Me.Splitter1.TabStop = False
        '
        'BottomPanel
        '
        Me.BottomPanel.AccessibleDescription = Nothing
        Me.BottomPanel.AccessibleName = Nothing
        resources.ApplyResources(Me.BottomPanel, "BottomPanel")
        Me.BottomPanel.BackgroundImage = Nothing
        Me.BottomPanel.Controls.Add(Me.GroupBox1)
        Me.BottomPanel.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.BottomPanel, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.BottomPanel, CType(resources.GetObject("BottomPanel.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.BottomPanel, Nothing)
        Me.BottomPanel.Name = "BottomPanel"
        Me.HelpProvider1.SetShowHelp(Me.BottomPanel, CType(resources.GetObject("BottomPanel.ShowHelp"), Boolean))
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = Nothing
        Me.GroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackgroundImage = Nothing
        Me.GroupBox1.Controls.Add(Me.txtDetails)
        Me.GroupBox1.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox1, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox1, CType(resources.GetObject("GroupBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox1, Nothing)
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        '
        'txtDetails
        '
        Me.txtDetails.AccessibleDescription = Nothing
        Me.txtDetails.AccessibleName = Nothing
        resources.ApplyResources(Me.txtDetails, "txtDetails")
        Me.txtDetails.BackgroundImage = Nothing
        Me.txtDetails.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.txtDetails, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.txtDetails, CType(resources.GetObject("txtDetails.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtDetails, Nothing)
        Me.txtDetails.Name = "txtDetails"
        Me.HelpProvider1.SetShowHelp(Me.txtDetails, CType(resources.GetObject("txtDetails.ShowHelp"), Boolean))
        '
        'TopPanel
        '
        Me.TopPanel.AccessibleDescription = Nothing
        Me.TopPanel.AccessibleName = Nothing
        resources.ApplyResources(Me.TopPanel, "TopPanel")
        Me.TopPanel.BackgroundImage = Nothing
        Me.TopPanel.Controls.Add(Me.lvLog)
        Me.TopPanel.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.TopPanel, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.TopPanel, CType(resources.GetObject("TopPanel.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TopPanel, Nothing)
        Me.TopPanel.Name = "TopPanel"
        Me.HelpProvider1.SetShowHelp(Me.TopPanel, CType(resources.GetObject("TopPanel.ShowHelp"), Boolean))
        '
        'lvLog
        '
        Me.lvLog.AccessibleDescription = Nothing
        Me.lvLog.AccessibleName = Nothing
        resources.ApplyResources(Me.lvLog, "lvLog")
        Me.lvLog.BackgroundImage = Nothing
        Me.lvLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvLog.Font = Nothing
        Me.lvLog.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.HelpProvider1.SetHelpKeyword(Me.lvLog, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lvLog, CType(resources.GetObject("lvLog.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lvLog, Nothing)
        Me.lvLog.Name = "lvLog"
        Me.HelpProvider1.SetShowHelp(Me.lvLog, CType(resources.GetObject("lvLog.ShowHelp"), Boolean))
        Me.lvLog.SmallImageList = Me.ImageList
        Me.lvLog.UseCompatibleStateImageBehavior = False
        Me.lvLog.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'btnSaveAs
        '
        Me.btnSaveAs.AccessibleDescription = Nothing
        Me.btnSaveAs.AccessibleName = Nothing
        resources.ApplyResources(Me.btnSaveAs, "btnSaveAs")
        Me.btnSaveAs.BackgroundImage = Nothing
        Me.btnSaveAs.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.btnSaveAs, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.btnSaveAs, CType(resources.GetObject("btnSaveAs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSaveAs, Nothing)
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.HelpProvider1.SetShowHelp(Me.btnSaveAs, CType(resources.GetObject("btnSaveAs.ShowHelp"), Boolean))
        '
        'chkEnabled
        '
        Me.chkEnabled.AccessibleDescription = Nothing
        Me.chkEnabled.AccessibleName = Nothing
        resources.ApplyResources(Me.chkEnabled, "chkEnabled")
        Me.chkEnabled.BackgroundImage = Nothing
        Me.chkEnabled.Checked = True
        Me.chkEnabled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnabled.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.chkEnabled, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.chkEnabled, CType(resources.GetObject("chkEnabled.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkEnabled, Nothing)
        Me.chkEnabled.Name = "chkEnabled"
        Me.HelpProvider1.SetShowHelp(Me.chkEnabled, CType(resources.GetObject("chkEnabled.ShowHelp"), Boolean))
        '
        'ClearButton
        '
        Me.ClearButton.AccessibleDescription = Nothing
        Me.ClearButton.AccessibleName = Nothing
        resources.ApplyResources(Me.ClearButton, "ClearButton")
        Me.ClearButton.BackgroundImage = Nothing
        Me.ClearButton.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.ClearButton, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.ClearButton, CType(resources.GetObject("ClearButton.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ClearButton, Nothing)
        Me.ClearButton.Name = "ClearButton"
        Me.HelpProvider1.SetShowHelp(Me.ClearButton, CType(resources.GetObject("ClearButton.ShowHelp"), Boolean))
        '
        'chkScroll
        '
        Me.chkScroll.AccessibleDescription = Nothing
        Me.chkScroll.AccessibleName = Nothing
        resources.ApplyResources(Me.chkScroll, "chkScroll")
        Me.chkScroll.BackgroundImage = Nothing
        Me.chkScroll.Checked = True
        Me.chkScroll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkScroll.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.chkScroll, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.chkScroll, CType(resources.GetObject("chkScroll.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkScroll, Nothing)
        Me.chkScroll.Name = "chkScroll"
        Me.HelpProvider1.SetShowHelp(Me.chkScroll, CType(resources.GetObject("chkScroll.ShowHelp"), Boolean))
        '
        'Panel1
        '
        Me.Panel1.AccessibleDescription = Nothing
        Me.Panel1.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackgroundImage = Nothing
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.chkScroll)
        Me.Panel1.Controls.Add(Me.btnSaveAs)
        Me.Panel1.Controls.Add(Me.ClearButton)
        Me.Panel1.Controls.Add(Me.chkEnabled)
        Me.Panel1.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.Panel1, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.Panel1, CType(resources.GetObject("Panel1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Panel1, Nothing)
        Me.Panel1.Name = "Panel1"
        Me.HelpProvider1.SetShowHelp(Me.Panel1, CType(resources.GetObject("Panel1.ShowHelp"), Boolean))
        '
        'Button2
        '
        Me.Button2.AccessibleDescription = Nothing
        Me.Button2.AccessibleName = Nothing
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.BackgroundImage = Nothing
        Me.Button2.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.Button2, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.Button2, CType(resources.GetObject("Button2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Button2, Nothing)
        Me.Button2.Name = "Button2"
        Me.HelpProvider1.SetShowHelp(Me.Button2, CType(resources.GetObject("Button2.ShowHelp"), Boolean))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmLog
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.SplitPanel)
        Me.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, Nothing)
        Me.Icon = Nothing
        Me.Name = "frmLog"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SplitPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitPanel As System.Windows.Forms.Panel
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents lvLog As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDetails As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveAs As System.Windows.Forms.Button
    Friend WithEvents chkEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents chkScroll As System.Windows.Forms.CheckBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
