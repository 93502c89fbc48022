Option Strict Off
Option Explicit On
Imports Interfaces
Public Class frmTestSummaryEventInformation
    Private usCtrlGrapSumm As ctrGraphSummary

    Public Sub New(ByVal lstOfDgs As ArrayList)
        MyBase.New()
        ' Set before InitializeComponent so resource strings load in the culture from
        ' StringUtilities.ci.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        usCtrlGrapSumm = New ctrGraphSummary(lstOfDgs)
        ' Docked to fill, so the summary graph resizes with the form.
        usCtrlGrapSumm.Dock = DockStyle.Fill
        Me.Controls.Add(usCtrlGrapSumm)
        'Add any initialization after the InitializeComponent() call
    End Sub
    Public Sub New(ByVal dgid As Integer)
        MyBase.New()
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Dim dgRules As New frmDisturbanceRules(dgid)
        dgRules.TopLevel = False
        dgRules.Dock = DockStyle.Fill
        Me.Controls.Add(dgRules)
        dgRules.Show()
        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Test entry point: shows the summary graph for disturbance groups 1 to 4.
    ''' </summary>
    Public Shared Sub main()
        Dim lstDGs As New ArrayList()
        lstDGs.Add(1)
        lstDGs.Add(2)
        lstDGs.Add(3)
        lstDGs.Add(4)
        System.Windows.Forms.Application.Run(New frmTestSummaryEventInformation(lstDGs))
    End Sub
End Class
