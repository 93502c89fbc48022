Option Explicit On
Option Strict On

Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.Threading
Imports System.Drawing
Imports Interfaces

Imports [Global]
Imports Logger.EnumModule

''' <summary>
''' Provides a Singleton Log class.
''' </summary>
Public Class Log
    Implements IShowMessage

    ''' <summary>
    ''' the one and only instance of the Log class
    ''' </summary>
    Private Shared _theInstance As Log

    ''' <summary>
    ''' delegate to support an event if the event is lost
    ''' </summary>
    Public Delegate Sub LogNotSavedEventEventHandler()
    Public Shared Event LogNotSavedEvent As LogNotSavedEventEventHandler


    ''' <summary>
    ''' private constructor, so the instances cannot be created externally
    ''' </summary>
    Private Sub New()
        ' Reading LogForm here creates the form through frmLog.getInstance. ResetLogForm then
        ' clears the field when that form closes.
        AddHandler LogForm.Closed, AddressOf ResetLogForm
    End Sub


    ''' <summary>
    ''' provides access to the only instance of the Log class
    ''' </summary>
    Public Shared Function getInstance() As Log
        ' When no instance exists, a separate thread is started to construct it, and the
        ' caller waits below for that thread to store it.
        If _theInstance Is Nothing Then
            _thread = New Threading.Thread(AddressOf SpawnLoggerOnThread)
            _thread.Start()
        End If

        ' Blocks the calling thread, checking every millisecond, and returns only once
        ' SpawnLoggerOnThread has assigned the instance.
        Do While _theInstance Is Nothing
            Threading.Thread.Sleep(1)
        Loop

        Return _theInstance
    End Function

    ''' <summary>
    ''' Brings a message to the user's attention
    ''' </summary>
    ''' <param name="e">the error to display</param>
    Public Function showMessage(ByVal e As System.Exception) As System.Windows.Forms.DialogResult Implements IShowMessage.showMessage
        ' When not interactive, the exception text goes to the log at Info priority instead of
        ' a dialog. OK is returned so the caller continues as if the user had acknowledged it.
        If Not Me.IsInteractive Then
            Log.WriteLine(e.ToString, LogIcons.Info)
            Return DialogResult.OK
        End If

        Return [Global].StringUtilities.getInstance().showMessage(e)
    End Function

    Public Function showMessage(ByVal key As String, ByVal isKey As Boolean) As DialogResult Implements IShowMessage.showMessage
        ' The key is resolved to its localized text before either route is taken.
        Dim message As String = [Global].StringUtilities.GetStringResource(key)

        If Not Me.IsInteractive Then
            Log.WriteLine(message, LogIcons.Info)
            Return DialogResult.OK
        End If

        Return [Global].StringUtilities.getInstance().showMessage(message)
    End Function

    ''' <summary>
    ''' Brings a message to the user's attention
    ''' </summary>
    ''' <param name="message">The message to show</param>
    Public Function showMessage(ByVal message As String) As DialogResult Implements IShowMessage.showMessage
        If Not Me.IsInteractive Then
            Log.WriteLine(message, LogIcons.Info)
            Return DialogResult.OK
        End If

        Return [Global].StringUtilities.getInstance().showMessage(message)
    End Function

    ''' <summary>
    ''' Brings a message to the user's attention
    ''' </summary>
    ''' <param name="message">the message to be displayed</param>
    ''' <param name="messageBoxTitle">the text in the title bar</param>
    ''' <param name="buttons">one or more of the Windows.Forms.MessageBoxButtons enumeration values</param>
    Public Function showMessage(ByVal message As String, ByVal messageBoxTitle As String, ByVal buttons As MessageBoxButtons) As DialogResult Implements IShowMessage.showMessage
        ' The overloads that take a title and buttons always show a dialog, regardless of
        ' IsInteractive.
        Return [Global].StringUtilities.getInstance().showMessage(message, messageBoxTitle, buttons)
    End Function


    ''' <summary>
    ''' Brings a message to the user's attention
    ''' </summary>
    ''' <param name="message">the message to be displayed</param>
    ''' <param name="messageBoxTitle">the text in the title bar</param>
    ''' <param name="buttons">one or more of the Windows.Forms.MessageBoxButtons enumeration values</param>
    ''' <param name="icon">the icon to display in the message box</param>
    Public Function showMessage(ByVal message As String, ByVal messageBoxTitle As String, ByVal buttons As MessageBoxButtons,
                                ByVal icon As MessageBoxIcon) As DialogResult Implements IShowMessage.showMessage
        Return [Global].StringUtilities.getInstance().showMessage(message, messageBoxTitle, buttons, icon)
    End Function

    ''' <summary>
    ''' Brings a message to the user's attention
    ''' </summary>
    ''' <param name="message">the message to be displayed</param>
    ''' <param name="messageBoxTitle">the text in the title bar</param>
    ''' <param name="buttons">one or more of the Windows.Forms.MessageBoxButtons enumeration values</param>
    ''' <param name="icon">the icon to display in the message box</param>
    ''' <param name="defaultButton">the default button</param>
    Public Function showMessage(ByVal message As String, ByVal messageBoxTitle As String, ByVal buttons As MessageBoxButtons,
                                ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult Implements IShowMessage.showMessage
        Return [Global].StringUtilities.getInstance().showMessage(message, messageBoxTitle, buttons, icon, defaultButton)
    End Function

    ''' <summary>
    ''' The flag is stored on the StringUtilities instance, so it is shared with that object's
    ''' own showMessage calls.
    ''' </summary>
    Public Property IsInteractive() As Boolean Implements IShowMessage.IsInteractive
        Get
            Return [Global].StringUtilities.getInstance().IsInteractive
        End Get
        Set(ByVal value As Boolean)
            [Global].StringUtilities.getInstance().IsInteractive = value
        End Set
    End Property

    ''' <summary>
    ''' Specifies whether or not all logs are successfully saved
    ''' </summary>
    Public Shared ReadOnly Property Saved() As Boolean
        Get
            ' Reads the collection's shared flag. LogJamCollection.Add clears it and
            ' LogJamCollection.Save sets it.
            Return LogJamCollection.GetInstance.Saved
        End Get
    End Property

    ''' <summary>
    ''' Writes the specified message to the Log
    ''' </summary>
    ''' <remarks>Refer to the message localization strings</remarks>
    Public Shared Sub WriteLine(ByVal message As String, Optional ByVal priority As LogIcons = LogIcons.Info)
        ' The forwarder is detached while the entry is written and attached again at the end.
        ' After each call exactly one subscription remains, however often WriteLine runs.
        RemoveHandler LogJamCollection.GetInstance.NotSavedLogJamEvent, AddressOf LogNotSavedEventHandler
        ' The in-memory entry is a leading space, the general ("G") date and time in the
        ' current culture, a space, then the message.
        Dim sMessage As String = String.Format(" {0} {1}", System.DateTime.Now.ToString("G"), message)
        LogJamCollection.GetInstance.Add(New LogJam(sMessage, priority))
        Trace.WriteLine(sMessage)
        Dim sw As StreamWriter
        ' The text file is written on every call, even while the collection is disabled. It
        ' has a fixed name in the default project folder.
        Dim defaultLogFilePathInfo As String = IO.Path.Combine([Global].Options.DefaultProjectFilePath, "CBM-CFS3 log.txt")
        If Not File.Exists(defaultLogFilePathInfo) Then
            sw = File.CreateText(defaultLogFilePathInfo)
        Else
            sw = File.AppendText(defaultLogFilePathInfo)
        End If

        ' The file line carries only the long time of day, not the date.
        sw.WriteLine(String.Format("{0} : {1}", System.DateTime.Now.ToLongTimeString(), message))
        sw.Flush()
        ' The writer is closed on each call, so the file is not held open between messages.
        sw.Close()
        AddHandler LogJamCollection.GetInstance.NotSavedLogJamEvent, AddressOf LogNotSavedEventHandler
    End Sub

    ''' <summary>
    ''' Returns the focus to the log
    ''' </summary>
    Public Shared Sub Activate()
        LogForm.BringToFront()
        LogForm.Activate()
        LogForm.Focus()
    End Sub

    ''' <summary>
    ''' Hides the log
    ''' </summary>
    Public Shared Sub Hide()
        LogForm.Hide()
    End Sub

    ''' <summary>
    ''' Unhides the log
    ''' </summary>
    Public Shared Sub Show(Optional ByVal frmParent As Form = Nothing)
        If LogForm.Visible Then Return
        If frmParent Is Nothing Then LogForm.Show() Else LogForm.Show(frmParent)
    End Sub

    ''' <summary>
    ''' If ResetLogForm has cleared the field, a form is fetched again through
    ''' frmLog.getInstance.
    ''' </summary>
    Friend Shared Property LogForm() As frmLog
        Get
            If _frm Is Nothing Then _frm = frmLog.getInstance
            Return _frm
        End Get
        Set(ByVal Value As frmLog)
            _frm = Value
        End Set
    End Property

    ''' <summary>
    ''' Spawns the logger on its own thread
    ''' </summary>
    Private Shared Sub SpawnLoggerOnThread()
        ' Runs on the thread started by getInstance. The Log constructor reads LogForm, so the
        ' log form is also created on this thread.
        _theInstance = New Log
    End Sub

    ''' <summary>
    ''' the one only instance of the log form
    ''' </summary>
    Private Shared WithEvents _frm As frmLog

    ''' <summary>
    ''' private helper function that causes the Log form to be re-spawned
    ''' </summary>
    Private Shared Sub ResetLogForm(ByVal sender As Object, ByVal e As EventArgs) Handles _frm.Closed
        ' Dropping the closed form makes the next LogForm access fetch a form instead of
        ' reusing this one.
        _frm = Nothing
    End Sub

    Public Sub Clear()
        LogForm.Clear()
    End Sub


    Dim Shared _thread As Thread

    ''' <summary>
    ''' saves the in-memory log to the specified file
    ''' </summary>
    ''' <param name="fileName">a file</param>
    Public Shared Sub Save(ByVal fileName As String)
        ' Appends to fileName rather than overwriting it, and marks the log as saved.
        LogJamCollection.GetInstance.Save(fileName)
    End Sub

    ''' <summary>
    ''' helper function if the event if lost
    ''' </summary>
    Private Shared Sub LogNotSavedEventHandler()
        ' Re-raises the collection's NotSavedLogJamEvent as the shared LogNotSavedEvent.
        RaiseEvent LogNotSavedEvent()
    End Sub

    <STAThread()>
    Public Shared Sub Main()
        ' Writes four sample entries. The second one uses the default Info priority.
        WriteLine("alex was here", LogIcons.Info)
        WriteLine("sam was here")
        WriteLine("kim was here", LogIcons.Info)
        WriteLine("pat was here", LogIcons.Warning)
    End Sub


End Class

Public Module EnumModule

    Public Enum LogIcons
        [Error] = 0
        Info = 1
        Question = 2
        Warning = 3
        Failed = [Error]
        ErrorException = [Error]
        Error_log = [Error]
        Error_Renamed = [Error]
        Err = [Error]
        LOGFILE_ERROR = [Error]
        iconError = [Error]
        Error_Icon = [Error]
        Exception = [Error]
        ERROR_MESSAGE = [Error]
        LogError = [Error]
        errormessageicon = [Error]
        Critical = [Error]
        Errors = [Error]
        SevereError = [Error]
        ERRORICON = [Error]
        Icon_Error = [Error]
        Error_Red = [Error]
        cross = [Error]
        bad = [Error]
        Fatal = [Error]
        Failure = [Error]
        AttentionError = [Error]
        LogIconError = [Error]
        Information = Info
        text = Info
        Information_log = Info
        Normal = Info
        Detail = Info
        INFO_MESSAGE = Info
        Transaction = Info
        ImportantInformation = Info
        stepicon = Info
        okey = Info
        Success = Info
        Unknown = Info
        Exclamation = Warning
        AlertMessage = Warning
        sign_warning = Warning
        Warnings = Warning
        WarningGreen = Warning
    End Enum

    Public Const DEETool As LogIcons = LogIcons.Error

End Module

Public Class LogItem
    Inherits ListViewItem

    ''' <summary>
    ''' constructs a new log item with default information icon
    ''' </summary>
    ''' <param name="text">the text to add</param>
    Public Sub New(ByVal text As String)
        MyBase.New(text, LogIcons.Info)
    End Sub

    ''' <summary>
    ''' constructs a new log item for the Log Form
    ''' </summary>
    ''' <param name="text">the text to add</param>
    ''' <param name="imageIndex">the image (priority) to display</param>
    Public Sub New(ByVal text As String, ByVal imageIndex As LogIcons)
        MyBase.New(text, imageIndex)
    End Sub

End Class
