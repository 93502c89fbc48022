' Looks up the program's strings by key in the string table (StringTable*.txt compiled by 049) and shows messages.
Imports System.Globalization
Imports System.Resources

Namespace [Global]

    Public Class StringUtilities

        ''' <summary>
        ''' Strings come from the "StringTable" resources of this assembly.
        ''' </summary>
        Private Shared _resources As New ResourceManager("StringTable", GetType(StringUtilities).Assembly)
        Private Shared _ci As CultureInfo
        Private Shared _instance As StringUtilities
        Private _isInteractive As Boolean = True

        Protected Sub New()
        End Sub

        ''' <summary>The culture of the user interface: the saved start-up language until one is chosen.</summary>
        Public Shared Property ci() As CultureInfo
            Get
                ' The culture is resolved on first use from the current options, which are the
                ' toolbox options when none are loaded yet. A later change to StartupLanguage is
                ' not seen until ci is set.
                If _ci Is Nothing Then _ci = New CultureInfo(LanguageCulture(Options.getInstance("").StartupLanguage))
                Return _ci
            End Get
            Set(ByVal value As CultureInfo)
                _ci = value
            End Set
        End Property

        Private Shared Function LanguageCulture(ByVal language As String) As String
            ' A language not listed here, including "english", maps to en-CA.
            Select Case language
                Case "french" : Return "fr-CA"
                Case "russian" : Return "ru-RU"
                Case "spanish" : Return "es-MX"
                Case "polish" : Return "pl-PL"
                Case Else : Return "en-CA"
            End Select
        End Function

        ''' <summary>The string of that key in the language of ci; the key itself when the table lacks it.</summary>
        Public Shared Function GetStringResource(ByVal key As String) As String
            Dim s As String = Nothing
            ' ResourceManager falls back through parent cultures and returns Nothing when no
            ' culture has the key. A Nothing key returns Nothing.
            If key IsNot Nothing Then s = _resources.GetString(key, ci)
            If s Is Nothing Then Return key
            Return s
        End Function

        Public Shared Function getInstance() As StringUtilities
            ' One shared instance is created on first call.
            If _instance Is Nothing Then _instance = New StringUtilities
            Return _instance
        End Function

        Public Property IsInteractive() As Boolean
            Get
                Return _isInteractive
            End Get
            Set(ByVal value As Boolean)
                _isInteractive = value
            End Set
        End Property

        Public Function showMessage(ByVal e As Exception) As DialogResult
            ' The exception's message is shown under a title of its type name.
            Return MessageBox.Show(e.Message, e.GetType.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Function

        Public Function showMessage(ByVal message As String) As DialogResult
            Return MessageBox.Show(message)
        End Function

        Public Function showMessage(ByVal message As String, ByVal messageBoxTitle As String, ByVal buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(message, messageBoxTitle, buttons)
        End Function

        Public Function showMessage(ByVal message As String, ByVal messageBoxTitle As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(message, messageBoxTitle, buttons, icon)
        End Function

        Public Function showMessage(ByVal message As String, ByVal messageBoxTitle As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(message, messageBoxTitle, buttons, icon, defaultButton)
        End Function

    End Class

End Namespace

''' <summary>StringUtilities under the top-level name that callers also use (Imports StringUtilities, Global.StringUtilities, StringUtilities.Global.StringUtilities).</summary>
Public Class StringUtilities
    Inherits Global.Global.StringUtilities

    ''' <summary>
    ''' The nested class lets the name StringUtilities.Global.StringUtilities resolve to a subclass
    ''' of the same base.
    ''' </summary>
    Public Class [Global]
        Public Class StringUtilities
            Inherits Global.Global.StringUtilities
        End Class
    End Class

End Class
