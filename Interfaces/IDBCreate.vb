' A plug-in that creates or adds data to a project's input database.
Public Interface IDBCreate
    Function Run(ByVal DBPath As String, ByVal AIPath As String, ByRef log As ILog, ByVal ParamArray Parameters() As String) As Boolean
End Interface
