' A plug-in of the Tools menu; Run returns the toolbox methods to call, each with its string arguments.
Public Interface IPreTool
    Function Run() As List(Of List(Of String))
End Interface
