' The project's classifiers and classifier values, as the forest-type picker lists them.
Namespace Database
    Public Class FTData
        Public Shared ReadOnly WILDCARD As String = "?"

        Public Shared Function Classifiers() As DataRow()
            Return GeneratedDataset.ClassifiersForm.Table.Select("", "ClassifierID")
        End Function

        Public Shared Function ClassifierValues(ByVal classifierID As Short) As DataRow()
            Return GeneratedDataset.ClassifierValuesForm.Table.Select("ClassifierID = " & classifierID, "ClassifierValueID")
        End Function
    End Class
End Namespace
