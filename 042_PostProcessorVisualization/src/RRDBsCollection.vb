Imports System.IO
Imports System.Collections
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Soap

''' <summary>
''' Keeps the results databases under analysis in a single shared instance, keyed by simID and saved
''' to a SOAP file in the default project folder. Each Add, Modify, Remove or Referesh rewrites that
''' file and raises collectionModified.
''' </summary>
<Serializable()> Public Class RRDBsCollection
#Region "RRDBsCollection members"
    Private Shared _instance As RRDBsCollection
    Private _ht As Hashtable ' keeps list of RRDBs under analysis. Reason why the collection needs be kept persistent.
    Private _serializationPath As String

#End Region

#Region "RRDBsCollection constructors"
    ''' <summary>
    ''' Private so GetInstance is the only way in; the path must be set before Referesh, which reads
    ''' and rewrites that file.
    ''' </summary>
    Private Sub New()
        _serializationPath = System.IO.Path.Combine([Global].Options.DefaultProjectFilePath, "Current_ResultsList_UnderAnalysis.xml")
        Me.Referesh()
    End Sub
#End Region

#Region "Factory methods"
    ''' <summary>
    ''' The instance is created on the first call and the same one is returned afterwards.
    ''' </summary>
    Public Shared Function GetInstance() As RRDBsCollection
        If _instance Is Nothing Then
            _instance = New RRDBsCollection
        End If
        Return _instance
    End Function

    ''' <summary>
    ''' An unreadable file gives an empty table; writing straight back removes from the file any
    ''' entries Deserialize dropped as invalid.
    ''' </summary>
    Public Sub Referesh()
        Dim ht As Hashtable
        ht = Me.Deserialize()
        If ht Is Nothing Then
            _ht = New Hashtable
        Else
            _ht = ht
        End If
        Me.Serialize()
        RaiseEvent collectionModified()
    End Sub

#End Region

#Region "RRDBsCollection methods"
    ''' <summary>
    ''' An existing key is passed on to Modify, and Modify passes a missing key back to Add, so
    ''' either call inserts or replaces; the Exists check on each side keeps them from calling each
    ''' other again.
    ''' </summary>
    Public Sub Add(ByVal rrdbObj As DBDesc)
        If Me.ValidRRDB(rrdbObj) Then
            If Not Me.Exists(Key(rrdbObj)) Then
                _ht.Add(Key(rrdbObj), rrdbObj)
                Me.Serialize()
                RaiseEvent collectionModified()
            Else
                Me.Modify(rrdbObj)
            End If
        End If
    End Sub

    Public Sub Modify(ByVal rrdbObj As DBDesc)
        If Me.ValidRRDB(rrdbObj) Then
            If Me.Exists(Key(rrdbObj)) Then
                _ht(Key(rrdbObj)) = rrdbObj
                Me.Serialize()
                RaiseEvent collectionModified()
            Else
                Me.Add(rrdbObj)
            End If
        End If
    End Sub

    Public Sub Remove(ByVal rrdbObj As DBDesc)
        If Me.Exists(Key(rrdbObj)) Then
            _ht.Remove(Key(rrdbObj))
            Me.Serialize()
            RaiseEvent collectionModified()
        End If
    End Sub

    ''' <summary>
    ''' Returns the live table; changes made through it are neither saved nor announced by
    ''' collectionModified.
    ''' </summary>
    Public Function Table() As Hashtable
        Return _ht
    End Function

    Public Function RRDBs() As ArrayList
        Dim listOfRRDBs As New ArrayList
        Dim rrdbObj As DBDesc
        For Each rrdbObj In _ht.Values
            listOfRRDBs.Add(rrdbObj)
        Next
        Return listOfRRDBs
    End Function

    ''' <summary>
    ''' Returns the first match in hashtable order; a Nothing or blank path returns Nothing without
    ''' searching.
    ''' </summary>
    Public Function GetRRDBbyRRDBFullNamenPath(ByVal rrdbFulNamenPath As String) As DBDesc
        Dim rrdbObj As DBDesc
        If Not rrdbFulNamenPath Is Nothing AndAlso rrdbFulNamenPath.Trim <> "" Then
            For Each rrdbObj In _ht.Values
                If rrdbObj.SameDBPathnName(rrdbFulNamenPath) Then
                    Return rrdbObj
                End If
            Next
        End If
        Return Nothing
    End Function

    Public Function Exists(ByVal rrdb As DBDesc) As Boolean
        Return Me.Exists(Key(rrdb))
    End Function

    Private Sub Serialize()
        Dim stream As Stream
        Dim soapFormatter As SoapFormatter
        Dim ex As Exception

        ' The old file is deleted first so CreateNew can succeed; exceptions from the formatter
        ' are caught and ignored, leaving whatever was written.
        File.Delete(_serializationPath)
        stream = File.Open(_serializationPath, FileMode.CreateNew, FileAccess.Write)
        soapFormatter = New SoapFormatter
        Try
            soapFormatter.Serialize(stream, _ht)
        Catch ex
        Finally
            stream.Close()
        End Try
    End Sub

    Private Function Deserialize() As Hashtable
        Dim stream As Stream
        Dim soapFormatter As SoapFormatter
        Dim htnew As Hashtable
        Dim rrdb As DBDesc

        ' OpenOrCreate creates an empty file the first time; if deserializing raises
        ' SerializationException or XmlException, Nothing is returned.
        stream = File.Open(_serializationPath, FileMode.OpenOrCreate, FileAccess.Read)
        soapFormatter = New SoapFormatter
        Try
            htnew = soapFormatter.Deserialize(stream)
            ' Now  validate the records in the list. Required because file may reside on different computer.
            Dim tmpRRDBs As New ArrayList
            For Each rrdb In htnew.Values
                If Not Me.ValidRRDB(rrdb, False) Then
                    tmpRRDBs.Add(rrdb)
                End If
            Next
            For Each rrdb In tmpRRDBs
                htnew.Remove(rrdb.simID)
            Next
            Return htnew
        Catch ex As SerializationException
            Return Nothing
        Catch ex As Xml.XmlException
            Return Nothing
        Finally
            stream.Close()
        End Try
    End Function

    Private Function Key(ByVal rrdb As DBDesc) As Integer
        Return rrdb.simID
    End Function

    ''' <summary>
    ''' A key that maps to Nothing counts as absent.
    ''' </summary>
    Private Function Exists(ByVal key As Object) As Boolean
        If _ht Is Nothing OrElse _
            _ht(key) Is Nothing OrElse _
            Not _ht.Contains(key) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The quiet mode, used while loading the file, shows no invalid-file message, but an exception
    ''' thrown by Valid still reaches the Catch and is shown in either mode.
    ''' </summary>
    Private Function ValidRRDB(ByVal rrdb As DBDesc, Optional ByVal displayErrorMessage As Boolean = True) As Boolean
        Dim msg As String
        Try
            If Not displayErrorMessage Then
                Return rrdb IsNot Nothing AndAlso rrdb.Valid
            End If
            If rrdb Is Nothing Then Return False
            If Not rrdb.Valid() Then
                msg = rrdb.DBFileName & " " & [Global].StringUtilities.GetStringResource("InvalidCBMResultsDBFile") & ControlChars.NewLine & rrdb.DBFilePath
                MsgBox(msg)
                Return False
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

#End Region

#Region "Events and Delegates"
    Public Delegate Sub collectionModifiedEventHandler()
    Public Event collectionModified As collectionModifiedEventHandler
#End Region

End Class
