' Growth curve parameters (gc.par).
Namespace qryStrings
Public Class qryGCPAR
    ''' <summary>
    ''' GCID and the curve's maximum age.
    ''' </summary>
    Public Shared strGCPAR As String = "SELECT tblGC.GCID, tblGC.MaxAge FROM tblGC ORDER BY tblGC.GCID"
End Class
End Namespace
