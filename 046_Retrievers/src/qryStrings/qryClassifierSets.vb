' Holds one complete SQL statement returning every classifier set's classifier-value pairs, sorted
' by set and then classifier so that each set's rows are contiguous.
Namespace qryStrings
Public Class qryClassifierSets
    Public Shared qryClassifierSetValues As String = "SELECT tblClassifierSetValues.ClassifierSetID, tblClassifierSetValues.ClassifierID, tblClassifierSetValues.ClassifierValueID FROM tblClassifierSetValues ORDER BY tblClassifierSetValues.ClassifierSetID, tblClassifierSetValues.ClassifierID, tblClassifierSetValues.ClassifierValueID"
End Class
End Namespace
