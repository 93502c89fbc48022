Imports System
Imports System.IO
Imports System.Globalization
Imports System.ComponentModel
Imports System.Text
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data
Imports Microsoft.Data.Odbc

Imports [Global].StringUtilities

'''<summary>
''' Pre: DataTable _srcDataTable holds valid data
''' Post: Exports the content of the DataTable to a text or Excel file (depending on users choice)
'''</summary> 
Public Class Exporter
    ''' <summary>
    ''' Only _colHeadersReq decides whether a header line is written. The four-argument
    ''' constructor taking a Boolean is the only place that sets it, so every other constructor
    ''' leaves it False.
    ''' </summary>
    Private _delimiter As String
    Private _srcDataTable As DataTable
    Private _desFilePath As String
    Private _fWriter As StreamWriter
    Private _colSpacing As Integer = 40  'used for default constructor and setups default value
    Private _colHeadersReq As Boolean    'if true column headers should be written to the destination output file
    Private _writeSucceeded As Boolean   'true when the last WriteToFile call wrote all rows and closed the file

    ''' <summary>
    ''' Raised once after each data row is passed to the writer, never for the header line. It
    ''' is also relayed from ExcelExporter, so a screen only has to subscribe here.
    ''' </summary>
    Event RowWrittenEvent()




    ' Note: The above RowWritten event in the exporter class was specifically caused in order to eliminate 
    ' a dependency between the classes ExcelExporter and GUI classes. Instead of having individual IsLoaded
    ' proerties fetched by the GUI class for every possible output file type (console drive, disk file, excel
    ' spread sheet etc) a single RowWritten event is fired by all classes responsible for actually writing data
    ' and this is consumed by the GUI class ( in order of simplicity). To extend into a new output type one 
    ' only needs to fire the ExporterEvent of the Exporter class. The exporter class acts as a "buddy" class
    ' for all the other exporter classes.



    '''<summary>
    ''' Default constructor
    '''</summary>
    Public Sub New()
        ' _srcDataTable stays Nothing here, so it must be set through SrcDT or a WriteToFile
        ' overload before any export.
        _delimiter = ""
        _desFilePath = ""

    End Sub

    '''<summary>
    ''' Constructor
    ''' Initialize using the given params 
    '''</summary>
    '''<param name="srcDT">The data table from which data is extracted for export</param> 
    '''<param name="delim">The string by which columns in the text file should be separated</param>
    '''<param name="desFile">A string indicating the full path (including extenstion)of the destination file to which data is exported(may either be a text or an excel file</param>
    Public Sub New(ByVal delim As String, ByVal srcDT As DataTable, ByVal desFile As String)
        _delimiter = delim
        _srcDataTable = srcDT
        _desFilePath = desFile
    End Sub

    Public Sub New(ByVal delim As String, ByVal srcDT As DataTable, ByVal desFile As String, ByVal colHeaderReq As Boolean)
        _delimiter = delim
        _srcDataTable = srcDT
        _desFilePath = desFile
        _colHeadersReq = colHeaderReq
    End Sub

    '''<summary>
    ''' Constructor 
    ''' Initialize using the given params
    '''</summary>
    '''<param name="srcDT">The data table from which data is extracted for export</param>
    '''<param name="delim">The string by which columns in the text file should be separated</param>
    '''<param name="desFile">A string indicating the full path (including extenstion)of the destination file to which data is exported(may either be a text or an excel file</param>
    '''<param name="colSpacing">An integer indicating the space between the columns in the text data file</param>
    Public Sub New(ByVal delim As String, ByVal srcDT As DataTable, ByVal desFile As String, ByVal colSpacing As Integer)

        _delimiter = delim
        _srcDataTable = srcDT
        _desFilePath = desFile
        _colSpacing = colSpacing

    End Sub


    '''<summary>
    ''' This function determines if the file requires column headers. If the file contains data, the headers should already be there; 
    ''' otherwise if the file is empty the first line of the file will be the column headers
    '''</summary>
    Private Function ColHeaderNeeded() As Boolean

        ' Returning before the file is opened means a missing file is never noticed here when
        ' headers are off.
        If _colHeadersReq = False Then
            Return False
        End If

        Dim reader As StreamReader

        Dim line As String = ""

        ' Throws FileNotFoundException if the file doesn't exist yet. WriteToFile catches
        ' that, creates the file and retries, so on the second pass it finds an empty file and
        ' writes the headers.
        reader = New StreamReader(_desFilePath)
        line = reader.ReadLine

        ' ReadLine gives Nothing only for a file with no content. A file holding just a line
        ' break returns "", so it gets no headers.
        If line Is Nothing Then
            reader.Close()
            Return True
        End If

        reader.Close()

        Return False
    End Function

    '''<summary>
    ''' Creates a string containing all the column headers in _srcDataTable. Each column is separated according to _colSpacing and delimited using _delimiter
    '''</summary>
    Private Function WriteColHeaders() As StringBuilder

        Dim dc As DataColumn
        Dim sb As New StringBuilder
        ' Each name is quoted and followed by the delimiter, including the last one. For
        ' example, columns A and B with "," give "A","B", which ends the same way as the data
        ' rows.
        For Each dc In _srcDataTable.Columns
            'This is the code that enforces the separation required between the columns
            sb.Append("""" + dc.ColumnName.ToString + """")
            sb.Append(_delimiter)
        Next

        Return sb

    End Function

    '''<summary>
    ''' Writes contents of _srcDataTable to a file using the path _desFile 
    '''</summary>
    Public Sub WriteToFile()

        'start building the file content
        Dim fileText As New StringBuilder
        Dim row As DataRow
        Dim i As Integer

        _writeSucceeded = False

        Try

            ' The header is written and closed before the rows are appended, so it lands first
            ' only in a file that was empty.
            If ColHeaderNeeded() Then
                _fWriter = File.AppendText(_desFilePath)
                _fWriter.WriteLine(WriteColHeaders)
                _fWriter.Close()
            End If

            ' AppendText keeps whatever the file already holds, so repeated exports stack
            ' their rows one after another.
            _fWriter = File.AppendText(_desFilePath)

            With _fWriter

                'For each row, create a string with all the column values delimited by _delimiter
                'and place this string into the text file

                For Each row In _srcDataTable.Rows
                    fileText.Remove(0, fileText.Length)

                    'append column entry to text for each column in the row 
                    For i = 0 To _srcDataTable.Columns.Count - 1
                        ' A DBNull cell turns into an empty field.
                        fileText.Append(row(i).ToString)
                        ' Every row ends with a trailing delimiter. For example, 1, 2, 3 with
                        ' " " gives "1 2 3 ".
                        fileText.Append(_delimiter)
                    Next

                    .WriteLine(fileText)
                    ' The writer buffers its output, so a handler may run before the row has
                    ' actually reached the disk.
                    RaiseEvent RowWrittenEvent()
                Next

                .Flush()
                .Close()
                _writeSucceeded = True

            End With

        Catch ex1 As DirectoryNotFoundException
            ' Failures are shown in a message box and not rethrown; the overloads that take a
            ' table tell their callers by returning False.
            MsgBox(GetStringResource("invalidDir"))
        Catch ex2 As FileNotFoundException
            ' This is reached from ColHeaderNeeded's reader. The empty file is created before
            ' the whole method is called again.
            _fWriter = File.AppendText(_desFilePath)
            _fWriter.Close()
            WriteToFile()
        Catch ex3 As UnauthorizedAccessException
            MsgBox(GetStringResource("notAuthorized"))
        Catch ex As Exception
            MsgBox(ex.ToString(), MsgBoxStyle.Critical, GetStringResource("unHandledException"))
        End Try


    End Sub

    '''<summary>
    ''' Writes contents of _srcDataTable to a file using the path _desFile 
    '''</summary>
    '''<param name="dt">The data table from which data is extracted for export</param> 
    '''<param name="delim">Delimiter which seperates the columns in the file</param> 
    '''<param name="desFile">The file to which data should be copied</param>
    Public Function WriteToFile(ByVal dt As DataTable, ByVal desFile As String, ByVal delim As String) As Boolean
        ' These values replace the instance state, so later calls without arguments use them.
        _srcDataTable = dt
        _desFilePath = desFile
        _delimiter = delim
        WriteToFile()
        Return _writeSucceeded
    End Function

    '''<summary>
    ''' Formats and Writes contents of _srcDataTable to a file using the path _desFile
    ''' Assuming _srcDataTable represents real numbers, the content is formated to specified number of decimal points 
    '''</summary>
    '''<param name="dt">The data table from which data is extracted for export</param> 
    '''<param name="delim">Delimiter which seperates the columns in the file</param> 
    '''<param name="desFile">The file to which data should be copied</param>
    '''<param name="decimalDigitCount">Number of digits required on the right hand side of the decimal point</param>
    Public Function WriteToFileWithPadding(ByVal dt As DataTable, ByVal desfile As String, ByVal delim As String, ByVal decimalDigitCount As Integer) As Boolean
        _srcDataTable = dt
        _desFilePath = desfile
        _delimiter = delim

        ' Padd replaces _srcDataTable with a formatted string copy, and the object keeps that
        ' copy after the write.
        Padd(decimalDigitCount)
        WriteToFile()
        Return _writeSucceeded
    End Function

    '''<summary>
    ''' Creates a real number with the passed in number of decimal points 
    '''</summary>
    '''<param name="decimalDigitCount">Number of digits to be placed on the right hand side of the decimal point</param>
    Public Sub Padd(ByVal decimalDigitCount As Integer)
        Dim column As DataColumn
        Dim row As DataRow
        Dim row1 As DataRow
        Dim outputValue As String
        Dim tempdtColumn As New DataColumn
        Dim tempdt As New DataTable
        ' A new NumberFormatInfo uses "." for decimals and "," to group thousands. With three
        ' digits, 1234.5 becomes "1,234.500".
        Dim nfi As New NumberFormatInfo

        ' The value must be between 0 and 99, or this setter throws
        ' ArgumentOutOfRangeException.
        nfi.NumberDecimalDigits = decimalDigitCount
        If InStr(_delimiter, nfi.NumberGroupSeparator) > 0 Then
            nfi.NumberGroupSeparator = ""
        End If

        For Each column In _srcDataTable.Columns
            tempdtColumn = New DataColumn
            tempdtColumn.ColumnName = column.ColumnName
            ' Every column is copied as a String under the same name, so the headers match the
            ' source.
            tempdtColumn.DataType = GetType(String)
            tempdt.Columns.Add(tempdtColumn)
        Next

        For Each row In _srcDataTable.Rows
            row1 = tempdt.NewRow

            For Each column In _srcDataTable.Columns
                outputValue = (row(column).ToString)
                If outputValue.Length > 0 Then
                    row1(column.ColumnName) = String.Format(nfi, "{0:N}", Convert.ToDouble(outputValue))
                End If
            Next

            tempdt.Rows.Add(row1)

        Next

        ' Only the reference changes here; the caller's table is left as it was.
        _srcDataTable = tempdt

    End Sub


    '''<summary>
    ''' Just a feedback message saying the content of _srcDataTable is exported to _desFile
    '''</summary>
    Public Sub DisplayFeedBack()
    End Sub

    '''<summary>
    ''' Uses the ADO.NET object model to access rows in an Excel sheet and write data on to a workbook.  
    ''' Assuming the include column headers flag is checked, when the file is written for the first time the
    ''' columns headers are written. All subsequent data is written into the RowWritten event of the exporter object
    '''</summary>
    Public Sub WriteToExcel()

        Dim excelWriter As New ExcelExporter(_desFilePath, _srcDataTable, _colHeadersReq)
        AddHandler excelWriter.RowWrittenEvent, AddressOf Me.HandleExcelRowUpdatedEvents
        excelWriter.AdoExcelWriter()

    End Sub

    ''' <summary>
    ''' Unlike the overload without arguments, this one does not pass _colHeadersReq to
    ''' ExcelExporter.
    ''' </summary>
    Public Sub WriteToExcel(ByVal sheetVal As String)

        Dim excelWriter As New ExcelExporter(_desFilePath, _srcDataTable)
        AddHandler excelWriter.RowWrittenEvent, AddressOf Me.HandleExcelRowUpdatedEvents
        excelWriter.Sheet = sheetVal
        excelWriter.AdoExcelWriter()

    End Sub

    '''<summary>
    '''When the RowWrittenEvent of the exporter object has been fired and the content is currently being written into
    '''the Excel spread sheet the rowWrittenEvent of the exporter object is passed on to the GUI class of the 
    '''exporter object
    '''</summary>
    Public Sub HandleExcelRowUpdatedEvents()
        RaiseEvent RowWrittenEvent()
    End Sub

    '''<summary>
    ''' Provides an interface for exporting the content of a datatable to a destination text file
    '''</summary>
    '''<param name="frmMDI">The parent MDI container form. It may be set to nothing or a valid parent MDI container</param> 
    '''<param name="dt">The source data table from which data is extracted for export</param>
    Public Shared Function Export(ByRef frmMDI As Form, ByRef dt As DataTable) As Boolean

        ' The form is built before the Nothing check, but it is shown only when dt is set.
        Dim frmGUInstance As Form = New frmGUI(frmMDI, dt)

        If dt Is Nothing Then
            frmGUInstance.Dispose()
            System.Windows.Forms.MessageBox.Show("There was no data found to be exported!", "Empty data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Else

            ' Without an MDI parent the call blocks until the form closes. With a parent, Show
            ' returns at once.
            If frmMDI Is Nothing Then
                frmGUInstance.ShowDialog()
                frmGUInstance.Dispose()
            Else
                frmGUInstance.Show()
            End If
        End If
    End Function

    '''<summary>
    ''' Property for manipulating or accesing the _delimiter value 
    '''</summary>
    Public Property Delimiter() As String
        Get
            Return _delimiter
        End Get
        Set(ByVal Value As String)
            _delimiter = Value
        End Set
    End Property

    '''<summary>
    ''' Property for manipulating or accesing _srcDataTable value
    '''</summary>
    Public Property SrcDT() As DataTable
        Get
            Return _srcDataTable
        End Get
        Set(ByVal Value As DataTable)
            _srcDataTable = Value
        End Set
    End Property

    '''<summary>
    ''' Property for manipulating or accesing _desFilePath value
    '''</summary>
    Public Property DesFile() As String
        Get
            Return _desFilePath
        End Get
        Set(ByVal Value As String)
            _desFilePath = Value
        End Set
    End Property

End Class
