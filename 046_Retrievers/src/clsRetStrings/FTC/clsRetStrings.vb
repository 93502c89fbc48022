' Holds the classifier table names and two fixed queries over those tables as shared strings.
Namespace clsRetStrings.FTC
    Public Class tblNames
        Public Shared tblClassifiers As String = "tblClassifiers"
        Public Shared tblClassifierValues As String = "tblClassifierValues"
        Public Shared tblClassifierSets As String = "tblClassifierSets"
        Public Shared tblClassifierSetValues As String = "tblClassifierSetValues"
        Public Shared tblMaxClassifiers As String = "tblMaxClassifiers"

    End Class

    Public Class tblQueryStrings

        ''' <summary>
        ''' With an inner join, a classifier that has no values yields no rows. Each value row
        ''' carries its classifier's name and ID, and both tables contribute a column called Name.
        ''' </summary>
        Public Shared _qrytblClassifierValues As String = _
         "SELECT tblClassifiers.Name, tblClassifiers.ClassifierID, " & _
         "tblClassifierValues.Name, tblClassifierValues.Description " & _
         "FROM tblClassifiers INNER JOIN tblClassifierValues ON tblClassifiers.ClassifierID = " & _
         "tblClassifierValues.ClassifierID"

        ''' <summary>
        ''' MAX returns null when tblClassifiers is empty.
        ''' </summary>
        Public Shared _qryMaxClassifiers As String = "SELECT Max(tblClassifiers.ClassifierID) AS " & _
                "MaxOfClassifierID FROM tblClassifiers"


    End Class
End Namespace
