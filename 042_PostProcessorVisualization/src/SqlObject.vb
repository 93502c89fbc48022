' One SQL statement kept as its clause bodies (no keywords), as the view editor builds and stores it.
<Serializable()> _
Public Class SqlObject
    Public sSelect As String = ""
    Public sFrom As String = ""
    Public sWhere As String = ""
    Public sGroupBy As String = ""
    Public sHaving As String = ""
    Public sOrderBy As String = ""

    ''' <summary>
    ''' The keyword order matches the body fields, so index k pairs a keyword with its body in both
    ''' the parser and ToString.
    ''' </summary>
    Private Shared ReadOnly _keywords() As String = {"SELECT", "FROM", "WHERE", "GROUP BY", "HAVING", "ORDER BY"}

    Public Sub New()
    End Sub

    Public Sub New(ByVal sql As SqlObject)
        ' Nothing leaves every body empty.
        If sql Is Nothing Then Return
        sSelect = sql.sSelect
        sFrom = sql.sFrom
        sWhere = sql.sWhere
        sGroupBy = sql.sGroupBy
        sHaving = sql.sHaving
        sOrderBy = sql.sOrderBy
    End Sub

    Public Shared Function TurnStringToSql(ByVal sqlString As String) As SqlObject
        Dim sql As New SqlObject
        sql.turnStringToSQLObject(sqlString)
        Return sql
    End Function

    Public Sub turnStringToSQLObject(ByVal sqlString As String)
        ' The scan tracks quotes ('…', "…" and […]) and parenthesis depth. A keyword opens a
        ' clause only at depth 0, outside quotes, at the start or after whitespace or ")". For
        ' example, "SELECT a, (SELECT b FROM t) FROM x WHERE y" gives "a, (SELECT b FROM t)", "x"
        ' and "y". Text before the first keyword is dropped, and a repeated keyword overwrites the
        ' earlier body.
        Dim bodies(_keywords.Length - 1) As String
        Dim current As Integer = -1
        Dim start As Integer = 0
        Dim depth As Integer = 0
        Dim quote As Char = Nothing
        Dim i As Integer = 0
        If sqlString Is Nothing Then sqlString = ""
        While i < sqlString.Length
            Dim c As Char = sqlString(i)
            If quote <> Nothing Then
                ' Inside a quote only its closing character matters, so keywords and parentheses
                ' there are ignored.
                If c = quote Then quote = Nothing
            ElseIf c = "'"c OrElse c = """"c Then
                quote = c
            ElseIf c = "["c Then
                quote = "]"c
            ElseIf c = "("c Then
                depth += 1
            ElseIf c = ")"c Then
                depth -= 1
            ElseIf depth = 0 AndAlso (i = 0 OrElse Char.IsWhiteSpace(sqlString(i - 1)) OrElse sqlString(i - 1) = ")"c) Then
                For k As Integer = 0 To _keywords.Length - 1
                    Dim kw As String = _keywords(k)
                    If KeywordAt(sqlString, i, kw) Then
                        If current >= 0 Then bodies(current) = sqlString.Substring(start, i - start).Trim
                        current = k
                        start = i + kw.Length
                        ' Set one short because i += 1 follows, so the scan resumes just after the
                        ' keyword.
                        i = start - 1
                        Exit For
                    End If
                Next
            End If
            i += 1
        End While
        ' The last clause runs to the end of the string. Clauses never found stay Nothing and
        ' become "" below.
        If current >= 0 Then bodies(current) = sqlString.Substring(start).Trim
        sSelect = If(bodies(0), "")
        sFrom = If(bodies(1), "")
        sWhere = If(bodies(2), "")
        sGroupBy = If(bodies(3), "")
        sHaving = If(bodies(4), "")
        sOrderBy = If(bodies(5), "")
    End Sub

    Private Shared Function KeywordAt(ByVal s As String, ByVal index As Integer, ByVal keyword As String) As Boolean
        ' Keywords match ignoring case, with any whitespace run between words, so "group   by"
        ' matches. The match must end at the string's end, whitespace, "(" or "[", so "SELECTED"
        ' does not match.
        Dim words() As String = keyword.Split(" "c)
        Dim pos As Integer = index
        For w As Integer = 0 To words.Length - 1
            If w > 0 Then
                If pos >= s.Length OrElse Not Char.IsWhiteSpace(s(pos)) Then Return False
                While pos < s.Length AndAlso Char.IsWhiteSpace(s(pos))
                    pos += 1
                End While
            End If
            If pos + words(w).Length > s.Length OrElse String.Compare(s.Substring(pos, words(w).Length), words(w), True) <> 0 Then Return False
            pos += words(w).Length
        Next
        Return pos >= s.Length OrElse Char.IsWhiteSpace(s(pos)) OrElse s(pos) = "("c OrElse s(pos) = "["c
    End Function

    ' The select list without aliases, as an ORDER BY body.
    Public Function OrderBySQLSelectClause() As String
        Dim body As String = If(sSelect, "").Trim
        ' "DISTINCT " is 9 characters long, which is the length removed here.
        If body.ToUpper.StartsWith("DISTINCT ") Then body = body.Substring(9).Trim
        Dim items As New ArrayList
        Dim depth As Integer = 0
        Dim quote As Char = Nothing
        Dim start As Integer = 0
        ' The loop goes one step past the end and reads a comma there, so the last item is also
        ' flushed. The i < body.Length test lets that comma flush even inside an unclosed quote.
        For i As Integer = 0 To body.Length
            Dim c As Char = If(i < body.Length, body(i), ","c)
            If quote <> Nothing AndAlso i < body.Length Then
                If c = quote Then quote = Nothing
            ElseIf c = "'"c OrElse c = """"c Then
                quote = c
            ElseIf c = "["c Then
                quote = "]"c
            ElseIf c = "("c Then
                depth += 1
            ElseIf c = ")"c Then
                depth -= 1
            ElseIf c = ","c AndAlso depth = 0 Then
                Dim item As String = body.Substring(start, i - start).Trim
                Dim asAt As Integer = item.ToUpper.LastIndexOf(" AS ")
                ' Only the last " AS " is cut, and only when no ")" follows it. "SUM(x) AS Total"
                ' becomes "SUM(x)", while "CAST(a AS int)" stays as it is.
                If asAt > 0 AndAlso item.IndexOf(")"c, asAt) < 0 Then item = item.Substring(0, asAt).Trim
                If item <> "" Then items.Add(item)
                start = i + 1
            End If
        Next
        Return String.Join(", ", CType(items.ToArray(GetType(String)), String()))
    End Function

    Public Overrides Function ToString() As String
        Dim bodies() As String = {sSelect, sFrom, sWhere, sGroupBy, sHaving, sOrderBy}
        Dim s As String = ""
        For k As Integer = 0 To bodies.Length - 1
            ' Blank bodies are skipped. With sSelect "a" and sFrom "t", the result is "SELECT a
            ' FROM t".
            If bodies(k) IsNot Nothing AndAlso bodies(k).Trim <> "" Then s &= _keywords(k) & " " & bodies(k).Trim & " "
        Next
        Return s.Trim
    End Function
End Class
