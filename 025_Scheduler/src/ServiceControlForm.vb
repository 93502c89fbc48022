' The scheduler client of this machine (archive tblClient row by machine name), whose id the runs record.
Public Class ServiceControlForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblClientID As System.Windows.Forms.Label
    Friend WithEvents editClientID As System.Windows.Forms.TextBox
    Friend WithEvents lblMachineName As System.Windows.Forms.Label
    Friend WithEvents editMachineName As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Fills both read-only boxes from this machine's name. The client id comes from the first
    ''' archive client row whose machine-name column equals that name; with no matching row it falls
    ''' back to the clientId of the options instance.
    ''' </summary>
    Public Sub New(ByVal showForm As Boolean)
        MyBase.New()
        InitializeComponent()
        editMachineName.Text = Environment.MachineName
        Dim clientRows() As DataRow = ArchiveIndexDataset.ClientController.Table.Select( _
            String.Format("{0} = '{1}'", ArchiveIndexDataset.ClientController.MachineNameColumnName, Environment.MachineName.Replace("'", "''")))
        If clientRows.Length > 0 Then
            editClientID.Text = CType(clientRows(0), ArchiveIndexDataset.ClientData.tblClientRow).ClientID.ToString()
        Else
            editClientID.Text = [Global].Options.getInstance("", True).clientId.ToString()
        End If
        ' Without showForm the form stays hidden but still holds the id for ClientId.
        If showForm Then Me.Show()
    End Sub

    Public ReadOnly Property ClientId() As Integer
        Get
            ' Parses the displayed text, so the value is whichever id the constructor chose.
            Return CInt(editClientID.Text)
        End Get
    End Property

    Private Sub InitializeComponent()
        Me.panel1 = New System.Windows.Forms.Panel
        Me.lblClientID = New System.Windows.Forms.Label
        Me.editClientID = New System.Windows.Forms.TextBox
        Me.lblMachineName = New System.Windows.Forms.Label
        Me.editMachineName = New System.Windows.Forms.TextBox
        Me.panel1.SuspendLayout()
        Me.SuspendLayout()
        Me.lblClientID.Location = New System.Drawing.Point(8, 11)
        Me.lblClientID.Size = New System.Drawing.Size(100, 20)
        Me.lblClientID.Text = "Client ID:"
        Me.editClientID.Location = New System.Drawing.Point(112, 8)
        Me.editClientID.Size = New System.Drawing.Size(160, 20)
        Me.editClientID.ReadOnly = True
        Me.editClientID.Name = "editClientID"
        Me.lblMachineName.Location = New System.Drawing.Point(8, 37)
        Me.lblMachineName.Size = New System.Drawing.Size(100, 20)
        Me.lblMachineName.Text = "Machine:"
        Me.editMachineName.Location = New System.Drawing.Point(112, 34)
        Me.editMachineName.Size = New System.Drawing.Size(160, 20)
        Me.editMachineName.ReadOnly = True
        Me.editMachineName.Name = "editMachineName"
        Me.panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel1.Controls.Add(Me.lblClientID)
        Me.panel1.Controls.Add(Me.editClientID)
        Me.panel1.Controls.Add(Me.lblMachineName)
        Me.panel1.Controls.Add(Me.editMachineName)
        Me.ClientSize = New System.Drawing.Size(284, 66)
        Me.Controls.Add(Me.panel1)
        Me.Name = "ServiceControlForm"
        Me.Text = "Scheduler Client"
        Me.panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
