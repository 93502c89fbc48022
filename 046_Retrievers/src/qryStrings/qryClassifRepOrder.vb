' Classifier reporting order (repdOrder.txt).
Namespace qryStrings
Public Class qryClassifRepOrder
    ''' <summary>
    ''' Classifier ID and its reporting order, one row per classifier.
    ''' </summary>
    Public Shared _qryClassifRepOrder As String = "SELECT tblClassifiers.ClassifierID, tblClassifiers.RepdOrderInd FROM tblClassifiers ORDER BY tblClassifiers.ClassifierID"
End Class
End Namespace
