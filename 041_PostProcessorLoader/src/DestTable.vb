''' <summary>A wrapper classs for the DataTable.</summary>
Public Class DestTable

#Region "GetSetMethods"
    '$I Part of DestDb Class
    '$N GetSetMethods

    Private _tblData As System.Data.DataTable
#End Region
#Region "Methods"
    '$I Part of DestDb Class
    '$N Methods

    ''' <summary>Create a new DataTable.</summary>
    ''' <param name="dt">the DataTable for DestTable to impersonate</param>
    Public Sub New(ByRef dt As System.Data.DataTable)
        ' Holds a reference to the caller's table, so rows made here use that table's schema.
        _tblData = dt
    End Sub

    ''' <summary>Creates a new record based on the schema of the DataTable.</summary>
    ''' <returns>the record that was just created</returns>
    ''' <remarks><!-- you cannot add the record in to the data table yet; it must have data if certain fields are set to NOT NULL</remarks>
    Public Function NewRecord() As Record
        ' NewRow gives a detached row with the table's columns; it is not in Rows until added.
        Dim dr As System.Data.DataRow = _tblData.NewRow

        ' The returned record wraps the detached row; adding it to the table is left to the
        ' caller.
        Return New DataRecord(dr)
    End Function

#End Region
#Region "Events"
    '$I Part of DestDb Class
    '$N Events
    '-- INSTRUCTIONS --
    'Put the Region/EndRegion items here for any events raised in this file.
    '-- HINT --
    'Add name of any associated Handles events to event definition
    'for easy maintenance.
#End Region
End Class
