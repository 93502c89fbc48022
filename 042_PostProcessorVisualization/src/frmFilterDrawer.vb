Imports [Global]

''' <summary>
''' Shows preliminary filter list. The user selects needed filters that will be rules 
''' for new program version
''' </summary>
Public Class frmFilterDrawer

    Public Sub New()
        MyBase.New()

        ' Set before InitializeComponent so ApplyResources loads captions for this culture;
        ' changes the whole UI thread's culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

End Class
