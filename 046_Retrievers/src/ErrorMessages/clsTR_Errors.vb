' Holds four shared message strings for retriever errors, each read once by key from the string
' resources when the class is first used.
Imports [Global]

Namespace ErrorMessages
    Public Class clsTR_Errors
        Public Shared strDT_Errors As String = StringUtilities.GetStringResource("TRERetrNoDist")
        Public Shared strAC_Errors As String = StringUtilities.GetStringResource("TRERetrNoAC")
        Public Shared strSPUGroup_Errors As String = StringUtilities.GetStringResource("TRERetrNoSPU")
        Public Shared strMT_Errors As String = StringUtilities.GetStringResource("TRERetrNoMgmt")
    End Class

End Namespace
