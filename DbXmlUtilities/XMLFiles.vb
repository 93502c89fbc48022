' Imported by 020 (Imports DbXmlUtilities.XMLFiles); no member of it is called.
Public Class XMLFiles
End Class
