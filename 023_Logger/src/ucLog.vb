Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Resources
Imports System.Threading

Imports Interfaces
Imports [Global]
Imports StringUtilities
Imports Logger.EnumModule


''' <summary>
''' Provides the control used to display the Log
''' </summary>
Public Class ucLog

    ''' <summary>
    ''' Provides access to the (only) Log Jam Collection
    ''' </summary>
    Private _ljc As LogJamCollection = LogJamCollection.GetInstance

    Public Sub New()
        ' The culture is set before the resource manager reads the image stream, so resources
        ' resolve in the application's culture.
        Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci
        Me.components = New System.ComponentModel.Container()
        Dim resEventLogForm As New Resources.ResourceManager(GetType(ucLog))
        Me.ImageList = New ImageList(Me.components)
        Me.ImageList.ColorDepth = ColorDepth.Depth8Bit
        Me.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        ' The order of the images must match the LogIcons values, because LogItem passes the
        ' enum value as the image index.
        Me.ImageList.ImageStream = CType(resEventLogForm.GetObject("ImageList.ImageStream"), ImageListStreamer)
        Me.ImageList.TransparentColor = Color.Transparent

        ' Now the list view
        lvLog = New ListView()
        lvLog.Text = "Error"
        lvLog.Dock = DockStyle.Fill
        lvLog.View = View.Details
        lvLog.BorderStyle = BorderStyle.FixedSingle
        ' The header is hidden. Load and resize set the single column to the list width minus
        ' 17, for example 283 pixels for a 300-pixel list.
        lvLog.Columns.Add("Description", lvLog.Width, HorizontalAlignment.Left)
        lvLog.HeaderStyle = ColumnHeaderStyle.None
        Me.lvLog.SmallImageList = Me.ImageList
        Me.Controls.AddRange(New Control() {Me.lvLog})
        Me.components.Add(Me.lvLog)
        Me.components.Add(Me.ImageList)
    End Sub

    Private Sub dblclick(ByVal sender As Object, ByVal e As EventArgs) Handles lvLog.DoubleClick
        Try
            ' The selected row index is used as a collection index, which relies on rows
            ' having been added in collection order. With nothing selected, the lookup throws
            ' and the double-click is ignored.
            MessageBox.Show(_ljc(lvLog.SelectedIndices(0)).Trim)
        Catch
            ' do nothing
        End Try
    End Sub

#Region " Log Handlers "
    ''' <summary>
    ''' Logs every item in the current collection when the form is loaded
    ''' </summary>
    Private Sub ucLog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Not Visible Then Exit Sub
        Try
            lvLog.Columns(0).Width = lvLog.Width - 17
            ' The handler is removed before the rebuild and added back afterwards, so repeated
            ' loads keep a single subscription.
            RemoveHandler _ljc.NewLogJamEvent, AddressOf LogJamEventHandler
            SuspendLayout()
            With lvLog.Items
                Dim lj As LogJam
                .Clear()
                For Each lj In _ljc
                    .Add(New LogItem(lj.Message, lj.Type))
                Next
                ' Scrolls to the newest entry only when the LogAuto option is on.
                If (.Count > 0) AndAlso [Global].Options.getInstance("", True).LogAuto Then .Item(.Count - 1).EnsureVisible()
            End With
            AddHandler _ljc.NewLogJamEvent, AddressOf LogJamEventHandler
        Catch
            ' do nothing
        End Try
        ' Runs even when the body failed, because the catch swallows the error.
        ResumeLayout()
    End Sub

    ''' <summary>
    ''' Rebuilds the list and subscribes when the control becomes visible
    ''' </summary>
    Private Sub ucLog_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.VisibleChanged
        If Visible Then ucLog_Load(sender, e)
    End Sub

    ''' <summary>
    ''' Provides handling for each new log
    ''' </summary>
    ''' <param name="lj"></param>
    Private Sub LogJamEventHandler(ByVal lj As LogJam)
        ' While the control is hidden, new entries are not added to the list.
        If Not Visible Then Exit Sub
        With lvLog.Items
            .Add(New LogItem(lj.Message, lj.Type))
            If (.Count > 0) AndAlso [Global].Options.getInstance("", True).LogAuto Then .Item(.Count - 1).EnsureVisible()
        End With
    End Sub
#End Region

#Region "Resize the Log Form"

    ''' <summary>
    ''' Resizes the listview when the form is resized
    ''' </summary>
    Private Sub lvLog_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles lvLog.Resize
        If Not Visible Then Exit Sub
        lvLog.Columns(0).Width = lvLog.Width - 17
    End Sub

#End Region

End Class
