' Passes the disturbance-event view refresh on to ctrGraphSummary's add-or-edit update method.
Imports System.Data.SqlClient
Imports StringUtilities

Module UpdateUtils

    Public Sub UpdateDistEventView()
        ctrGraphSummary.UpdateDistEventViewForAddingOrEditing()
    End Sub

End Module
