#Region "Imports statmenets"
#End Region


#Region "ResultsExplorer namespace"
#Region "ResultsExplorer class"
Public Class ResultsExplorer : Inherits ToolboxControls.Base
#Region "ResultsExplorer code"

#Region "ResultsExplorer members"

#End Region

#Region "ResultsExplorer constructor"
    ''' <summary>
    ''' Inherits everything from ToolboxControls.Base; this constructor and the class add nothing of
    ''' their own.
    ''' </summary>
    Sub New()
    End Sub
#End Region

#Region "ResultsExplorer properties"

#End Region

#Region "ResultsExplorer methods"

#End Region

#End Region



End Class
#End Region
#End Region
