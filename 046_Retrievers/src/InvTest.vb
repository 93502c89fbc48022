Public Class invtest

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        start()
    End Sub

    ''' <summary>
    ''' If "a.mdb" does not exist, the options database is shown instead.
    ''' </summary>
    Public Sub start()
        Dim inv As New InventoryProcessor("a.mdb")
        DataGrid1.DataSource = inv.getinv(InventoryProcessor.table.tblAdminBoundary)
    End Sub

End Class
