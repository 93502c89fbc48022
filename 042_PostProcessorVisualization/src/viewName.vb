''' <summary>
''' Shared rules for view names: a name is rejected if it contains the tree path separator, '+', '-'
''' or '*'. Valid scans for each forbidden character. The two InvalidNameErrorMessage overloads list
''' those characters as quoted, comma-separated text: one uses fixed English wording, and the other
''' fills the localized "InvalidName" resource.
''' </summary>
Public Class viewName
    Shared treePathSeparator As String = "\"
    ''' <summary>
    ''' Shared fields initialize in declaration order, so treePathSeparator already holds "\" when
    ''' this array is built.
    ''' </summary>
    Public Shared _listOfUnacceptableChars() As Char = {CChar(treePathSeparator), "+"c, "-"c, "*"c}

    Public Shared Function Valid(ByVal str As String) As Boolean

        For Each c As Char In _listOfUnacceptableChars
            If str.IndexOf(c) >= 0 Then Return False
        Next

        Return True
    End Function

    Public Shared Function InvalidNameErrorMessage() As String
        Dim returnString As String = ""
        For Each c As Char In _listOfUnacceptableChars
            returnString &= "'" & c & "', "
        Next
        If Not returnString Is Nothing AndAlso returnString.Length > 0 Then
            returnString = returnString.Remove(returnString.Length - 2, 2)
        End If
        Return String.Format("Cannot contain any of the following characters: " & vbCrLf & returnString)
    End Function

    Public Shared Function InvalidNameErrorMessage(ByVal str As String) As String
        Dim returnString As String = ""
        For Each c As Char In _listOfUnacceptableChars
            returnString &= "'" & c & "', "
        Next
        If Not returnString Is Nothing AndAlso returnString.Length > 0 Then
            returnString = returnString.Remove(returnString.Length - 2, 2)
        End If

        ' The resource receives a line break as {0}, the rejected name plus a line break as {1},
        ' and the character list as {2}.
        Return String.Format(StringUtilities.GetStringResource("InvalidName"), vbCrLf, str & vbCrLf, returnString)


    End Function
End Class
