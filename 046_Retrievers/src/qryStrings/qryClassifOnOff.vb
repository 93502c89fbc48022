' Classifier on/off switches (model.inf classifier flags).
Namespace qryStrings
Public Class qryClassifOnOff
    Public Shared _qryClassifOnOff As String = "SELECT tblClassifiersOnOff.ClassifierID, tblClassifiersOnOff.OnOffSwitch FROM tblClassifiersOnOff ORDER BY tblClassifiersOnOff.ClassifierID"
End Class
End Namespace
