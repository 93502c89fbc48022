' Holds the selection state, mode flags and child controls of a Windows Forms user control: a list
' box of entries, a tab control, a combo box, eight text boxes, and add, copy, edit, delete and
' save buttons. Controls declared WithEvents can be bound to handlers through Handles clauses. The
' two public events, named for closing the composer and resetting a simulation, let a host react.
' With Option Strict Off, implicit narrowing conversions and late binding compile here and are
' checked only at run time.
Option Strict Off
Option Explicit On 

Partial Public Class FrmDomTurnoverComposer
    Inherits System.Windows.Forms.UserControl

#Region " UI elements and variables "

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The selected ids are Int16, so each must lie between -32768 and 32767. With Option Strict
    ''' Off, an implicit assignment of 40000 compiles but throws an OverflowException when it runs.
    ''' </summary>
    Private selDomId As Int16
    Private selSoilId As Int16
    Private selEcoId As Int16
    ''' <summary>
    ''' These three Boolean mode flags start as False until code sets them.
    ''' </summary>
    Private addNewDom As Boolean
    Private doingcopy As Boolean
    Private doingEdit As Boolean

    ''' <summary>
    ''' Shared, so one value serves every instance of the control; it is Nothing until assigned.
    ''' </summary>
    Private Shared _theInstance As FrmDomTurnoverComposer
    Private okToClose As Boolean
    ''' <summary>
    ''' Starts as False, like the other flags here.
    ''' </summary>
    Private okToHandleIndexChanges As Boolean

    ''' <summary>
    ''' Because these are WithEvents, assigning a new control to one of these fields moves its
    ''' Handles-bound handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents ContainerControl1 As System.Windows.Forms.ContainerControl
    Friend WithEvents grpBtns As System.Windows.Forms.GroupBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents ContainerControl2 As System.Windows.Forms.ContainerControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstDoms As System.Windows.Forms.ListBox
    Friend WithEvents tbCtrl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbEco As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents AverageAge As System.Windows.Forms.TextBox
    Friend WithEvents DecayMult As System.Windows.Forms.TextBox
    Friend WithEvents AverageDOM As System.Windows.Forms.TextBox
    Friend WithEvents SoftwoodBranchTurnOverRate As System.Windows.Forms.TextBox
    Friend WithEvents HardwoodBranchTurnOverRate As System.Windows.Forms.TextBox
    Friend WithEvents StemAnnualTurnOverRate As System.Windows.Forms.TextBox
    Friend WithEvents HardwoodBranchSnagToDOM As System.Windows.Forms.TextBox
    Friend WithEvents SoftwoodBranchSnagToDOM As System.Windows.Forms.TextBox

#End Region

#Region " Custom Events "

    ''' <summary>
    ''' Raising either event when no handler is attached does nothing, so the control works without
    ''' a host listening.
    ''' </summary>
    Public Event CloseDOMTurnoverAssumptionComoposer As CloseDOMTurnoverAssumptionComoposerEventHandler
    Public Event EventResetSimulation As EventResetSimulationEventHandler

#End Region

End Class
