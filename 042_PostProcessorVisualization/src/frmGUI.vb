' Export dialog that writes a DataTable to a file the user chooses, either through Exporter's
' Excel writer or as delimited text. The option controls keep the file type, delimiter and header
' flag in fields, and btnExport_Click passes those fields and the table to a new Exporter.
' RunExport then performs the write on a worker thread. Each RowWrittenEvent advances the progress
' bar by marshalling PerformStep to the UI thread with Invoke. When the write ends the form closes
' itself, also through Invoke, unless Cancel has aborted the thread.
Imports PostProcessorVisualization.Exporter
Imports System.Threading
Imports [Global].StringUtilities
Imports Welvevik.VB.Comments

Public Class frmGUI

    ''' <summary>
    ''' This constructor sets no MDI parent and leaves _dt at Nothing; the other constructor
    ''' supplies both.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler btnExport.Click, AddressOf btnExport_Click
    End Sub

#Region " Vars "


    ''' <summary>
    ''' Holds the Text of whichever radio button is checked, and RunExport compares it with
    ''' rdiExcelFile.Text to choose the writer.
    ''' </summary>
    Private _fileType As String
    Private _colHeaders As Boolean
    Private _delimiter As String
    Private _dt As DataTable = Nothing
    Private _dealer As Exporter
    Private _thread As Thread
    ''' <summary>
    ''' Set by Cancel after it aborts the worker so that RunExport does not close the form; it is
    ''' reset before each new export.
    ''' </summary>
    Private _threadAborted As Boolean = False

#End Region

#Region " Ctor "

    <VBXC_Param("frmMDI", "The parent MDI form container"), VBXC_Param("dt", "Data table from which data will be extracted for export"), _
    VBXmlComment("This constructor binds this form to a parent MDI container and gets initialized to the specified datatable")> _
    Public Sub New(ByRef frmMDI As Form, ByVal dt As DataTable)

        MyBase.New()
        Threading.Thread.CurrentThread.CurrentUICulture = ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        MdiParent() = frmMDI
        _dt = dt
        AddHandler btnExport.Click, AddressOf btnExport_Click
    End Sub

#End Region
#Region " Private "

    <VBXmlComment("Loads the initial settings")> _
    Private Sub LoadDefaultSettings()
        cboDelimiter.Text = "Space"
        ' Checking this button runs rdiExcelFile_CheckedChanged, which disables the delimiter and
        ' header controls while Excel is chosen.
        rdiExcelFile.Checked = True
        _fileType = rdiExcelFile.Text
        chkColHeaders.Checked = True
        _colHeaders = True
    End Sub
    <VBXmlComment("Using the interface provided by this form, lets delimiter to be user's specified delimiter")> _
    Private Function SetDelim() As Boolean
        ' Indexes 0 to 2 are comma, space and semicolon, and index 3 asks the user for a custom
        ' delimiter. Any other index, including -1 for no selection or an entry appended by an
        ' earlier custom choice, takes the combo's text as the delimiter.
        Select Case cboDelimiter.SelectedIndex
            Case 0
                _delimiter = ","
                Return True
            Case 1
                _delimiter = " "
                Return True
            Case 2
                _delimiter = ";"
                Return True
            Case 3
                Dim msg As String = GetStringResource("PostVisExportFileDelimiter")
                Dim prompt As String = GetStringResource("PostVisExportFileDelimiterPrompt")
                Dim dftReply As String = GetStringResource("PostVisExportFileDelimiterSpace")
                _delimiter = InputBox(msg, prompt)
                ' InputBox returns an empty string on Cancel as well as on an empty reply, so both
                ' leave _delimiter empty and set the display back to the default-reply resource.
                If Not _delimiter = "" Then
                    cboDelimiter.Items.Add(_delimiter)
                    cboDelimiter.Text = _delimiter
                    Return True
                Else
                    cboDelimiter.Text = dftReply
                End If
            Case Else
                _delimiter = cboDelimiter.Text
        End Select
    End Function


#End Region

    Private Sub frmGUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadDefaultSettings()
        CenterToParent()

    End Sub

#Region " Button Hits "

    ''' <summary>
    ''' Writes the table to the chosen file on a worker thread: Excel through the Excel driver,
    ''' else delimited text. The form closes when the writer is done.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With no file chosen, the save dialog opens first; if the user still picks nothing, the
        ' next line stops the export.
        If lblFileName.Text Is Nothing OrElse lblFileName.Text.Trim = "" Then btnBrowse_Click(sender, e)
        If lblFileName.Text Is Nothing OrElse lblFileName.Text.Trim = "" Then Exit Sub
        _dealer = New Exporter(_delimiter, _dt, lblFileName.Text, _colHeaders)
        ' Cancel removes this handler again, so a late row event from the aborted writer does not
        ' reach Invoke.
        AddHandler _dealer.RowWrittenEvent, AddressOf Me.RowProgressedEventHandler
        InitPBar()
        Toggle(False)
        _threadAborted = False
        _thread = New Thread(AddressOf RunExport)
        _thread.Start()
    End Sub

    Private Sub RunExport()
        ' Runs on the worker thread, and _fileType cannot change meanwhile because Toggle(False)
        ' has disabled the option groups.
        If _fileType = rdiExcelFile.Text Then
            _dealer.WriteToExcel()
        Else
            _dealer.WriteToFile()
        End If
        ' Close must run on the UI thread, hence Invoke; it is skipped once Cancel has set
        ' _threadAborted.
        If Not _threadAborted Then Me.Invoke(New MethodInvoker(AddressOf Me.Close))
    End Sub

    Private Sub RowProgressedEventHandler()
        ' Called on the worker thread for each written row; Invoke blocks the worker until the bar
        ' has stepped, so the bar matches the rows written.
        Me.Invoke(New MethodInvoker(AddressOf pbar.PerformStep))
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' A live worker means an export is running, so Cancel stops it and keeps the form open;
        ' with no running export, Cancel closes the form.
        If Not _thread Is Nothing AndAlso _thread.IsAlive Then
            RemoveHandler _dealer.RowWrittenEvent, AddressOf Me.RowProgressedEventHandler
            _thread.Abort()
            _thread = Nothing
            _threadAborted = True
        Else
            Me.Close()
        End If
    End Sub

#End Region

#Region " Misc "

    Private Sub rdiTextFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdiTextFile.CheckedChanged

        If rdiTextFile.Checked Then
            _fileType = rdiTextFile.Text
            chkColHeaders.Enabled = True
            cboDelimiter.Enabled = True
        Else
            _fileType = rdiExcelFile.Text
        End If

    End Sub

    Private Sub rdiExcelFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdiExcelFile.CheckedChanged

        If rdiExcelFile.Checked Then
            _fileType = rdiExcelFile.Text
            chkColHeaders.Enabled = False
            cboDelimiter.Enabled = False
        Else
            _fileType = rdiTextFile.Text
        End If

    End Sub

    Private Sub chkColHeaders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkColHeaders.CheckedChanged

        If chkColHeaders.Checked Then
            _colHeaders = True
        Else
            _colHeaders = False
        End If

    End Sub

    Private Sub cboDelimiter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDelimiter.SelectedIndexChanged
        SetDelim()
    End Sub
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        With sfdGetFile
            If rdiExcelFile.Checked Then
                ' FilterIndex counts from 1, so Excel preselects the dialog's second filter and
                ' text preselects its first.
                .FilterIndex = 2
            Else
                .FilterIndex = 1
            End If

            ' Opens the dialog at the previously chosen file name.
            .FileName = lblFileName.Text
            If .ShowDialog = DialogResult.OK Then
                lblFileName.Text = .FileName
            End If
        End With
    End Sub

    Public Sub InitPBar()
        pbar.Minimum = 0
        ' One step per row: with 5 rows the bar runs from 0 to 5, and with none it stays at 0.
        pbar.Maximum = _dt.Rows.Count
        pbar.Value = 0
        pbar.Step = 1
    End Sub

    ''' <summary>
    ''' Passing False shows the progress bar, hides the file label and disables the option groups
    ''' and the export and browse buttons so no setting changes mid-export; Cancel stays usable.
    ''' Passing True restores them.
    ''' </summary>
    Public Sub Toggle(ByVal Off As Boolean)

        If Not Off Then

            pbar.Visible = True
            lblFileName.Visible = False
            Label1.Visible = False
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            btnExport.Enabled = False
            btnBrowse.Enabled = False

        Else

            pbar.Visible = False
            lblFileName.Visible = True
            Label1.Visible = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            btnExport.Enabled = True
            btnBrowse.Enabled = True

        End If

    End Sub

#End Region


End Class
