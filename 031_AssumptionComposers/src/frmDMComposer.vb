' Declares the fields of a Windows Forms user control: two tab pages of list boxes, combo boxes,
' text boxes, buttons and a tree view, plus private state and three public events. The controls
' are declared WithEvents, so handler methods can attach to them with Handles clauses. The private
' fields keep selection ids, mode flags, lists and data views so that values survive from one
' event handler to the next. The public events are the control's way to signal whatever hosts it.
Partial Public Class FrmDMComposer
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ContainerControl1 As System.Windows.Forms.ContainerControl
    Friend WithEvents ContainerControl2 As System.Windows.Forms.ContainerControl
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnAddAva As System.Windows.Forms.Button
    Friend WithEvents btnRemoveApp As System.Windows.Forms.Button
    Friend WithEvents lstAvaDm As System.Windows.Forms.ListBox
    Friend WithEvents lstAppDm As System.Windows.Forms.ListBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbDmSpuGrp As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtDmDesc As System.Windows.Forms.TextBox
    Friend WithEvents txtDmName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cbSpuGrpDist As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cbSpuGrp As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSpuGrpDmDesc As System.Windows.Forms.TextBox
    Friend WithEvents txtSpuGrpDmName As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lstSpuGrpDm As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddGrpDm As System.Windows.Forms.Button
    Friend WithEvents btnCopyGrpDm As System.Windows.Forms.Button
    Friend WithEvents btnEditGrpDm As System.Windows.Forms.Button
    Friend WithEvents btnDelGrpDm As System.Windows.Forms.Button
    Friend WithEvents btnSaveGrpDm As System.Windows.Forms.Button
    Friend WithEvents TrvDm As System.Windows.Forms.TreeView
    Friend WithEvents tbCtrl As System.Windows.Forms.TabControl
    Friend WithEvents cbTrvDist As System.Windows.Forms.ComboBox
    Friend WithEvents chkSpuGrp As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' An ErrorProvider shows an icon beside a control after SetError is called with non-empty
    ''' text, and clears the icon when that text is empty.
    ''' </summary>
    Friend WithEvents err As System.Windows.Forms.ErrorProvider
    Friend WithEvents rdoAll As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpDist As System.Windows.Forms.GroupBox
    Friend WithEvents conMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddDm As System.Windows.Forms.Button
    Friend WithEvents btnCopyDm As System.Windows.Forms.Button
    Friend WithEvents btnEditDm As System.Windows.Forms.Button
    Friend WithEvents btnDelDm As System.Windows.Forms.Button
    Friend WithEvents btnSaveDm As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnLaunchDm As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancelSpuGrpDm As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbDistMatrix As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A single ToolTip component can hold tip text for many controls, each set by its own
    ''' SetToolTip call.
    ''' </summary>
    Friend WithEvents tips As System.Windows.Forms.ToolTip
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

#Region "Fields"
    ''' <summary>
    ''' Each Int16 selection id here must fit in -32768 to 32767. Each starts at 0 until it is
    ''' assigned.
    ''' </summary>
    Private dmPro As DMProcessor
    Private distType As Int16
    Private showAll As Boolean
    Private selRunDmId As Int16
    Private selSpuGrpId As Int16
    Private selSpuGrpDmId As Int16
    ''' <summary>
    ''' An ArrayList stores its items as Object, so any value read back from these lists needs a
    ''' cast to its real type.
    ''' </summary>
    Private allRunDmIds As ArrayList
    Private distTypeAll As ArrayList
    ''' <summary>
    ''' These Boolean flags all start False, so every mode they mark is off until code sets it.
    ''' </summary>
    Private addNewRunDm As Boolean
    Private addNewSpuGrpDm As Boolean
    Private expandAll As Boolean
    Private doingCopy As Boolean
    ''' <summary>
    ''' A DataView filters and sorts rows of its DataTable without owning them, so changes made
    ''' through the view reach that table.
    ''' </summary>
    Private dvDistMatrix As DataView
    Private doingEdit As Boolean

    ''' <summary>
    ''' As a Shared field, this one reference belongs to the class and not to any single control, so
    ''' every instance reads and writes the same value. It starts as Nothing.
    ''' </summary>
    Private Shared _theInstance As FrmDMComposer

    ''' <summary>
    ''' Both flags are declared in one statement as Boolean, so both start False.
    ''' </summary>
    Private okToClose, okToHandleIndexChanges As Boolean
    Private dvAppSpuDm As DataView
    Private dvAvaSpuDm As DataView
    Private lastEditRdmId As Int16

#End Region

#Region "Events"


    ''' <summary>
    ''' Each event uses its own named delegate type, and that type fixes the handler's parameters.
    ''' RaiseEvent on an event with no attached handler does nothing.
    ''' </summary>
    Public Event launchDmEditor As launchDmEditorEventHandler
    Public Event CloseDMAssumptionComposer As CloseDMAssumptionComposerEventHandler
    Public Event EventResetSimulation As EventResetSimulationEventHandler


#End Region
End Class
