' Exports a DataTable to an Excel .xls workbook through the Excel ODBC driver by generating SQL
' text. AdoExcelWriter opens the connection built by Connect and runs one CREATE TABLE statement
' from CmdCreateHeaders. For each row it then runs an INSERT made by joining the prefix from
' GetColHeaders with the values clause from GetRow. All three builders walk _srcDT.Columns by
' index, so names, types and values line up by position, and ExcelClean gives each column name the
' same bracketed form in both statements. The file name and table must be set, by constructor or
' property, before AdoExcelWriter is called.
Imports Welvevik.VB.Comments
Imports Welvevik.VB.Comments.VBXmlCommentAttribute
Imports Welvevik.VB.Comments.VBXC_ParamAttribute
Imports System.Globalization

Public Class ExcelExporter

    Dim _desFileName As String
    Dim _srcDT As DataTable
    Dim _colHeadersReq As Boolean
    ''' <summary>
    ''' Sheet name shared by the CREATE TABLE and INSERT statements; it defaults to "sheet1", and
    ''' the Sheet setter strips spaces from it.
    ''' </summary>
    Dim _sheet As String = "sheet1"

    ''' <summary>
    ''' Raised once after each row's INSERT succeeds, so callers can track progress; it is not
    ''' raised for a row whose insert throws.
    ''' </summary>
    Public Event RowWrittenEvent()

    ''' <summary>
    ''' Leaves the file name and table as Nothing, so both must be assigned through FileName and Dt
    ''' before export.
    ''' </summary>
    <VBXmlCommentAttribute("Defaul constructor"),
        VBXC_Param("", ""), VBXC_Param("", "")>
    Public Sub New()

    End Sub

    <VBXmlCommentAttribute("Constructor"),
      VBXC_Param("fileName", "Full path (including the File name)to which data is to be exported"),
      VBXC_Param("", "")>
    Public Sub New(ByVal fileName As String)
        _desFileName = fileName
    End Sub

    <VBXmlCommentAttribute("Constructor"),
     VBXC_Param("fileName", "Full path (including the File name)to which data is to be exported"),
     VBXC_Param("dt", "Data Table from which data will be extracted for export")>
    Public Sub New(ByVal fileName As String, ByVal dt As DataTable)
        _desFileName = fileName
        _srcDT = dt
    End Sub

    <VBXmlCommentAttribute("Constructor"),
        VBXC_Param("fileName", "Full path (including the File name)to which data is to be exported"),
        VBXC_Param("dt", "Data Table from which data will be extracted for export"),
        VBXC_Param("colHeadersReq", "Boolean value set to true if the column headers should also be exported to the file; false otherwise")>
    Public Sub New(ByVal fileName As String, ByVal dt As DataTable, ByVal colHeadersReq As Boolean)
        _srcDT = dt
        _desFileName = fileName
        _colHeadersReq = colHeadersReq
    End Sub

    ' Build Excel connection string
    <VBXC_Param("", ""), VBXC_Param("", ""),
    VBXmlCommentAttribute("Create a connection using _strCnn")>
    Private Function Connect() As Microsoft.Data.Odbc.OdbcConnection
        ' The doubled braces are String.Format escapes, so the result reads Driver={Microsoft
        ' Excel Driver (*.xls)}; {0} receives the destination path, and ReadOnly=0 lets the driver
        ' write.
        Dim _strCnn As String

        ' Build Excel connection string
        _strCnn = "Driver={{Microsoft Excel Driver (*.xls)}};" & _
          "DBQ={0};" & "UID=;PWD=;ReadOnly=0"

        ' The connection is returned unopened; AdoExcelWriter opens and closes it.
        Return New Microsoft.Data.Odbc.OdbcConnection(String.Format(_strCnn, _desFileName))

    End Function

    ''' <summary>
    ''' Turns a column name into a bracketed identifier. "#" and "]" are removed, since a "]" would
    ''' end the bracket early. The name is trimmed, cut to 63 characters, then trimmed again because
    ''' the cut can leave trailing spaces. Example: " Net # Flow] " becomes "[Net  Flow]".
    ''' </summary>
    Private Function ExcelClean(ByVal str As String) As String

        str = str.Replace("#", "")
        str = str.Replace("]", "")
        str = str.Trim()
        If (str.Length > 63) Then str = str.Substring(0, 63)
        str = str.Trim()

        Return "[" & str & "]"

    End Function

    ''' <summary>
    ''' Example: columns Id (Int32) and Name (String) give "CREATE TABLE [sheet1] ([Id] Long, [Name]
    ''' Text)". Int64 and Decimal map to Double, and unlisted types become Text.
    ''' </summary>
    <VBXmlCommentAttribute("Creates a command that inserts _srcDT column headers into excell sheet1")>
    Private Function CmdCreateHeaders() As String

        Dim dataType As String
        Dim header As String


        Dim rowCount As Integer = 0

        ' Names the sheet without the "$" suffix that the INSERT prefix in GetColHeaders adds to
        ' the same _sheet value.
        Dim headerSchema As String = "CREATE TABLE [" & _sheet & "] ("
        Dim headerSchemaComponents(_srcDT.Columns.Count - 1) As String
        Dim i As Integer = 0
        Dim varThisData As String

        For i = 0 To headerSchemaComponents.Length - 1
            header = ExcelClean(_srcDT.Columns(i).ColumnName)

            ' The type is matched by its full name string, so only the exact types listed get a
            ' specific Excel type.
            Select Case _srcDT.Columns(i).DataType.ToString()
                Case "System.Byte"
                    dataType = "Byte"
                Case "System.Int16"
                    dataType = "Short"
                Case "System.Int32"
                    dataType = "Long"
                Case "System.Single"
                    dataType = "Single"
                Case "System.Double", "System.Int64", "System.Decimal"
                    dataType = "Double"
                Case "System.Boolean"
                    dataType = "Boolean"
                Case Else
                    dataType = "Text"

            End Select

            varThisData = String.Empty
            ' Each component has the form "[name] type", and the components are joined below with
            ' ", ".
            headerSchemaComponents(i) = header & " " & dataType
        Next

        'Return header info that has two components separated by commas each comma delimited element represents column name and data type separated by a space 
        Return headerSchema & String.Join(", ", headerSchemaComponents) & ")"

    End Function


    <VBXmlCommentAttribute("Creates the followig command: INSERT INTO [sheet1$](_srcDT(col0), _srcDT(col1), ..., _srcDT(colN)")>
    Private Function GetColHeaders() As String
        ' Built on each call from the current sheet and columns.
        Dim colHeaders As String = String.Empty

        Dim strColComponents As String
        Dim rowCount As Integer = 0
        Dim colTxtComponents(_srcDT.Columns.Count - 1) As String
        Dim i As Integer = 0
        Dim colTxt As String

        ' The INSERT addresses the worksheet as "[sheet$]", whereas CREATE TABLE used the bare
        ' name.
        strColComponents = "INSERT INTO [" & _sheet & "$]("
        For i = 0 To colTxtComponents.Length - 1
            colTxt = ExcelClean(_srcDT.Columns(i).ColumnName)
            colTxtComponents(i) = colTxt
        Next
        'return header info
        colHeaders = strColComponents & String.Join(", ", colTxtComponents) & ") "

        ' The result ends in ") " so that GetRow's "values (...)" can be appended directly.
        ' AdoExcelWriter builds it once per export and reuses it for every row.
        Return colHeaders

    End Function


    <VBXmlCommentAttribute("Returns the following string: values (columnValue0, columnValue1, ..., columnValueN)" & _
                            "this is a substring of the command which is used to insert data to an excel sheet." & _
                            " Here is a full example string: INSERT INTO [sheet1$](Id, Name, BirthDate) values ('AAA', 'Andrew', '12/4/1955')")>
    Private Function GetRow(ByVal row As DataRow) As String
        Dim i As Integer = 0
        Dim aryColValues(_srcDT.Columns.Count - 1) As String

        For i = 0 To _srcDT.Columns.Count - 1

            ' A DBNull cell is written as the bare SQL keyword NULL rather than as a quoted
            ' string.
            If Convert.IsDBNull(row.Item(i)) Then
                aryColValues(i) = "NULL"
            Else

                ' Numeric and Boolean values are formatted with the en-CA culture and left
                ' unquoted. A Double 3.5 is therefore written "3.5" with a period whatever the
                ' machine's culture, and Booleans are written True or False.
                Select Case _srcDT.Columns(i).DataType.ToString()
                    Case "System.Byte"
                        aryColValues(i) = CType(row(i), Byte).ToString(New CultureInfo("en-CA"))
                    Case "System.Int16"
                        aryColValues(i) = CType(row(i), Int16).ToString(New CultureInfo("en-CA"))
                    Case "System.Int32"
                        aryColValues(i) = CType(row(i), Int32).ToString(New CultureInfo("en-CA"))
                    Case "System.Int64"
                        aryColValues(i) = CType(row(i), Int64).ToString(New CultureInfo("en-CA"))
                    Case "System.Single"
                        aryColValues(i) = CType(row(i), Single).ToString(New CultureInfo("en-CA"))
                    Case "System.Decimal"
                        aryColValues(i) = CType(row(i), Decimal).ToString(New CultureInfo("en-CA"))
                    Case "System.Double"
                        aryColValues(i) = CType(row(i), Double).ToString(New CultureInfo("en-CA"))
                    Case "System.Boolean"
                        aryColValues(i) = CType(row(i), Boolean).ToString(New CultureInfo("en-CA"))
                    Case Else
                        ' Every other type is converted to String and quoted, with embedded quotes
                        ' doubled: O'Neil becomes 'O''Neil'. A DateTime column also takes this
                        ' path.
                        aryColValues(i) = "'" & CType(row(i), String).Replace("'", "''") & "'"

                End Select
            End If
        Next

        ' Values appear in column index order, matching the column list from GetColHeaders.
        Return "values (" & String.Join(", ", aryColValues) & ")"

    End Function


    <VBXmlCommentAttribute("Exports the content of a source data table into an excel file")>
    Public Sub AdoExcelWriter()
        ' The command will be used to execute the INSERT queries
        Dim command As Microsoft.Data.Odbc.OdbcCommand
        Dim createHeadersCmd As Microsoft.Data.Odbc.OdbcCommand
        Dim connxion As Microsoft.Data.Odbc.OdbcConnection

        ' This is where we'll insert the data, row by row most probably'
        Dim strColHeaders As String

        ' Connect only builds the connection; Open runs inside the Try, so an ODBC failure while
        ' opening is reported by the Catch.
        connxion = Me.Connect()

        createHeadersCmd = New Microsoft.Data.Odbc.OdbcCommand
        command = New Microsoft.Data.Odbc.OdbcCommand

        ' Start interacting with the file
        Try
            connxion.Open()

            ' 1 - Command is to be used to CREATE TABLE [Sheet1]....
            createHeadersCmd.Dispose()
            ' The placeholder command is replaced by one bound to the now-open connection and
            ' carrying the CREATE TABLE text. The table must exist before any INSERT targets it.
            createHeadersCmd = New Microsoft.Data.Odbc.OdbcCommand(CmdCreateHeaders(), connxion)

            createHeadersCmd.ExecuteNonQuery()

            ' 2 - Get the column headers'
            strColHeaders = GetColHeaders()
            ' One command object serves every row; only its CommandText changes per row.
            command.Connection = connxion


            ' Read the rows and insert data into the worksheet
            Dim row As DataRow

            For Each row In _srcDT.Rows
                ' Example: the prefix "INSERT INTO [sheet1$]([Id], [Name]) " plus "values (7,
                ' 'Ann')".
                command.CommandText = strColHeaders & GetRow(row)

                command.ExecuteNonQuery() 'Run the command

                RaiseEvent RowWrittenEvent()
            Next


        Catch excelException As Microsoft.Data.Odbc.OdbcException
            ' Only ODBC failures are caught here. The message goes to the console and a dialog,
            ' rows already inserted stay in the file, and the method returns normally. Other
            ' exception types propagate after Finally runs.
            Console.WriteLine(excelException.Message.ToString())
            MessageBox.Show(excelException.Message, "Exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success and failure alike, releasing both commands and closing the
            ' connection.
            command.Dispose()
            createHeadersCmd.Dispose()
            connxion.Close()
        End Try

    End Sub


    ''' <summary>
    ''' A new file name takes effect at the next Connect, that is, on the next AdoExcelWriter call.
    ''' </summary>
    <VBXmlCommentAttribute("Property to manipulate or get the value of _desFileName")>
    Public Property FileName() As String
        Get
            Return _desFileName
        End Get
        Set(ByVal Value As String)
            _desFileName = Value
        End Set
    End Property

    <VBXmlCommentAttribute("Property to manipulate or get the value of _srcDT")>
    Public Property Dt() As DataTable
        Get
            Return _srcDT
        End Get
        Set(ByVal Value As DataTable)
            _srcDT = Value
        End Set
    End Property

    <VBXmlCommentAttribute("Property to manipulate or get the value of _sheetNum")>
    Public Property Sheet() As String
        Get
            Return _sheet
        End Get
        Set(ByVal Value As String)
            ' Spaces are stripped, so "My Sheet" is stored as "MySheet".
            _sheet = Value.Replace(" ", "")
        End Set
    End Property


End Class
