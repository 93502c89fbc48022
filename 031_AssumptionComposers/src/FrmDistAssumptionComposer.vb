' Declares the fields, events and designer-created controls of a Windows Forms user control for
' composing disturbance assumptions, with tab pages named for Rds, Dgs and Tr items. Fields keep
' the current category choices, the last ids used on each page and mode flags such as
' addNewInProgress, doingCopy and doingEdit, which the rest of this partial class can read to tell
' which editing state is active. A shared field holds a single instance reference, and four public
' events let the host respond to launch requests, to this composer closing and to a simulation
' reset. Option Strict Off allows late binding and implicit narrowing conversions throughout the
' file.
Option Strict Off
Imports System.Data.OleDb

Imports CBMDataAccess.CBM_db
Imports ControlLibrary.ChooserBoxes
Imports CBMInventoryData
Imports System.Data.SqlClient
Imports ControlLibrary.DataDictionary
Imports ControlLibrary.HelperControls
Imports ControlLibrary.ExtendedTabs
Imports StringUtilites

Partial Public Class FrmDistAssumptionComposer
    Inherits System.Windows.Forms.UserControl

#Region "Global and local variables"


    Private distShowCategory As String 'which item in category sections of tabs to show
    Private Const All As String = "All"
    Private distCategory As String 'which item in category section of a tab to show
    Private distPro As DisturbanceProcessor
    Private rdsIDArray As ArrayList
    ''' <summary>
    ''' These last-id fields are Int16, so they can only hold values from -32768 to 32767, and
    ''' assigning a larger id raises an overflow exception.
    ''' </summary>
    Private lastRdsId As Int16
    Private lastDgsId As Int16
    Private lastTrId As Int16
    Private addNewInProgress As Boolean
    Private dtChecked As Boolean ' check if a radio button is clicked
    Private spuGrpChecked As Boolean ' check if a radio button is clicked
    Private expanAll As Boolean

    Private doingCopy As Boolean
    Private dvTransition As DataView
    Private forestTypeDv As DataView

    Private doingEdit As Boolean



#End Region

#Region "Multitons for this form"
    ''' <summary>
    ''' Being Shared, this one reference is common to every instance of the class rather than stored
    ''' per control.
    ''' </summary>
    Private Shared _theInstance As AssumptionComposers.FrmDistAssumptionComposer
    Private okToClose As Boolean
    Private okToHandleIndexChanges As Boolean
#End Region

#Region "Item specific buttons"

    Private dvAvailableDGS As DataView
    Private dvAppliedDGS As DataView
    ''' <summary>
    ''' Kept apart from lastRdsId, so the id being edited can differ from the last one selected.
    ''' </summary>
    Private lastEditRdsId As Int16


    ' The events
    Public Event launchDeeEvent As launchDeeEventEventHandler
    ''' <summary>
    ''' Subscribers attach through AddHandler or Handles and receive the arguments the matching
    ''' handler delegate defines.
    ''' </summary>
    Public Event launchTreEvent As launchTreEventEventHandler
    Public Event CloseDistAssumptionComposer As CloseDistAssumptionComposerEventHandler
    Public Event EventResetSimulation As EventResetSimulationEventHandler

#End Region

    'FrmDistAssumptionComposer overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call, so the designer components are
        ' released then and not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases, so the control's own resources are released even when
        ' disposing is False.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents allows Handles clauses anywhere in this partial class to wire handlers to these
    ''' controls.
    ''' </summary>
    Friend WithEvents ContainerControl1 As System.Windows.Forms.ContainerControl
    Friend WithEvents ContainerControl2 As System.Windows.Forms.ContainerControl


    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents tbCtlDist As System.Windows.Forms.TabControl
    Friend WithEvents tpRds As System.Windows.Forms.TabPage
    Friend WithEvents tpDgs As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelDgs As System.Windows.Forms.Button
    Friend WithEvents btnSaveDgs As System.Windows.Forms.Button
    Friend WithEvents btnCopyDgs As System.Windows.Forms.Button
    Friend WithEvents btnNewDgs As System.Windows.Forms.Button
    Friend WithEvents btnEdtDgs As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtTssDgs As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cbTrDgs As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cbSpuGrpDgs As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cbDtDgs As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtDgsDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtDgsName As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' List box for the Dgs page, next to the name, description and combo-box fields declared above
    ''' it.
    ''' </summary>
    Friend WithEvents lstDgs As System.Windows.Forms.ListBox
    Friend WithEvents tpTr As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSaveTr As System.Windows.Forms.Button
    Friend WithEvents btnCopyTr As System.Windows.Forms.Button
    Friend WithEvents btnNewTr As System.Windows.Forms.Button
    Friend WithEvents btnEdtTr As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtTrDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtTrName As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cbSpuGrpTr As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cbDtTr As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label

End Class
