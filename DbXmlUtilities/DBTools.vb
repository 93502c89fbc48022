' Imported by 031 (Imports DbXmlUtilities.DBTools); no member of it is called.
Public Class DBTools
End Class
