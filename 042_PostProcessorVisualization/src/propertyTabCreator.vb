' Builds a "Properties" tab page and attaches it to a tab control supplied by the caller. The
' constructor creates the page; addViewPropTabPageToMyTabControl runs drawTabPage to place
' controls on it and then adds it to the caller's control. The labelDrawer and textBoxDrawer
' overloads return a new Label or TextBox, optionally with bounds and a name, for the draw methods
' to add to the page.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

Public Class propertyTabCreator

#Region "Things we define"
    Private _tabProp As TabPage
    Private _defaultUpperLeftPoint As Point
    Private _graphTitle As String
    Private _gridTitle As String
    Private _xAxisTitle As String
    Private _yAxisTitle As String
    Private _description As String
    Private _sqlString As String
    Private _toolBar As Boolean
    Private _graphLegend As Boolean
    Private _colWidth As Integer

#End Region

    ''' <summary>
    ''' Creates the one page that every draw method adds to and that is later handed to the tab
    ''' control, so it must run before any drawing.
    ''' </summary>
    Private Sub initializeTabPage()
        _tabProp = New TabPage
        _tabProp.Text = "Properties"
    End Sub

    Public Sub New(ByVal upperLeftPoint As Point)
        MyBase.New()
        initializeTabPage()
        _defaultUpperLeftPoint = upperLeftPoint
    End Sub

    Private Function labelDrawer(ByVal lblText As String) As Label
        Dim myLabel As New Label
        myLabel.Text = lblText
        Return myLabel
    End Function

    ''' <summary>
    ''' SetBounds takes x, y, width and height relative to the parent, so loc (10, 20) with 100 by
    ''' 15 spans x 10 to 110 and y 20 to 35.
    ''' </summary>
    Private Function labelDrawer(ByVal lblText As String, ByVal loc As Point, ByVal width As Integer, ByVal height As Integer) As Label
        Dim myLabel As New Label
        myLabel.Text = lblText
        myLabel.SetBounds(loc.X, loc.Y, width, height)
        Return myLabel
    End Function

    ''' <summary>
    ''' The Name lets the label be found by key in the page's Controls collection.
    ''' </summary>
    Private Function labelDrawer(ByVal lblText As String, ByVal lblName As String, ByVal loc As Point, ByVal width As Integer, ByVal height As Integer) As Label
        Dim myLabel As New Label
        myLabel.Text = lblText
        myLabel.Name = lblName
        myLabel.SetBounds(loc.X, loc.Y, width, height)
        Return myLabel
    End Function

    Private Function textBoxDrawer(ByVal textBoxText As String) As TextBox
        Dim myLabel As New TextBox
        myLabel.Text = textBoxText
        Return myLabel
    End Function

    Private Function textBoxDrawer(ByVal textBoxText As String, ByVal loc As Point, ByVal width As Integer, ByVal height As Integer) As TextBox
        Dim myTextBox As New TextBox
        myTextBox.Text = textBoxText
        myTextBox.SetBounds(loc.X, loc.Y, width, height)
        Return myTextBox
    End Function

    Private Function textBoxDrawer(ByVal textBoxText As String, ByVal textBoxName As String, ByVal loc As Point, ByVal width As Integer, ByVal height As Integer) As TextBox
        Dim myTextBox As New TextBox
        myTextBox.Text = textBoxText
        myTextBox.Name = textBoxName
        myTextBox.SetBounds(loc.X, loc.Y, width, height)
        Return myTextBox
    End Function

    Private Sub drawGraphTitleLabel()
        ' With no bounds set, the label sits at the page's top-left corner.
        _tabProp.Controls.Add(labelDrawer("Graph Title"))
    End Sub

    Private Sub drawGraphTitleTextBox()
        Dim myTextBox As New TextBox
        ' The name lets other code fetch this box from the page's Controls by key to read the
        ' typed title.
        myTextBox.Name = "txtGraphTitle"

        _tabProp.Controls.Add(myTextBox)
    End Sub

    Private Sub drawXAxisLabel()
    End Sub

    Private Sub drawXAxisTitleTextBox()
    End Sub

    Private Sub drawYAxisLabel()
    End Sub

    Private Sub drawYAxisTextBox()
    End Sub

    Private Sub drawGridTitleLabel()
    End Sub

    Private Sub drawGridTitleTextBox()
    End Sub

    Private Sub drawColumnsWidthLabel()
    End Sub

    Private Sub drawColumnsWidthTextBox()
    End Sub

    Private Sub drawDescriptionLable()
    End Sub

    Private Sub drawDescriptionTextBox()
    End Sub


    Private Sub drawTabPage()
        ' Each call adds one more label at the page origin, 2 by 2 pixels in size.
        _tabProp.Controls.Add(labelDrawer("Grapgh Title", New Point(0, 0), 2, 2))
    End Sub

    ''' <summary>
    ''' Returns the same TabControl it was given, after drawing and appending the page; passing
    ''' Nothing raises NullReferenceException at the Add.
    ''' </summary>
    Public Function addViewPropTabPageToMyTabControl(ByVal MainTab As TabControl) As TabControl
        drawTabPage()
        MainTab.TabPages.Add(_tabProp)
        Return MainTab
    End Function

End Class
