Imports StringUtilities
Imports Welvevik.VB.Comments

<VBXmlComment("Combines two SQLStrings into one")> _
Public Class SQLCombiner

    ''' <summary>
    ''' An empty or Nothing side drops out. Sides equal after trimming, case-insensitively, keep
    ''' one copy, so "A" and "a " give "A", while "x" and "y" with "," give "x , y".
    ''' </summary>
    Private Shared Function CombineSubClause(ByVal subClause1 As String, ByVal subClause2 As String, ByVal combiningString As String) As String
        If Not subClause1 Is Nothing AndAlso subClause1 <> "" Then
            If Not subClause2 Is Nothing AndAlso subClause2 <> "" Then
                ' if they are the same, just use one, otherwise make me some sql
                If (subClause2.ToUpper.Trim <> subClause1.ToUpper.Trim) Then
                    Return (subClause1.Trim + " " + combiningString.Trim + " " + subClause2.Trim)
                Else
                    Return subClause1.Trim
                End If
            Else
                Return subClause1.Trim
            End If
        Else
            If Not subClause2 Is Nothing AndAlso subClause2 <> "" Then
                Return subClause2.Trim
            Else
                Return ""
            End If
        End If
    End Function


    ''' <summary>
    ''' Merges each clause of the two objects with "," (WHERE and HAVING with "AND"), collapsing
    ''' identical clauses. Both arguments must be non-Nothing.
    ''' </summary>
    Public Shared Function Combine(ByVal sql1 As SqlObject, ByVal sql2 As SqlObject, Optional ByRef combinedSQLString As String = "") As SqlObject
        ' Clean
        Dim sqlCmbr As SQLCombiner = New SQLCombiner
        Dim sqlResult As SqlObject = New SqlObject

        With sqlResult
            .sSelect = CombineSubClause(sql1.sSelect, sql2.sSelect, ",")
            .sFrom = CombineSubClause(sql1.sFrom, sql2.sFrom, ",")
            .sWhere = CombineSubClause(sql1.sWhere, sql2.sWhere, "AND")
            .sGroupBy = CombineSubClause(sql1.sGroupBy, sql2.sGroupBy, ",")
            .sHaving = CombineSubClause(sql1.sHaving, sql2.sHaving, "AND")
            .sOrderBy = CombineSubClause(sql1.sOrderBy, sql2.sOrderBy, ",")
        End With

        Return sqlResult
    End Function

End Class
