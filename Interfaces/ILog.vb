' A host that takes log lines from a plug-in.
Public Interface ILog
    Sub WriteLog(ByVal logitem As String, Optional ByVal icon As Short = 1)
End Interface
