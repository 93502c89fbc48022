Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Text
Imports StringUtilities
Imports Exceptions

''' <summary>
''' Encapsulates reading from a source text file.
''' </summary>
Public Class RecordReader
    Implements IDisposable

    Private _file As StreamReader
    Private _fileName As String
    ''' <summary>
    ''' By default each single line is one record with no separator lines.
    ''' </summary>
    Private _linesPerRecord As Integer = 1
    Private _numCRLFsBetweenRecs As Integer = 0
    Private _disposed As Boolean

    ''' <summary>Default constructor.</summary>
    Public Sub New()
        _fileName = Nothing
        _file = Nothing
        _linesPerRecord = 1
        _numCRLFsBetweenRecs = 0
    End Sub

    ''' <summary>Instantiate a RecordReader associated with a fBilename.</summary>
    Public Sub New(ByVal fileName As String)
        If (Not File.Exists(fileName)) Then
            CloseFile()
            ExceptionState.State = ExceptionState.ExceptionStateValues.Reset
            Throw New RecordReaderException(String.Format(GetStringResource("PostLoaderError39"), fileName))
        End If
        Me._fileName = fileName
        Me._file = New StreamReader(fileName)
        _linesPerRecord = 1
        _numCRLFsBetweenRecs = 0
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If (Not Me._disposed) Then
            If (disposing) Then
                CloseFile()
            End If
        End If
        Me._disposed = True
    End Sub

    ''' <summary>Get or set the CBM output file this class is associated with.</summary>
    ''' <remarks>The full name includes path details (e.g., C:\folder\file.stuff)</remarks>
    Public Property TextFileName() As String
        Get
            If _fileName Is Nothing Then Return ""
            Return Me._fileName
        End Get
        Set(ByVal Value As String)
            If _disposed Then Exit Property
            ' A missing file closes the previous reader before throwing, and sets
            ' IgnorableException rather than Reset as the constructor does.
            If (Not File.Exists(Value)) Then
                CloseFile()
                ExceptionState.State = ExceptionState.ExceptionStateValues.IgnorableException
                Throw New RecordReaderException(String.Format(GetStringResource("PostLoaderError40"), Value))
            End If
            CloseFile()
            Me._fileName = Value
            ' Record attributes carry over to the new file. The reader stays open until
            ' Dispose, CloseFile or the next file is set.
            Me._file = New StreamReader(Value)
            Trace.WriteLine("opening file: " & _fileName)
        End Set
    End Property

    Friend Sub CloseFile()
        If Not (_file Is Nothing) Then
            _file.Close()
            _file = Nothing
            Trace.WriteLine("closing file: " & _fileName)
        End If
    End Sub


    ''' <summary>Set the CBM output file number of lines per record and number of CRLF's between records.</summary>
    ''' <param name="linesPerRecord">number of non-empty lines that comprise on record</param>
    ''' <param name="numCRLFsBetweenRecs">number of CRLF's between current record's last line and next record's first line</param>
    '''<remarks>SetRecordAttributes uses only one of its two parameters; if linesPerRecord is non-zero, numCRLFsBetweenRecs is ignored; if linesPerRecord is zero, numCRLFsBetweenRecs is used to check the file for a value for linesPerRecord.  In either case, linesPerRecord is used by RecordReader to know how much of the file to read as a record; 
    '''
    '''When setting numCRLFsBetweenRecs, the CRLF at end of last line of record not counted; eg., if 2 CRLF's occur between last data of last line of one record and the first data of the next record, pass in a 1.
    '''</remarks>
    Public Sub SetRecordAttributes(ByVal linesPerRecord As Integer, ByVal numCRLFsBetweenRecs As Integer)
        If _disposed Then
            ExceptionState.State = ExceptionState.ExceptionStateValues.Reset
            Throw New RecordReaderException(GetStringResource("PostLoaderError41"))
        End If

        ' With both values below 1 a record cannot be sized, so the file is closed and the
        ' call fails.
        If linesPerRecord < 1 And numCRLFsBetweenRecs < 1 Then
            CloseFile()
            ExceptionState.State = ExceptionState.ExceptionStateValues.Reset
            Throw New RecordReaderException(String.Format(GetStringResource("PostLoaderError42"), _fileName))
        End If

        'save linesPerRecord
        If linesPerRecord > 0 Then 'our case
            Me._linesPerRecord = linesPerRecord
        Else 'not used yet, code is here just in case we need to exercise it some day
            Me._linesPerRecord = 0
            ' Counts lines from the current position up to the first empty line; at end of
            ' file ReadLine returns Nothing, which VB string comparison treats as equal to "",
            ' so the loop stops there too. For "a", "b", "", "c" this gives 2. This branch is
            ' reached whenever linesPerRecord is below 1 and numCRLFsBetweenRecs is at least
            ' 1.
            While _file.ReadLine() <> String.Empty 'if linesPerRecord is 0, calculate linesPerRecord
                _linesPerRecord += 1
            End While
            'the following two statements must be done after determining the linesPerRecord; otherwise, linesPerRecord will be 0
            _file.DiscardBufferedData() 'done calculating linesPerRecord; seek back to beginning
            _file.BaseStream.Seek(0, SeekOrigin.Begin)
        End If

        _numCRLFsBetweenRecs = numCRLFsBetweenRecs
    End Sub

    ''' <summary>Checks to see if all the records have been read line.</summary>
    ''' <returns>true - if all records have been read<br />false - otherwise</returns>
    Public Function IsEOF() As Boolean
        If _file Is Nothing Then
            ExceptionState.State = ExceptionState.ExceptionStateValues.Reset
            Throw New RecordReaderException(GetStringResource("PostLoaderError43"))
        End If

        Return _file.Peek = -1
    End Function

    ''' <summary>Return the Percentage of the file ALREADY parsed.</summary>
    ''' <returns>the Percentage parsed</returns>
    Public Function Percentage() As Double
        If _file Is Nothing Then
            ExceptionState.State = ExceptionState.ExceptionStateValues.Reset
            Throw New RecordReaderException(GetStringResource("PostLoaderError44"))
        End If

        ' Uses the position of the underlying stream, which runs ahead of the lines returned
        ' because StreamReader reads in blocks, so this can reach 100 before IsEOF is true.
        ' Position 2500 of a 10000-byte file gives 25; an empty file gives NaN (0 / 0).
        Return _file.BaseStream.Position / _file.BaseStream.Length * 100
    End Function

    ''' <param name="LineToIgnore">index of the line that should not be added to the record. First line is 1 not 0. setting this param to zero implies there are no lines to be ignored and all lines should be added to the record</param>
    ''' <returns>a record</returns>
    ''' <summary>Return a record from this CBM Output File.</summary>
    Public Function ReadRecord(Optional ByVal lineToIgnore As Integer = Nothing) As Object()
        Dim tempLPR As Integer = _linesPerRecord
        Dim data As New StringBuilder
        Dim sLine As String

        If _file Is Nothing Then
            ExceptionState.State = ExceptionState.ExceptionStateValues.Reset
            Throw New RecordReaderException(GetStringResource("PostLoaderError45"))
        End If

        Dim currentLineNumber As Integer 'lineCounter used to track the line number on every iteration
        Try
            ' At end of file this stops early and the record comes back short.
            While (Not (_file.Peek() = -1)) And tempLPR > 0
                currentLineNumber += 1 'used to track the line number on every iteration
                sLine = _file.ReadLine 'put this line into sLine

                If lineToIgnore = currentLineNumber Then
                    'no-op: do Not add the record's data at this Line to theMonster
                Else : 'append the record's data at this Line to theMonster
                    data.Append(sLine)
                    data.Append(" "c)
                    tempLPR -= 1
                End If
            End While

            ' Zero or a negative separator count skips nothing.
            tempLPR = _numCRLFsBetweenRecs
            While (Not (_file.Peek() = -1)) And tempLPR > 0
                _file.ReadLine()
                tempLPR -= 1
            End While
        Catch ex As Exception
            ExceptionState.State = ExceptionState.ExceptionStateValues.Reset
            Throw New RecordReaderException(String.Format(GetStringResource("PostLoaderError45"), _fileName))
        End Try
        ' Lines are joined with spaces and split on any whitespace, so a field cannot contain
        ' spaces. Reading at end of file yields one empty string rather than an empty array.
        Return Regex.Split(data.ToString.Trim, "\s+")

    End Function
End Class
