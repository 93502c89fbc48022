' Classifier value lookup (classifierLookup.txt).
Namespace qryStrings
Public Class qryClassifLkp
    ''' <summary>
    ''' One row per classifier value: classifier ID, value ID.
    ''' </summary>
    Public Shared _qryClassifLkp As String = "SELECT tblClassifierValues.ClassifierID, tblClassifierValues.ClassifierValueID FROM tblClassifierValues " & _
                "ORDER BY tblClassifierValues.ClassifierID, tblClassifierValues.ClassifierValueID"
End Class
End Namespace
