' A progress bar control that shows a value as the width of an inner panel, scaled to the
' control's width. The panel's color marks whether the value is under, at or over the maximum.
' Resizing re-applies the stored value, and one paint handler writes a centered caption on both
' the control and the panel.
Imports System.Resources
Imports StringUtilities
Imports Logger
Imports Logger.EnumModule

Partial Public Class ProgressBarControl

    Public Sub New()
        MyBase.New()

        ' This is set before InitializeComponent and start, so resource strings such as the
        ' tooltip text are looked up in StringUtilities.ci.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        start()


    End Sub

    Private _min As [Decimal]
    Private _max As [Decimal] = 1D
    Private _current As [Decimal]
    Private _color As System.Drawing.Color = System.Drawing.Color.Blue
    Public Property value() As [Decimal]
        Get
            Return _current
        End Get
        Set(ByVal newValue As [Decimal])
            ' Width is the value times the control width, so with the default range of 0 to 1, a
            ' value of 0.25 on a 200-pixel control gives 50 pixels. Values below _min change
            ' nothing but still refresh.
            If newValue >= _min And newValue < _max Then
                _current = newValue
                panel1.Width = CType(newValue * Me.Width, Integer)
                panel1.BackColor = Drawing.Color.DarkBlue
            ElseIf newValue > _max Then
                _current = newValue
                panel1.Width = Me.Width
                panel1.BackColor = Drawing.Color.Red
            ElseIf newValue = _max Then
                _current = newValue
                panel1.Width = Me.Width
                panel1.BackColor = Drawing.Color.Green
            End If
            Refresh()
        End Set
    End Property

    Public Sub start()
        Try

            Dim a As ToolTip = New ToolTip
            a.AutoPopDelay = 5000
            a.InitialDelay = 500
            a.ReshowDelay = 500
            a.ShowAlways = True

            a.SetToolTip(panel1, StringUtilities.GetStringResource("ttMyPb"))
        Catch e As Exception
            Log.WriteLine(e.ToString, EnumModule.LogIcons.Err)
        End Try

    End Sub

    Private Sub ProgressBarControl_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Reassigning the stored value runs the setter again, so the panel is rescaled to the new
        ' width.
        value = _current
    End Sub

    Private Sub Drawtext(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panel1.Paint, Me.Paint
        Try
            ' The caption gets the percentage and the remaining fraction, so 0.4 yields 40 and
            ' 0.6.
            Dim txt As String = String.Format(StringUtilities.GetStringResource("strProgress"), _current * 100, 1 - _current)
            Dim gpanel As System.Drawing.Graphics = panel1.CreateGraphics
            Dim gform As System.Drawing.Graphics = e.Graphics
            Dim rect As RectangleF = New RectangleF(0, 0, Me.Width, 0)
            Dim brush As SolidBrush = New SolidBrush(Drawing.Color.White)
            Dim font As Font = New Font("Times New Roman", 12)
            Dim format As StringFormat = New StringFormat
            format.Alignment = StringAlignment.Center

            ' The caption is drawn on both surfaces because this handler serves the Paint events
            ' of the control and the panel.
            gpanel.DrawString(txt, font, brush, rect, format)
            gform.DrawString(txt, font, brush, rect, format)
            gpanel.Dispose()
            brush.Dispose()
            font.Dispose()
            format.Dispose()

        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Err)
        End Try
    End Sub

End Class
