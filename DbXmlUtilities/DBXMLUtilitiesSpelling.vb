' The namespace as 002 spells it (using DBXMLUtilities;); it holds nothing that is called.
Namespace Global.DBXMLUtilities
    Friend Class NamespaceSpelling
    End Class
End Namespace
