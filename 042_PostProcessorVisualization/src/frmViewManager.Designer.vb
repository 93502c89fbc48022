<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewManager
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlRRDB As System.Windows.Forms.Panel
    Friend WithEvents trvViews As System.Windows.Forms.TreeView
    Friend WithEvents pnlDraw As System.Windows.Forms.Panel
    Friend WithEvents chkCompareViews As System.Windows.Forms.CheckBox
    Friend WithEvents chkCompareRRDBs As System.Windows.Forms.CheckBox
    Friend WithEvents btnDraw As System.Windows.Forms.Button
    Friend WithEvents cmnViews As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDraw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenViews As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveViews As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRRDBs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlRRDB = New System.Windows.Forms.Panel
        Me.trvViews = New System.Windows.Forms.TreeView
        Me.pnlDraw = New System.Windows.Forms.Panel
        Me.chkCompareViews = New System.Windows.Forms.CheckBox
        Me.chkCompareRRDBs = New System.Windows.Forms.CheckBox
        Me.btnDraw = New System.Windows.Forms.Button
        Me.cmnViews = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem("Add View")
        Me.mnuNewFolder = New System.Windows.Forms.ToolStripMenuItem("New Folder")
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem("Edit")
        Me.mnuClone = New System.Windows.Forms.ToolStripMenuItem("Clone")
        Me.mnuRename = New System.Windows.Forms.ToolStripMenuItem("Rename")
        Me.mnuRemove = New System.Windows.Forms.ToolStripMenuItem("Delete")
        Me.mnuDraw = New System.Windows.Forms.ToolStripMenuItem("Draw")
        Me.mnuInfo = New System.Windows.Forms.ToolStripMenuItem("Description")
        Me.mnuOpenViews = New System.Windows.Forms.ToolStripMenuItem("Open Views...")
        Me.mnuSaveViews = New System.Windows.Forms.ToolStripMenuItem("Save Views...")
        Me.mnuRRDBs = New System.Windows.Forms.ToolStripMenuItem("Results Databases...")
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem("Close")
        Me.pnlDraw.SuspendLayout()
        Me.cmnViews.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlRRDB
        '
        Me.pnlRRDB.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlRRDB.Location = New System.Drawing.Point(0, 0)
        Me.pnlRRDB.Name = "pnlRRDB"
        Me.pnlRRDB.Size = New System.Drawing.Size(240, 28)
        '
        'trvViews
        '
        Me.trvViews.AllowDrop = True
        Me.trvViews.CheckBoxes = True
        Me.trvViews.ContextMenuStrip = Me.cmnViews
        Me.trvViews.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvViews.HideSelection = False
        Me.trvViews.Location = New System.Drawing.Point(0, 28)
        Me.trvViews.Name = "trvViews"
        Me.trvViews.PathSeparator = "\"
        Me.trvViews.Size = New System.Drawing.Size(240, 300)
        '
        'pnlDraw
        '
        Me.pnlDraw.Controls.Add(Me.chkCompareViews)
        Me.pnlDraw.Controls.Add(Me.chkCompareRRDBs)
        Me.pnlDraw.Controls.Add(Me.btnDraw)
        Me.pnlDraw.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlDraw.Location = New System.Drawing.Point(0, 328)
        Me.pnlDraw.Name = "pnlDraw"
        Me.pnlDraw.Size = New System.Drawing.Size(240, 72)
        '
        'chkCompareViews
        '
        Me.chkCompareViews.Location = New System.Drawing.Point(6, 4)
        Me.chkCompareViews.Name = "chkCompareViews"
        Me.chkCompareViews.Size = New System.Drawing.Size(228, 20)
        Me.chkCompareViews.Text = "Compare the checked views"
        '
        'chkCompareRRDBs
        '
        Me.chkCompareRRDBs.Location = New System.Drawing.Point(6, 24)
        Me.chkCompareRRDBs.Name = "chkCompareRRDBs"
        Me.chkCompareRRDBs.Size = New System.Drawing.Size(228, 20)
        Me.chkCompareRRDBs.Text = "Compare the results databases"
        '
        'btnDraw
        '
        Me.btnDraw.Location = New System.Drawing.Point(6, 46)
        Me.btnDraw.Name = "btnDraw"
        Me.btnDraw.Size = New System.Drawing.Size(75, 23)
        Me.btnDraw.Text = "Draw"
        '
        'cmnViews
        '
        Me.cmnViews.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAdd, Me.mnuNewFolder, Me.mnuEdit, Me.mnuClone, Me.mnuRename, Me.mnuRemove, Me.mnuDraw, Me.mnuInfo, Me.mnuOpenViews, Me.mnuSaveViews, Me.mnuRRDBs, Me.mnuClose})
        Me.cmnViews.Name = "cmnViews"
        '
        'frmViewManager
        '
        Me.Controls.Add(Me.trvViews)
        Me.Controls.Add(Me.pnlDraw)
        Me.Controls.Add(Me.pnlRRDB)
        Me.Name = "frmViewManager"
        Me.Size = New System.Drawing.Size(240, 400)
        Me.Text = "Results Explorer"
        Me.pnlDraw.ResumeLayout(False)
        Me.cmnViews.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
