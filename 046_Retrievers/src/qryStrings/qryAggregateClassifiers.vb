' Holds one complete SQL statement that lists every classifier, aggregate and value link, sorted
' so that rows for the same classifier and aggregate arrive together.
Namespace qryStrings
Public Class qryAggregateClassifiers
    Public Shared qryAggregateClassifiersLookup As String = "SELECT tblClassifierAggregateLookup.ClassifierID, tblClassifierAggregateLookup.AggregateID, tblClassifierAggregateLookup.ClassifierValueID FROM tblClassifierAggregateLookup ORDER BY tblClassifierAggregateLookup.ClassifierID, tblClassifierAggregateLookup.AggregateID, tblClassifierAggregateLookup.ClassifierValueID"
End Class
End Namespace
