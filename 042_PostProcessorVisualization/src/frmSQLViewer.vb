Imports [Global].StringUtilities

Public Class frmSQLViewer

    Private _sql As SqlObject

    Private Sub initialize()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal sqlClause As SqlObject)
        ' The UI culture is set before initialize() because ApplyResources in InitializeComponent
        ' loads localized captions and layout for the current UI culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = ci
        initialize()

        ' The query is only stored here and is not shown until displaySQLClause is called.
        _sql = sqlClause
    End Sub

    ''' <summary>
    ''' Given an SQL-Clause Header (such as Select or From or Where or ...) and an SQL-Clause Body
    ''' such as tbl1.x = tbl2.y (which is a sqlstring body for a where sub clause),
    ''' this function puts together the header and the body (should a body exist)
    ''' </summary>
    ''' <returns>A portion under consideration of an SqlString. For example, a sub clause where clause. 
    ''' eg: clauseHeader = Where, clauseBody = PotentialOwnerCode = xyz AND Priority >0 will result in
    ''' sqlstring: Where PotentialOwnerCode = xyz AND Priority > 0</returns>
    <Welvevik.VB.Comments.VBXmlCommentAttribute("Given an SQL-Clause Header (such as Select or From or Where or ...) and an SQL-Clause Body such as tbl1.x = tbl2.y (which is a sqlstring body for a where sub clause), this function puts together the header and the body (should a body exist)")> _
    Private Function CreateSubClause(ByVal subClauseHeader As String, ByVal subClauseBody As String) As String
        ' A null or blank body returns an empty string, so its header is dropped as well.
        If subClauseBody IsNot Nothing AndAlso subClauseBody.Trim() <> "" Then
            Return subClauseHeader & vbNewLine & subClauseBody
        Else
            Return ""
        End If
    End Function

    Private Function FormatSQLString(ByVal sql As SqlObject) As String
        With sql
            ' Two line breaks follow every clause but the last, even an empty one. With only
            ' Select and From set, the text ends with eight line breaks.
            Return CreateSubClause("Select", .sSelect) & vbNewLine & vbNewLine & _
                    CreateSubClause("From", .sFrom) & vbNewLine & vbNewLine & _
                    CreateSubClause("Where", .sWhere) & vbNewLine & vbNewLine & _
                    CreateSubClause("Group By", .sGroupBy) & vbNewLine & vbNewLine & _
                    CreateSubClause("Having", .sHaving) & vbNewLine & vbNewLine & _
                    CreateSubClause("Order By", .sOrderBy)
        End With
    End Function

    Public Sub displaySQLClause()
        txtSQLClause.Text = ""
        ' The box is cleared first, so a null or blank query leaves it empty instead of showing
        ' the previous query.
        If _sql IsNot Nothing AndAlso _sql.ToString.Trim <> "" Then
            txtSQLClause.Text = FormatSQLString(_sql).ToString
        End If
    End Sub

    Public Sub displaySQLClause(ByVal sql As SqlObject)
        ' This replaces the stored query, so later parameterless calls show this one.
        _sql = sql
        displaySQLClause()
    End Sub
End Class
