' Dialog for choosing a view level with three radio buttons, read and written through ViewType;
' the UI culture is set before the designer builds the controls, and Show is redirected to a modal
' display.
Imports System.Resources
Imports System.Threading

Imports PostProcessorVisualization.Global

Public Class frmViewAdd

    Public Sub New()
        MyBase.New()

        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Intermediate is the fallback both ways: reading returns it when neither Advanced nor
    ''' Beginner is checked, and writing any value other than Advance or Basic checks the
    ''' Intermediate button.
    ''' </summary>
    Public Property ViewType() As ViewEnum
        Get
            If Me.rdbAdvanced.Checked Then
                Return ViewEnum.Advance
            ElseIf Me.rdbBeginner.Checked Then
                Return ViewEnum.Basic
            Else
                Return ViewEnum.Intermediate
            End If
        End Get
        Set(ByVal Value As ViewEnum)
            Select Case Value
                Case ViewEnum.Advance
                    Me.rdbAdvanced.Checked = True
                Case ViewEnum.Basic
                    Me.rdbBeginner.Checked = True
                Case Else
                    Me.rdbIntermediate.Checked = True
            End Select
        End Set
    End Property

    Private Sub frmQueryType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        ' Center this form.
        '
        Me.CenterToParent()
    End Sub

    '
    ' Backward-compatibility.
    '
    Public Overloads Sub Show()
        ' Callers of Show block here until the dialog closes.
        Me.ShowDialog()
    End Sub
End Class
