Option Explicit On
Option Strict On

Imports System
Imports System.Collections
Imports System.IO
Imports System.Windows.Forms

''' <summary>
'''  Log entry class
''' </summary>
''' <remarks> the smallest component of a Log (containing its priority icon) </remarks>
Public Class LogJam

    '''<summary>
    ''' the priority of the jam
    ''' </summary>
    ''' <remarks>The lower the number, the higher the priority</remarks>
    Private _type As LogIcons

    ''' <summary>
    ''' the message or title of the log's item when displayed in the table
    ''' </summary>
    Private _msg As String

    ''' <summary>
    ''' construct a new LogJam from the specified text, using the default info icon
    ''' </summary>
    ''' <param name="text">the message or title</param>
    Public Sub New(ByVal text As String)
        ' Same as passing LogIcons.Info.
        MyClass.New(text, LogIcons.Info)
    End Sub

    ''' <summary>
    ''' construct a new LogJam from the specified text and type
    ''' </summary>
    ''' <param name="text">the message or title</param>
    ''' <param name="imageIndex">the priority icon index</param>
    Public Sub New(ByVal text As String, ByVal imageIndex As LogIcons)
        Message = text
        Type = imageIndex
    End Sub

    ''' <summary>
    ''' the message or title of the log's item when displayed in the table
    ''' </summary>
    Public Property Message() As String
        Get
            Return _msg
        End Get
        Set(ByVal value As String)
            _msg = value
        End Set
    End Property

    ''' <summary>
    ''' the priority of the jam
    ''' </summary>
    ''' <remarks>The lower the number, the higher the priority</remarks>
    Public Property Type() As LogIcons
        Get
            Return _type
        End Get
        Set(ByVal value As LogIcons)
            _type = value
        End Set
    End Property

End Class

''' <summary>
''' Log collection class
''' </summary>
''' <remarks> provides basic and advanced logging capability</remarks>
Public Class LogJamCollection
    Inherits System.Collections.CollectionBase
    ''' <summary>
    ''' Private, so the only instance comes from GetInstance.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' While False, Add discards entries without changing Saved or raising NewLogJamEvent.
    ''' </summary>
    Dim _enabled As Boolean = True

    Public Property Enabled() As Boolean
        Get
            Return _enabled
        End Get

        Set(ByVal value As Boolean)
            _enabled = value
        End Set
    End Property

    ''' <summary>
    ''' provides strongly-typed array-style access to the collection
    ''' </summary>
    Default Public Property Message(ByVal index As Integer) As String
        Get
            ' Returns only the text. Use item to get the entry with its priority. An index
            ' outside 0 to Count - 1 throws from the underlying list.
            Return CType(List(index), LogJam).Message
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException
        End Set
    End Property

    ''' <summary>
    ''' Returns the LogJam at the specified position
    ''' </summary>
    ''' <param name="index">An ordinal number greater than or equal to zero and less than the collection's Count</param>
    Public ReadOnly Property item(ByVal index As Integer) As LogJam
        Get
            Return CType(List(index), LogJam)
        End Get
    End Property

    ''' <summary>
    ''' Shared across the process. It starts True because an empty log has nothing to save.
    ''' </summary>
    Private Shared _saved As Boolean = True


    ''' <summary>
    ''' Specifies whether or not all logs are successfully saved
    ''' </summary>
    Public ReadOnly Property Saved() As Boolean
        Get
            Return _saved
        End Get
    End Property

    ''' <summary>
    ''' Delegate for new log jam event
    ''' </summary>
    Public Delegate Sub NewLogJamEventEventHandler(ByVal lj As LogJam)

    ''' <summary>
    ''' Raised on whichever thread called Add.
    ''' </summary>
    Public Event NewLogJamEvent As NewLogJamEventEventHandler

    Public Event NotSavedLogJamEvent As NotSavedLogJamEventEventHandler

    ''' <summary>
    ''' Delegate for new log not saved event
    ''' </summary>
    Public Delegate Sub NotSavedLogJamEventEventHandler()

    ''' <summary>
    ''' Add a new LogJam to the LogJamCollection
    ''' </summary>
    ''' <param name="lj">LogJam to add to the collection</param>
    Public Sub Add(ByVal lj As LogJam)
        If Enabled Then
            ' The entry is stored and Saved is cleared before the event is raised, so handlers
            ' already find the entry in the collection.
            List.Add(lj)
            _saved = False
            RaiseEvent NewLogJamEvent(lj)
        End If
    End Sub

    ''' <summary>
    ''' Save the in-memory logs to the specified file
    ''' </summary>
    ''' <param name="fileName">some file</param>
    Public Sub Save(ByVal fileName As String)
        ' AppendText creates a missing file. Saving to the same file twice writes every entry
        ' twice.
        Dim sw As StreamWriter = File.AppendText(fileName)
        Try
        For Each lj As LogJam In Me
            ' Entries from Log.WriteLine already start with a space, so a saved line reads
            ' "[WARNING] " plus a second space, then the timestamp and the text. A type
            ' outside the four values gets no prefix.
            Select Case lj.Type
                Case EnumModule.LogIcons.Error : sw.Write("[ERROR] ")
                Case EnumModule.LogIcons.Info : sw.Write("[INFO] ")
                Case EnumModule.LogIcons.Question : sw.Write("[QUESTION] ")
                Case EnumModule.LogIcons.Warning : sw.Write("[WARNING] ")
            End Select
            sw.WriteLine(lj.Message)
        Next
        sw.Flush()
        Finally
            sw.Close()
        End Try
        ' Set only after the writer is closed. An exception while writing leaves Saved False.
        _saved = True
    End Sub


    Private Shared _instance As LogJamCollection

    ''' <summary>
    ''' Gets the LogJamCollection Instance
    ''' </summary>
    Public Shared Function GetInstance() As LogJamCollection
        ' Created on first request, and every caller shares this one collection.
        If _instance Is Nothing Then
            _instance = New LogJamCollection()
        End If
        Return _instance
    End Function


End Class
