' Declares the state of a Windows Forms user control: designer-created controls (a tab control
' with two pages, name and description boxes, grouped parameter text boxes with labels, action
' buttons, an error provider and a tooltip), private fields for the current selection, two data
' tables and mode flags, and two public events. Nothing here assigns these fields or raises the
' events. With Option Strict Off, implicit narrowing conversions and late binding compile without
' error.
Option Strict Off
Option Explicit On

Partial Public Class FrmBioConvComposer
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents err As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' These column styles belong to the older DataGrid control, not to DataGridView.
    ''' </summary>
    Friend WithEvents DataGridBoolColumn1 As System.Windows.Forms.DataGridBoolColumn
    Friend WithEvents DataGridBoolColumn2 As System.Windows.Forms.DataGridBoolColumn
    Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents tips As System.Windows.Forms.ToolTip
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpBtns As System.Windows.Forms.GroupBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnEditPars As System.Windows.Forms.Button
    Friend WithEvents c3 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents c2 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents c1 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents b3 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents b2 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents b1 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents a3 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents a2 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents a1 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cap_sap As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents k_sap As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
#End Region

#Region " Declarations "
    ''' <summary>
    ''' Int16 holds only -32768 to 32767, so assigning a larger id overflows at run time.
    ''' </summary>
    Private selBioConvId As Int16
    Private dtBioCarbon As DataTable
    ''' <summary>
    ''' These mode flags start False and are independent Booleans, so nothing here prevents more
    ''' than one from being True at once.
    ''' </summary>
    Private addingNew As Boolean
    Private doingCopy As Boolean
    Private doingEdit As Boolean
    ''' <summary>
    ''' Shared, so every instance of the control sees one reference, which stays Nothing until
    ''' assigned.
    ''' </summary>
    Private Shared _theInstance As FrmBioConvComposer
    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Private okToClose As Boolean
    Private okToHandleIndexChanges As Boolean
    Private dtSPUDetails As DataTable

#End Region

#Region " Events "

    ''' <summary>
    ''' Raised when the user clicks on the Close Button
    ''' </summary>
    ''' <remarks></remarks>
    Public Event CloseVolToBioComposer As CloseVolToBioComposerEventHandler

    ''' <summary>
    ''' A RaiseEvent on this event does nothing when no handler is attached.
    ''' </summary>
    Public Event EventResetSimulation As EventResetSimulationEventHandler

#End Region

End Class
