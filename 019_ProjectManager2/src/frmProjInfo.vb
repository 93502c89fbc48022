Option Strict Off
Option Explicit On

Imports ProjectManager2.frmProjInfo
Imports TD.SandBar

Public Class frmProjInfo
    Inherits System.Windows.Forms.Form
	
	Public Sub New(ByVal proj As Project)
		
		MyBase.New()
        ' Set before InitializeComponent so ApplyResources loads strings for this culture. It
        ' changes the UI culture of the whole calling thread, not just this form.
        System.Threading.Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci
        
        'This call is required by the Windows Form Designer.
        InitializeComponent()
		
        'Center the form
		Me.CenterToScreen()
		
		'Display the info for the selected project
		DisplaySelectedProjInfo(proj)
		
	End Sub


    Private Sub cmbSimNames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSimNames.SelectedIndexChanged
        LoadSimulationInfo(CType(cmbSimNames.SelectedItem, Simulation))
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        'User is done with the form.  Close the form.
        Me.Close()
    End Sub


    Private Sub DisplayHowToConnectProjectPanel()
        pnlHowToConnectProject.BringToFront()
        pnlProjInfo.SendToBack()
    End Sub

    'Display the information about the selected project
    Private Sub DisplaySelectedProjInfo(ByVal proj As Project)

        ' Both values are read before the Try so that the Finally block always has something to
        ' restore, even if the first line inside fails.
        Dim prevInputDBPath As String = [Global].Options.getInstance("", True).InputDbPath

        Dim prevInputDBFileName As String = [Global].Options.getInstance("", True).InputDbFileName

        Try
            Me.Cursor = Cursors.WaitCursor
            ' With no project or a blank path, nothing is loaded and the combo box stays empty.
            If Not proj Is Nothing AndAlso Not proj.inputDBOwner Is Nothing AndAlso Not proj.inputDBOwner.PathnName Is Nothing AndAlso proj.inputDBOwner.PathnName.Trim <> "" Then

                'A connection was successfully made to the project's input database file.  The information can be extraced from the database.

                'Display the project information panel and hide the how to connect project panel
                pnlProjInfo.BringToFront()
                pnlHowToConnectProject.SendToBack()

                With proj
                    'Set options pointers for this active project
                    'Temporarily save path values to variables that are set
                    'back in the "finally" block at the end of this function
                    [Global].Options.getInstance("", True).InputDbPath = .inputDBOwner.Path
                    ' These paths are in effect only while LoadSimulations runs, because Finally
                    ' resets both.
                    [Global].Options.getInstance("", True).InputDbFileName = .inputDBOwner.name

                End With

                'Load the simulations from the project
                LoadSimulations(proj)

            Else
                DisplayHowToConnectProjectPanel()
            End If

        Catch ex As Exception

        Finally
            'Restore the options pointers whether the code above worked or threw an error.
            'The getInstance.InputDbPath and .InputDbFileName wer changed earlier
            'when the proj.inputDBOwner object was created, which 
            'creates a new instance of the Options class and clobbers out the singleton
            'instance with the output database path and name (which was already set during the project creation).
            'Restore it and make sure it gets done by using this "Finally" block.
            [Global].Options.getInstance("", True).InputDbPath = prevInputDBPath
            [Global].Options.getInstance("", True).InputDbFileName = prevInputDBFileName

            ' This is in Finally so the wait cursor is cleared even when loading fails.
            Me.Cursor = Cursors.Default

        End Try

    End Sub
    ''' <summary>
    ''' simObj must not be Nothing.
    ''' </summary>
    Private Sub LoadSimulationInfo(ByVal simObj As Simulation)
        txtCBMRun.Text = simObj.CBMRunName
        txtStandInit.Text = simObj.StandInitName
    End Sub

    'Load all of the simulations from the current project
    Private Sub LoadSimulations(ByVal proj As Project)

        'Populate the analysis choices on this form.
        cmbSimNames.Items.Clear()
        Dim sim As Simulation

        'Load the simulations into the combobox
        For Each sim In proj.inputDBOwner.SimulationObjects(proj.CBMProjFilePathnName)
            cmbSimNames.Items.Add(sim)
        Next
        'Automatically select the first simulation to show it's contents
        'on the frmProjInfo form
        cmbSimNames.SelectedItem = proj.inputDBOwner.SimulationObjects(proj.CBMProjFilePathnName)(0)
        ' This raises SelectedIndexChanged, which fills the run and stand init boxes. With no
        ' simulations it throws, the Catch in DisplaySelectedProjInfo ends loading, and the path
        ' box stays empty.
        cmbSimNames.SelectedIndex = 0

        'Select the first one
        cmbSimNames.Text = cmbSimNames.Items(0).ToString

        'Load the rest of the controls for the selected simulation
        txtInputDBPathnName.Text = proj.inputDBOwner.PathnName
        'Makes the beginning of the text the visible part, not the end part of the text
        txtInputDBPathnName.SelectionStart = 0

    End Sub
End Class
