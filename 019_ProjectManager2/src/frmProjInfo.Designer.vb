Option Strict Off
Option Explicit On
Partial Class frmProjInfo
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
#Region "Windows Form Designer generated code "
    Private WithEvents SandBarManager1 As TD.SandBar.SandBarManager
    Private WithEvents leftSandBarDock As TD.SandBar.ToolBarContainer
    Private WithEvents rightSandBarDock As TD.SandBar.ToolBarContainer
    Private WithEvents bottomSandBarDock As TD.SandBar.ToolBarContainer
    Friend WithEvents imlContextMenuIcons As System.Windows.Forms.ImageList
    Friend WithEvents ttRightClick As System.Windows.Forms.ToolTip
	Friend WithEvents txtInputDBPathnName As System.Windows.Forms.TextBox
	Friend WithEvents lblInputDBPathnName As System.Windows.Forms.Label
	Friend WithEvents grbProjInfo As System.Windows.Forms.GroupBox
	Friend WithEvents lblStandInitName As System.Windows.Forms.Label
	Friend WithEvents txtStandInit As System.Windows.Forms.TextBox
	Friend WithEvents lblCBMRunName As System.Windows.Forms.Label
	Friend WithEvents txtCBMRun As System.Windows.Forms.TextBox
	Friend WithEvents cmbSimNames As System.Windows.Forms.ComboBox
	Friend WithEvents grbSim As System.Windows.Forms.GroupBox
	Friend WithEvents lblSimName As System.Windows.Forms.Label
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents lstRRDB As System.Windows.Forms.ListBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents lblDisconnectedProject As System.Windows.Forms.Label
	Friend WithEvents pnlHowToConnectProject As System.Windows.Forms.Panel
	Friend WithEvents pnlProjInfo As System.Windows.Forms.Panel
	Friend WithEvents btnDone As System.Windows.Forms.Button
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjInfo))
		Me.SandBarManager1 = New TD.SandBar.SandBarManager(Me.components)
		Me.bottomSandBarDock = New TD.SandBar.ToolBarContainer()
		Me.leftSandBarDock = New TD.SandBar.ToolBarContainer()
		Me.rightSandBarDock = New TD.SandBar.ToolBarContainer()
		Me.imlContextMenuIcons = New System.Windows.Forms.ImageList(Me.components)
		Me.lstRRDB = New System.Windows.Forms.ListBox()
		Me.ttRightClick = New System.Windows.Forms.ToolTip(Me.components)
		Me.txtInputDBPathnName = New System.Windows.Forms.TextBox()
		Me.lblInputDBPathnName = New System.Windows.Forms.Label()
		Me.lblStandInitName = New System.Windows.Forms.Label()
		Me.txtStandInit = New System.Windows.Forms.TextBox()
		Me.lblCBMRunName = New System.Windows.Forms.Label()
		Me.txtCBMRun = New System.Windows.Forms.TextBox()
		Me.grbProjInfo = New System.Windows.Forms.GroupBox()
		Me.pnlProjInfo = New System.Windows.Forms.Panel()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.cmbSimNames = New System.Windows.Forms.ComboBox()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.grbSim = New System.Windows.Forms.GroupBox()
		Me.lblSimName = New System.Windows.Forms.Label()
		Me.pnlHowToConnectProject = New System.Windows.Forms.Panel()
		Me.lblDisconnectedProject = New System.Windows.Forms.Label()
		Me.btnDone = New System.Windows.Forms.Button()
		Me.grbProjInfo.SuspendLayout()
		Me.pnlProjInfo.SuspendLayout()
		Me.pnlHowToConnectProject.SuspendLayout()
		Me.SuspendLayout()
		'
		'SandBarManager1
		'
		Me.SandBarManager1.OwnerForm = Me
		'
		'bottomSandBarDock
		'
		resources.ApplyResources(Me.bottomSandBarDock, "bottomSandBarDock")
		Me.bottomSandBarDock.Guid = New System.Guid("48a2b568-2d33-407c-8b43-30e2b8d0c00c")
		Me.bottomSandBarDock.Manager = Me.SandBarManager1
		Me.bottomSandBarDock.Name = "bottomSandBarDock"
		Me.ttRightClick.SetToolTip(Me.bottomSandBarDock, resources.GetString("bottomSandBarDock.ToolTip"))
		'
		'leftSandBarDock
		'
		resources.ApplyResources(Me.leftSandBarDock, "leftSandBarDock")
		Me.leftSandBarDock.Guid = New System.Guid("81db597d-058f-45f9-a6a9-54fd059a8e08")
		Me.leftSandBarDock.Manager = Me.SandBarManager1
		Me.leftSandBarDock.Name = "leftSandBarDock"
		Me.ttRightClick.SetToolTip(Me.leftSandBarDock, resources.GetString("leftSandBarDock.ToolTip"))
		'
		'rightSandBarDock
		'
		resources.ApplyResources(Me.rightSandBarDock, "rightSandBarDock")
		Me.rightSandBarDock.Guid = New System.Guid("3d85f731-7638-46c9-8997-a818947d3989")
		Me.rightSandBarDock.Manager = Me.SandBarManager1
		Me.rightSandBarDock.Name = "rightSandBarDock"
		Me.ttRightClick.SetToolTip(Me.rightSandBarDock, resources.GetString("rightSandBarDock.ToolTip"))
		'
		'imlContextMenuIcons
		'
		Me.imlContextMenuIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		resources.ApplyResources(Me.imlContextMenuIcons, "imlContextMenuIcons")
		Me.imlContextMenuIcons.TransparentColor = System.Drawing.Color.Transparent
		'
		'lstRRDB
		'
		resources.ApplyResources(Me.lstRRDB, "lstRRDB")
		Me.lstRRDB.BackColor = System.Drawing.SystemColors.Control
		Me.lstRRDB.MultiColumn = True
		Me.lstRRDB.Name = "lstRRDB"
		Me.lstRRDB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
		Me.ttRightClick.SetToolTip(Me.lstRRDB, resources.GetString("lstRRDB.ToolTip"))
		'
		'txtInputDBPathnName
		'
		resources.ApplyResources(Me.txtInputDBPathnName, "txtInputDBPathnName")
		Me.txtInputDBPathnName.Name = "txtInputDBPathnName"
		Me.txtInputDBPathnName.ReadOnly = True
		Me.ttRightClick.SetToolTip(Me.txtInputDBPathnName, resources.GetString("txtInputDBPathnName.ToolTip"))
		'
		'lblInputDBPathnName
		'
		resources.ApplyResources(Me.lblInputDBPathnName, "lblInputDBPathnName")
		Me.lblInputDBPathnName.Name = "lblInputDBPathnName"
		Me.ttRightClick.SetToolTip(Me.lblInputDBPathnName, resources.GetString("lblInputDBPathnName.ToolTip"))
		'
		'lblStandInitName
		'
		resources.ApplyResources(Me.lblStandInitName, "lblStandInitName")
		Me.lblStandInitName.Name = "lblStandInitName"
		Me.ttRightClick.SetToolTip(Me.lblStandInitName, resources.GetString("lblStandInitName.ToolTip"))
		'
		'txtStandInit
		'
		resources.ApplyResources(Me.txtStandInit, "txtStandInit")
		Me.txtStandInit.Name = "txtStandInit"
		Me.txtStandInit.ReadOnly = True
		Me.ttRightClick.SetToolTip(Me.txtStandInit, resources.GetString("txtStandInit.ToolTip"))
		'
		'lblCBMRunName
		'
		resources.ApplyResources(Me.lblCBMRunName, "lblCBMRunName")
		Me.lblCBMRunName.Name = "lblCBMRunName"
		Me.ttRightClick.SetToolTip(Me.lblCBMRunName, resources.GetString("lblCBMRunName.ToolTip"))
		'
		'txtCBMRun
		'
		resources.ApplyResources(Me.txtCBMRun, "txtCBMRun")
		Me.txtCBMRun.Name = "txtCBMRun"
		Me.txtCBMRun.ReadOnly = True
		Me.ttRightClick.SetToolTip(Me.txtCBMRun, resources.GetString("txtCBMRun.ToolTip"))
		'
		'grbProjInfo
		'
		resources.ApplyResources(Me.grbProjInfo, "grbProjInfo")
		Me.grbProjInfo.Controls.Add(Me.pnlProjInfo)
		Me.grbProjInfo.Controls.Add(Me.pnlHowToConnectProject)
		Me.grbProjInfo.Name = "grbProjInfo"
		Me.grbProjInfo.TabStop = False
		Me.ttRightClick.SetToolTip(Me.grbProjInfo, resources.GetString("grbProjInfo.ToolTip"))
		'
		'pnlProjInfo
		'
		resources.ApplyResources(Me.pnlProjInfo, "pnlProjInfo")
		Me.pnlProjInfo.Controls.Add(Me.lstRRDB)
		Me.pnlProjInfo.Controls.Add(Me.Label1)
		Me.pnlProjInfo.Controls.Add(Me.cmbSimNames)
		Me.pnlProjInfo.Controls.Add(Me.txtCBMRun)
		Me.pnlProjInfo.Controls.Add(Me.GroupBox2)
		Me.pnlProjInfo.Controls.Add(Me.grbSim)
		Me.pnlProjInfo.Controls.Add(Me.txtInputDBPathnName)
		Me.pnlProjInfo.Controls.Add(Me.txtStandInit)
		Me.pnlProjInfo.Controls.Add(Me.lblCBMRunName)
		Me.pnlProjInfo.Controls.Add(Me.lblSimName)
		Me.pnlProjInfo.Controls.Add(Me.lblInputDBPathnName)
		Me.pnlProjInfo.Controls.Add(Me.lblStandInitName)
		Me.pnlProjInfo.Name = "pnlProjInfo"
		Me.ttRightClick.SetToolTip(Me.pnlProjInfo, resources.GetString("pnlProjInfo.ToolTip"))
		'
		'Label1
		'
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.Name = "Label1"
		Me.ttRightClick.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
		'
		'cmbSimNames
		'
		resources.ApplyResources(Me.cmbSimNames, "cmbSimNames")
		Me.cmbSimNames.Name = "cmbSimNames"
		Me.ttRightClick.SetToolTip(Me.cmbSimNames, resources.GetString("cmbSimNames.ToolTip"))
		'
		'GroupBox2
		'
		resources.ApplyResources(Me.GroupBox2, "GroupBox2")
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.TabStop = False
		Me.ttRightClick.SetToolTip(Me.GroupBox2, resources.GetString("GroupBox2.ToolTip"))
		'
		'grbSim
		'
		resources.ApplyResources(Me.grbSim, "grbSim")
		Me.grbSim.Name = "grbSim"
		Me.grbSim.TabStop = False
		Me.ttRightClick.SetToolTip(Me.grbSim, resources.GetString("grbSim.ToolTip"))
		'
		'lblSimName
		'
		resources.ApplyResources(Me.lblSimName, "lblSimName")
		Me.lblSimName.Name = "lblSimName"
		Me.ttRightClick.SetToolTip(Me.lblSimName, resources.GetString("lblSimName.ToolTip"))
		'
		'pnlHowToConnectProject
		'
		resources.ApplyResources(Me.pnlHowToConnectProject, "pnlHowToConnectProject")
		Me.pnlHowToConnectProject.Controls.Add(Me.lblDisconnectedProject)
		Me.pnlHowToConnectProject.Name = "pnlHowToConnectProject"
		Me.ttRightClick.SetToolTip(Me.pnlHowToConnectProject, resources.GetString("pnlHowToConnectProject.ToolTip"))
		'
		'lblDisconnectedProject
		'
		resources.ApplyResources(Me.lblDisconnectedProject, "lblDisconnectedProject")
		Me.lblDisconnectedProject.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblDisconnectedProject.ForeColor = System.Drawing.Color.Red
		Me.lblDisconnectedProject.Name = "lblDisconnectedProject"
		Me.ttRightClick.SetToolTip(Me.lblDisconnectedProject, resources.GetString("lblDisconnectedProject.ToolTip"))
		'
		'btnDone
		'
		resources.ApplyResources(Me.btnDone, "btnDone")
		Me.btnDone.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnDone.Name = "btnDone"
		Me.ttRightClick.SetToolTip(Me.btnDone, resources.GetString("btnDone.ToolTip"))
		'
		'frmProjInfo
		'
		Me.AcceptButton = Me.btnDone
		resources.ApplyResources(Me, "$this")
		Me.CancelButton = Me.btnDone
		Me.Controls.Add(Me.grbProjInfo)
		Me.Controls.Add(Me.leftSandBarDock)
		Me.Controls.Add(Me.rightSandBarDock)
		Me.Controls.Add(Me.bottomSandBarDock)
		Me.Controls.Add(Me.btnDone)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmProjInfo"
		Me.ttRightClick.SetToolTip(Me, resources.GetString("$this.ToolTip"))
		Me.grbProjInfo.ResumeLayout(False)
		Me.pnlProjInfo.ResumeLayout(False)
		Me.pnlProjInfo.PerformLayout()
		Me.pnlHowToConnectProject.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
