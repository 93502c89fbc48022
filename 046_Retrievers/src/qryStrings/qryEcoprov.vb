' Ecological boundaries of the project (ecoprov.txt).
Namespace qryStrings
Public Class qryEcoprov
    ''' <summary>
    ''' A single row holding the number of eco boundaries; the next query lists their IDs and names
    ''' in ID order.
    ''' </summary>
    Public Shared _qryNumEcoprov As String = "SELECT Count(tblEcoBoundary.EcoBoundaryID) AS CountOfEcoBoundaryID FROM tblEcoBoundary"
    Public Shared _qryEcoprovIDName As String = "SELECT tblEcoBoundary.EcoBoundaryID, tblEcoBoundary.EcoBoundaryName FROM tblEcoBoundary ORDER BY tblEcoBoundary.EcoBoundaryID"
End Class
End Namespace
