' Shows an SqlObject as readable text in a rich text box, one section per clause. The public
' DisplaySQL stores the query and filter list in the public fields, merges them into a filtered
' query and hands that to the private overload, which builds each clause through CreateSubClause
' and appends them in Select, From, Where, Group By, Having, Order By order. ChangeFont can then
' restyle a found piece of text.
Imports [Global].StringUtilities
Imports System.Text.RegularExpressions

Public Class ucSQLViewer

    Public sql As SqlObject
    Public appliedFiltersList As ArrayList

    Public Sub New()
        ' The UI culture is set before InitializeComponent so the designer's resources load for
        ' that culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = ci
        InitializeComponent()
        sql = New SqlObject
        appliedFiltersList = New ArrayList

    End Sub

    Public Sub DisplaySQL(ByVal sql As SqlObject, ByVal appliedFiltersList As ArrayList)
        Me.sql = sql
        Me.appliedFiltersList = appliedFiltersList

        ' The box shows this merged query, not the unfiltered one kept in Me.sql.
        Dim _filteredSql As SqlObject = SQLStringANDFilterString(sql, appliedFiltersList, ucRRDBofOptionsManager.GetInstance.rrdbFullPathnName)
        DisplaySQL(_filteredSql)
    End Sub

    Private Sub DisplaySQL(ByVal sql As SqlObject)
        rtxtSQL.Clear()
        If sql IsNot Nothing AndAlso sql.ToString.Trim <> "" Then
            With sql
                Dim sSelect As String = CreateSubClause("Select", .sSelect)
                Dim sFrom As String = CreateSubClause("From", .sFrom)
                Dim sWhere As String = CreateSubClause("Where", .sWhere)
                Dim sGroupBy As String = CreateSubClause("Group By", .sGroupBy)
                Dim sHaving As String = CreateSubClause("Having", .sHaving)

                Dim sOrderBy As String = CreateSubClause("Order By", .sOrderBy)

                rtxtSQL.AppendText(sSelect)
                rtxtSQL.AppendText(sFrom)
                rtxtSQL.AppendText(sWhere)
                rtxtSQL.AppendText(sGroupBy)
                rtxtSQL.AppendText(sHaving)
                rtxtSQL.AppendText(sOrderBy)

                Dim boldFont As Font = New Font(rtxtSQL.Font, FontStyle.Bold)
                boldFont.Dispose()

            End With
        End If
    End Sub

    ''' <summary>
    ''' Example: ("Where", "a = 1") gives "Where", newline, "a = 1", then two newlines; a blank or
    ''' Nothing body gives "", so that clause is left out.
    ''' </summary>
    Private Function CreateSubClause(ByVal subClauseHeader As String, ByVal subClauseBody As String) As String
        If subClauseBody IsNot Nothing AndAlso subClauseBody.Trim() <> "" Then
            Return subClauseHeader & vbNewLine & subClauseBody & vbNewLine & vbNewLine
        Else
            Return ""
        End If
    End Function

    Public Sub ChangeFont(ByRef rtb As RichTextBox, ByVal textToBoldify As String, ByVal desiredFont As Font)
        Try
            If rtb IsNot Nothing AndAlso textToBoldify IsNot Nothing AndAlso desiredFont IsNot Nothing AndAlso textToBoldify.Trim <> "" AndAlso rtb.Find(textToBoldify) >= 0 Then

                ' Any exception here is swallowed and leaves the text styling unchanged.
                rtb.SelectionStart = rtb.Find(textToBoldify, RichTextBoxFinds.WholeWord)
                rtb.SelectionLength = textToBoldify.Length
                rtb.SelectionFont = desiredFont
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
