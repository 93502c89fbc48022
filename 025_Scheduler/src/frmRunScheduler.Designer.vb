Partial Public Class frmRunScheduler
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chosenSimulationListBox As System.Windows.Forms.ListBox
    Friend WithEvents runButton As System.Windows.Forms.Button
    Friend WithEvents availableSimulationListBox As System.Windows.Forms.ListBox
    Friend WithEvents addButton As System.Windows.Forms.Button
    Friend WithEvents removeButton As System.Windows.Forms.Button
    Friend WithEvents upButton As System.Windows.Forms.Button
    Friend WithEvents downButton As System.Windows.Forms.Button
    Friend WithEvents closeButton As System.Windows.Forms.Button
    Friend WithEvents cbmRunTab As System.Windows.Forms.TabPage
    Friend WithEvents simulationTab As System.Windows.Forms.TabPage
    Friend WithEvents standInitTab As System.Windows.Forms.TabPage
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Public WithEvents SimulationControl1 As SimulationControl
    Public WithEvents StandInitializationControl1 As StandInitializationControl
    Public WithEvents CbmRunControl1 As CbmRunControl
    Friend WithEvents lblAvailableSimulations As System.Windows.Forms.Label
    Friend WithEvents lblChosenSimulations As System.Windows.Forms.Label
    Public WithEvents simulationTabControl As System.Windows.Forms.TabControl
    Friend WithEvents reloadButton As System.Windows.Forms.Button
    Friend WithEvents resetStatusButton As System.Windows.Forms.Button
    Friend WithEvents ShowLogsButton As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents resetChosenStatusButton As System.Windows.Forms.Button
    Friend WithEvents displayUnqueuedSimulationsCheckbox As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRunScheduler))
        Me.simulationTabControl = New System.Windows.Forms.TabControl
        Me.simulationTab = New System.Windows.Forms.TabPage
        Me.SimulationControl1 = New Scheduler.SimulationControl
        Me.standInitTab = New System.Windows.Forms.TabPage
        Me.StandInitializationControl1 = New Scheduler.StandInitializationControl
        Me.cbmRunTab = New System.Windows.Forms.TabPage
        Me.CbmRunControl1 = New Scheduler.CbmRunControl
        Me.closeButton = New System.Windows.Forms.Button
        Me.chosenSimulationListBox = New System.Windows.Forms.ListBox
        Me.lblChosenSimulations = New System.Windows.Forms.Label
        Me.runButton = New System.Windows.Forms.Button
        Me.lblAvailableSimulations = New System.Windows.Forms.Label
        Me.availableSimulationListBox = New System.Windows.Forms.ListBox
        Me.addButton = New System.Windows.Forms.Button
        Me.removeButton = New System.Windows.Forms.Button
        Me.upButton = New System.Windows.Forms.Button
        Me.downButton = New System.Windows.Forms.Button
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.reloadButton = New System.Windows.Forms.Button
        Me.resetStatusButton = New System.Windows.Forms.Button
        Me.ShowLogsButton = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.resetChosenStatusButton = New System.Windows.Forms.Button
        Me.displayUnqueuedSimulationsCheckbox = New System.Windows.Forms.CheckBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.simulationTabControl.SuspendLayout()
        Me.simulationTab.SuspendLayout()
        Me.standInitTab.SuspendLayout()
        Me.cbmRunTab.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'simulationTabControl
        '
        resources.ApplyResources(Me.simulationTabControl, "simulationTabControl")
        Me.simulationTabControl.Controls.Add(Me.simulationTab)
        Me.simulationTabControl.Controls.Add(Me.standInitTab)
        Me.simulationTabControl.Controls.Add(Me.cbmRunTab)
        Me.HelpProvider1.SetHelpKeyword(Me.simulationTabControl, resources.GetString("simulationTabControl.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.simulationTabControl, CType(resources.GetObject("simulationTabControl.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.simulationTabControl, resources.GetString("simulationTabControl.HelpString"))
        Me.simulationTabControl.Name = "simulationTabControl"
        Me.simulationTabControl.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.simulationTabControl, CType(resources.GetObject("simulationTabControl.ShowHelp"), Boolean))
        '
        'simulationTab
        '
        resources.ApplyResources(Me.simulationTab, "simulationTab")
        Me.simulationTab.Controls.Add(Me.SimulationControl1)
        Me.HelpProvider1.SetHelpKeyword(Me.simulationTab, resources.GetString("simulationTab.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.simulationTab, CType(resources.GetObject("simulationTab.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.simulationTab, resources.GetString("simulationTab.HelpString"))
        Me.simulationTab.Name = "simulationTab"
        Me.HelpProvider1.SetShowHelp(Me.simulationTab, CType(resources.GetObject("simulationTab.ShowHelp"), Boolean))
        '
        'SimulationControl1
        '
        resources.ApplyResources(Me.SimulationControl1, "SimulationControl1")
        Me.HelpProvider1.SetHelpKeyword(Me.SimulationControl1, resources.GetString("SimulationControl1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SimulationControl1, CType(resources.GetObject("SimulationControl1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SimulationControl1, resources.GetString("SimulationControl1.HelpString"))
        Me.SimulationControl1.Name = "SimulationControl1"
        Me.SimulationControl1.SchedulerId = 1
        Me.HelpProvider1.SetShowHelp(Me.SimulationControl1, CType(resources.GetObject("SimulationControl1.ShowHelp"), Boolean))
        '
        'standInitTab
        '
        resources.ApplyResources(Me.standInitTab, "standInitTab")
        Me.standInitTab.Controls.Add(Me.StandInitializationControl1)
        Me.HelpProvider1.SetHelpKeyword(Me.standInitTab, resources.GetString("standInitTab.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.standInitTab, CType(resources.GetObject("standInitTab.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.standInitTab, resources.GetString("standInitTab.HelpString"))
        Me.standInitTab.Name = "standInitTab"
        Me.HelpProvider1.SetShowHelp(Me.standInitTab, CType(resources.GetObject("standInitTab.ShowHelp"), Boolean))
        '
        'StandInitializationControl1
        '
        resources.ApplyResources(Me.StandInitializationControl1, "StandInitializationControl1")
        Me.HelpProvider1.SetHelpKeyword(Me.StandInitializationControl1, resources.GetString("StandInitializationControl1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.StandInitializationControl1, CType(resources.GetObject("StandInitializationControl1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.StandInitializationControl1, resources.GetString("StandInitializationControl1.HelpString"))
        Me.StandInitializationControl1.Name = "StandInitializationControl1"
        Me.StandInitializationControl1.SchedulerId = 1
        Me.HelpProvider1.SetShowHelp(Me.StandInitializationControl1, CType(resources.GetObject("StandInitializationControl1.ShowHelp"), Boolean))
        '
        'cbmRunTab
        '
        resources.ApplyResources(Me.cbmRunTab, "cbmRunTab")
        Me.cbmRunTab.Controls.Add(Me.CbmRunControl1)
        Me.HelpProvider1.SetHelpKeyword(Me.cbmRunTab, resources.GetString("cbmRunTab.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbmRunTab, CType(resources.GetObject("cbmRunTab.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbmRunTab, resources.GetString("cbmRunTab.HelpString"))
        Me.cbmRunTab.Name = "cbmRunTab"
        Me.HelpProvider1.SetShowHelp(Me.cbmRunTab, CType(resources.GetObject("cbmRunTab.ShowHelp"), Boolean))
        '
        'CbmRunControl1
        '
        resources.ApplyResources(Me.CbmRunControl1, "CbmRunControl1")
        Me.HelpProvider1.SetHelpKeyword(Me.CbmRunControl1, resources.GetString("CbmRunControl1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CbmRunControl1, CType(resources.GetObject("CbmRunControl1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CbmRunControl1, resources.GetString("CbmRunControl1.HelpString"))
        Me.CbmRunControl1.Name = "CbmRunControl1"
        Me.CbmRunControl1.SchedulerId = 1
        Me.HelpProvider1.SetShowHelp(Me.CbmRunControl1, CType(resources.GetObject("CbmRunControl1.ShowHelp"), Boolean))
        '
        'closeButton
        '
        resources.ApplyResources(Me.closeButton, "closeButton")
        Me.closeButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.HelpProvider1.SetHelpKeyword(Me.closeButton, resources.GetString("closeButton.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.closeButton, CType(resources.GetObject("closeButton.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.closeButton, resources.GetString("closeButton.HelpString"))
        Me.closeButton.Name = "closeButton"
        Me.HelpProvider1.SetShowHelp(Me.closeButton, CType(resources.GetObject("closeButton.ShowHelp"), Boolean))
        '
        'chosenSimulationListBox
        '
        resources.ApplyResources(Me.chosenSimulationListBox, "chosenSimulationListBox")
        Me.HelpProvider1.SetHelpKeyword(Me.chosenSimulationListBox, resources.GetString("chosenSimulationListBox.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chosenSimulationListBox, CType(resources.GetObject("chosenSimulationListBox.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chosenSimulationListBox, resources.GetString("chosenSimulationListBox.HelpString"))
        Me.chosenSimulationListBox.Name = "chosenSimulationListBox"
        Me.chosenSimulationListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.HelpProvider1.SetShowHelp(Me.chosenSimulationListBox, CType(resources.GetObject("chosenSimulationListBox.ShowHelp"), Boolean))
        '
        'lblChosenSimulations
        '
        resources.ApplyResources(Me.lblChosenSimulations, "lblChosenSimulations")
        Me.HelpProvider1.SetHelpKeyword(Me.lblChosenSimulations, resources.GetString("lblChosenSimulations.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblChosenSimulations, CType(resources.GetObject("lblChosenSimulations.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblChosenSimulations, resources.GetString("lblChosenSimulations.HelpString"))
        Me.lblChosenSimulations.Name = "lblChosenSimulations"
        Me.HelpProvider1.SetShowHelp(Me.lblChosenSimulations, CType(resources.GetObject("lblChosenSimulations.ShowHelp"), Boolean))
        '
        'runButton
        '
        resources.ApplyResources(Me.runButton, "runButton")
        Me.HelpProvider1.SetHelpKeyword(Me.runButton, resources.GetString("runButton.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.runButton, CType(resources.GetObject("runButton.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.runButton, resources.GetString("runButton.HelpString"))
        Me.runButton.Name = "runButton"
        Me.HelpProvider1.SetShowHelp(Me.runButton, CType(resources.GetObject("runButton.ShowHelp"), Boolean))
        '
        'lblAvailableSimulations
        '
        resources.ApplyResources(Me.lblAvailableSimulations, "lblAvailableSimulations")
        Me.HelpProvider1.SetHelpKeyword(Me.lblAvailableSimulations, resources.GetString("lblAvailableSimulations.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblAvailableSimulations, CType(resources.GetObject("lblAvailableSimulations.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblAvailableSimulations, resources.GetString("lblAvailableSimulations.HelpString"))
        Me.lblAvailableSimulations.Name = "lblAvailableSimulations"
        Me.HelpProvider1.SetShowHelp(Me.lblAvailableSimulations, CType(resources.GetObject("lblAvailableSimulations.ShowHelp"), Boolean))
        '
        'availableSimulationListBox
        '
        resources.ApplyResources(Me.availableSimulationListBox, "availableSimulationListBox")
        Me.HelpProvider1.SetHelpKeyword(Me.availableSimulationListBox, resources.GetString("availableSimulationListBox.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.availableSimulationListBox, CType(resources.GetObject("availableSimulationListBox.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.availableSimulationListBox, resources.GetString("availableSimulationListBox.HelpString"))
        Me.availableSimulationListBox.Name = "availableSimulationListBox"
        Me.availableSimulationListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.HelpProvider1.SetShowHelp(Me.availableSimulationListBox, CType(resources.GetObject("availableSimulationListBox.ShowHelp"), Boolean))
        '
        'addButton
        '
        resources.ApplyResources(Me.addButton, "addButton")
        Me.HelpProvider1.SetHelpKeyword(Me.addButton, resources.GetString("addButton.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.addButton, CType(resources.GetObject("addButton.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.addButton, resources.GetString("addButton.HelpString"))
        Me.addButton.Name = "addButton"
        Me.HelpProvider1.SetShowHelp(Me.addButton, CType(resources.GetObject("addButton.ShowHelp"), Boolean))
        '
        'removeButton
        '
        resources.ApplyResources(Me.removeButton, "removeButton")
        Me.HelpProvider1.SetHelpKeyword(Me.removeButton, resources.GetString("removeButton.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.removeButton, CType(resources.GetObject("removeButton.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.removeButton, resources.GetString("removeButton.HelpString"))
        Me.removeButton.Name = "removeButton"
        Me.HelpProvider1.SetShowHelp(Me.removeButton, CType(resources.GetObject("removeButton.ShowHelp"), Boolean))
        '
        'upButton
        '
        resources.ApplyResources(Me.upButton, "upButton")
        Me.HelpProvider1.SetHelpKeyword(Me.upButton, resources.GetString("upButton.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.upButton, CType(resources.GetObject("upButton.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.upButton, resources.GetString("upButton.HelpString"))
        Me.upButton.Name = "upButton"
        Me.HelpProvider1.SetShowHelp(Me.upButton, CType(resources.GetObject("upButton.ShowHelp"), Boolean))
        '
        'downButton
        '
        resources.ApplyResources(Me.downButton, "downButton")
        Me.HelpProvider1.SetHelpKeyword(Me.downButton, resources.GetString("downButton.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.downButton, CType(resources.GetObject("downButton.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.downButton, resources.GetString("downButton.HelpString"))
        Me.downButton.Name = "downButton"
        Me.HelpProvider1.SetShowHelp(Me.downButton, CType(resources.GetObject("downButton.ShowHelp"), Boolean))
        '
        'reloadButton
        '
        resources.ApplyResources(Me.reloadButton, "reloadButton")
        Me.HelpProvider1.SetHelpKeyword(Me.reloadButton, resources.GetString("reloadButton.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.reloadButton, CType(resources.GetObject("reloadButton.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.reloadButton, resources.GetString("reloadButton.HelpString"))
        Me.reloadButton.Name = "reloadButton"
        Me.HelpProvider1.SetShowHelp(Me.reloadButton, CType(resources.GetObject("reloadButton.ShowHelp"), Boolean))
        '
        'resetStatusButton
        '
        resources.ApplyResources(Me.resetStatusButton, "resetStatusButton")
        Me.HelpProvider1.SetHelpKeyword(Me.resetStatusButton, resources.GetString("resetStatusButton.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.resetStatusButton, CType(resources.GetObject("resetStatusButton.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.resetStatusButton, resources.GetString("resetStatusButton.HelpString"))
        Me.resetStatusButton.Name = "resetStatusButton"
        Me.HelpProvider1.SetShowHelp(Me.resetStatusButton, CType(resources.GetObject("resetStatusButton.ShowHelp"), Boolean))
        '
        'ShowLogsButton
        '
        resources.ApplyResources(Me.ShowLogsButton, "ShowLogsButton")
        Me.HelpProvider1.SetHelpKeyword(Me.ShowLogsButton, resources.GetString("ShowLogsButton.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ShowLogsButton, CType(resources.GetObject("ShowLogsButton.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ShowLogsButton, resources.GetString("ShowLogsButton.HelpString"))
        Me.ShowLogsButton.Name = "ShowLogsButton"
        Me.HelpProvider1.SetShowHelp(Me.ShowLogsButton, CType(resources.GetObject("ShowLogsButton.ShowHelp"), Boolean))
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.HelpProvider1.SetHelpKeyword(Me.PictureBox1, resources.GetString("PictureBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.PictureBox1, CType(resources.GetObject("PictureBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.PictureBox1, resources.GetString("PictureBox1.HelpString"))
        Me.PictureBox1.Name = "PictureBox1"
        Me.HelpProvider1.SetShowHelp(Me.PictureBox1, CType(resources.GetObject("PictureBox1.ShowHelp"), Boolean))
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.HelpProvider1.SetHelpKeyword(Me.PictureBox2, resources.GetString("PictureBox2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.PictureBox2, CType(resources.GetObject("PictureBox2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.PictureBox2, resources.GetString("PictureBox2.HelpString"))
        Me.PictureBox2.Name = "PictureBox2"
        Me.HelpProvider1.SetShowHelp(Me.PictureBox2, CType(resources.GetObject("PictureBox2.ShowHelp"), Boolean))
        Me.PictureBox2.TabStop = False
        '
        'resetChosenStatusButton
        '
        resources.ApplyResources(Me.resetChosenStatusButton, "resetChosenStatusButton")
        Me.HelpProvider1.SetHelpKeyword(Me.resetChosenStatusButton, resources.GetString("resetChosenStatusButton.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.resetChosenStatusButton, CType(resources.GetObject("resetChosenStatusButton.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.resetChosenStatusButton, resources.GetString("resetChosenStatusButton.HelpString"))
        Me.resetChosenStatusButton.Name = "resetChosenStatusButton"
        Me.HelpProvider1.SetShowHelp(Me.resetChosenStatusButton, CType(resources.GetObject("resetChosenStatusButton.ShowHelp"), Boolean))
        '
        'displayUnqueuedSimulationsCheckbox
        '
        resources.ApplyResources(Me.displayUnqueuedSimulationsCheckbox, "displayUnqueuedSimulationsCheckbox")
        Me.HelpProvider1.SetHelpKeyword(Me.displayUnqueuedSimulationsCheckbox, resources.GetString("displayUnqueuedSimulationsCheckbox.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.displayUnqueuedSimulationsCheckbox, CType(resources.GetObject("displayUnqueuedSimulationsCheckbox.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.displayUnqueuedSimulationsCheckbox, resources.GetString("displayUnqueuedSimulationsCheckbox.HelpString"))
        Me.displayUnqueuedSimulationsCheckbox.Name = "displayUnqueuedSimulationsCheckbox"
        Me.HelpProvider1.SetShowHelp(Me.displayUnqueuedSimulationsCheckbox, CType(resources.GetObject("displayUnqueuedSimulationsCheckbox.ShowHelp"), Boolean))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmRunScheduler
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.displayUnqueuedSimulationsCheckbox)
        Me.Controls.Add(Me.resetChosenStatusButton)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.ShowLogsButton)
        Me.Controls.Add(Me.resetStatusButton)
        Me.Controls.Add(Me.reloadButton)
        Me.Controls.Add(Me.simulationTabControl)
        Me.Controls.Add(Me.lblChosenSimulations)
        Me.Controls.Add(Me.chosenSimulationListBox)
        Me.Controls.Add(Me.removeButton)
        Me.Controls.Add(Me.downButton)
        Me.Controls.Add(Me.lblAvailableSimulations)
        Me.Controls.Add(Me.addButton)
        Me.Controls.Add(Me.upButton)
        Me.Controls.Add(Me.availableSimulationListBox)
        Me.Controls.Add(Me.runButton)
        Me.Controls.Add(Me.closeButton)
        Me.Controls.Add(Me.PictureBox1)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.Name = "frmRunScheduler"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.simulationTabControl.ResumeLayout(False)
        Me.simulationTab.ResumeLayout(False)
        Me.standInitTab.ResumeLayout(False)
        Me.cbmRunTab.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
