' Reads a text file as records made of a set number of lines, each followed by a set number of
' skipped lines, and returns each record as its whitespace-separated tokens. All methods share one
' StreamReader: open it through the constructor or TextFileName, optionally call
' SetRecordAttributes, then call ReadRecord until IsEOF.
Imports System.IO
Imports System.Text
Imports System.Diagnostics
Imports System.Text.RegularExpressions

Public Class RecordReader
	Implements IDisposable

	Private _file As System.IO.StreamReader
	Private _fileName As String
	Private _linesPerRecord As Integer = 1
	Private _numCRLFsBetweenRecs As Integer = 0
	Private _disposed As Boolean

	Public Sub New()
		Me._fileName = Nothing
		Me._file = Nothing
		Me._linesPerRecord = 1
		Me._numCRLFsBetweenRecs = 0
	End Sub

	Public Sub New(ByVal fileName As String)

		If Not File.Exists(fileName) Then

			CloseFile()

		End If

		Me._fileName = fileName
		Me._file = New StreamReader(fileName)
		Me._linesPerRecord = 1
		Me._numCRLFsBetweenRecs = 0

	End Sub

	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

	Public Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
		' Check for Is Not Disposed.
		If Not Me._disposed Then
			If disposing Then

				CloseFile()

			End If
		End If
		Me._disposed = True
	End Sub

	Public Property TextFileName() As String
		Get
			If Me._fileName Is Nothing Then
				Return ""
			Else
				Return Me._fileName
			End If
		End Get

		Set(ByVal Value As String)

			If Me._disposed Then Return

			If Not File.Exists(Value) Then

				CloseFile()

			End If

			' Any reader already open is closed before the new one replaces it.
			CloseFile()

			Me._fileName = Value
			Me._file = New StreamReader(Value)

			Trace.WriteLine("opening file: " + Me._fileName)

		End Set

	End Property

	Friend Sub CloseFile()

		If Not Me._file Is Nothing Then

			Me._file.Close()

			Trace.WriteLine("closing file: " + Me._fileName)

		End If

	End Sub

	Public Sub SetRecordAttributes(ByVal linesPerRecord As Integer, ByVal numCRLFsBetweenRecs As Integer)

		'we must read one record first to determine
		'the number of lines per record

		'also set the file pointer back to position 0
		If linesPerRecord < 1 And numCRLFsBetweenRecs < 1 Then

			CloseFile()
			Throw New ArgumentException("linesPerRecord and numCRLFsBetweenRecs cannot both be less than one.")

		End If

		' A positive linesPerRecord is used as given; otherwise the count is the number of lines
		' before the first blank line, so three lines and then a blank give 3.
		If linesPerRecord > 0 Then

			Me._linesPerRecord = linesPerRecord

		Else

			Me._linesPerRecord = 0

			' At end of file ReadLine returns Nothing, which VB string comparison treats as equal
			' to String.Empty, so the count stops there too.
			While Me._file.ReadLine() <> String.Empty

				Me._linesPerRecord += 1

			End While

			' The reader has already buffered ahead, so its buffer must be dropped as well as the
			' stream rewound, or the next read would continue from stale text.
			Me._file.DiscardBufferedData()
			Me._file.BaseStream.Seek(0, System.IO.SeekOrigin.Begin)

		End If

		Me._numCRLFsBetweenRecs = numCRLFsBetweenRecs

	End Sub

	Public Function IsEOF() As Boolean

		If Me._file Is Nothing Then Return Nothing

		If Me._file.Peek() = -1 Then

			Return True

		Else

			Return False

		End If

	End Function

	Public Function Percentage() As Double

		If Me._file Is Nothing Then Return Nothing

		Percentage = CType((Me._file.BaseStream.Position / Me._file.BaseStream.Length) * 100, Double)

	End Function

	''' <summary>
	''' lineToIgnore is a 1-based line number counted within this call; that line is read but not
	''' kept, and it does not count toward the record.
	''' </summary>
	Public Function ReadRecord(Optional ByVal lineToIgnore As Integer = 0) As Object()

		Dim i As Integer = Me._linesPerRecord 'Number of lines per record
		Dim strBuilder As New StringBuilder()
		Dim strReader As String
		Dim lineNum As Integer

		With Me._file

			Try

				Do While (Not (Me._file.Peek() = -1)) And (i > 0)

					lineNum = lineNum + 1
					strReader = Me._file.ReadLine()

					If lineNum <> lineToIgnore Then

						strBuilder.Append(strReader)
						strBuilder.Append(" "c)

						i = i - 1

					End If

				Loop

				i = Me._numCRLFsBetweenRecs

				Do While ((Not (Me._file.Peek() = -1)) And i > 0)
					Me._file.ReadLine()

					i = i - 1

				Loop

			Catch e As Exception

				System.Console.WriteLine("Error caught in RecordReader.vb, ReadRecord Method: " + ControlChars.CrLf + e.Message)
				Throw

			End Try

		End With

		' Lines are joined with spaces and then split on runs of whitespace, so lines "a b" and
		' "c" give {"a", "b", "c"}; if nothing was read, the result is one empty string.
		Return Regex.Split(strBuilder.ToString().Trim(), "\s+")

	End Function

	Protected Overrides Sub Finalize()
		MyBase.Finalize()

		CloseFile()

	End Sub

End Class
