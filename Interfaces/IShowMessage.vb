' Brings a message to the user's attention (implemented by Logger.Log).
Public Interface IShowMessage
    ''' <summary>
    ''' Overloads run from an exception alone up to the full set of message-box options: text,
    ''' title, buttons, icon and default button. Each returns the DialogResult, so a caller can
    ''' branch on the user's answer.
    ''' </summary>
    Function showMessage(ByVal e As Exception) As DialogResult
    ''' <summary>
    ''' Both this overload and the one below take one string first; the extra isKey Boolean is what
    ''' makes their signatures differ.
    ''' </summary>
    Function showMessage(ByVal key As String, ByVal isKey As Boolean) As DialogResult
    Function showMessage(ByVal message As String) As DialogResult
    Function showMessage(ByVal message As String, ByVal messageBoxTitle As String, ByVal buttons As MessageBoxButtons) As DialogResult
    Function showMessage(ByVal message As String, ByVal messageBoxTitle As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
    Function showMessage(ByVal message As String, ByVal messageBoxTitle As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
    Property IsInteractive() As Boolean
End Interface
