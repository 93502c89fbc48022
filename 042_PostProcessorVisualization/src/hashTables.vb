' Builds module-level lookup tables shared by the rest of the program: fixed parent and child
' codes, a key-to-value map of table names read from the rules database's tblTableNames, and
' numbered positions for query-rule field names; _hstDBPath is declared but not filled here.
' createHastTables fills the three tables once per run and reports any failure in a message box.
Option Strict On
Option Explicit On

Imports System.Exception

Module hashTables
    Public _hstParentChild As New Hashtable
    Public _hstTableNames As New Hashtable
    Public _hstDBRulesFormat As New Hashtable
    Public _hstDBPath As New Hashtable

    Public Sub hashParentChild()
        _hstParentChild.Clear()
        _hstParentChild.Add("parent", 1)
        _hstParentChild.Add("child", 2)
    End Sub

    Public Sub hashTableNames()
        Dim iFieldOrder As Integer
        Dim rulesDBC As dbConnector
        Dim irow As Int32
        Dim dtVariable As New DataTable

        rulesDBC = New dbConnector(visualrulesdbpath)

        _hstTableNames.Clear()
        dtVariable = rulesDBC.connectToDB("tblTableNames")

        While irow < dtVariable.Rows.Count
            iFieldOrder = 0
            ' Column 0 of each row becomes the key and column 1 the value; a repeated key makes
            ' Add throw, which the caller catches.
            _hstTableNames.Add(dtVariable.Rows(irow).Item(0), dtVariable.Rows(irow).Item(1))
            irow = irow + 1
        End While
    End Sub
    ''' <summary>
    ''' There is no Clear here, so a second call would throw on "qryID"; the static flag in
    ''' createHastTables prevents that.
    ''' </summary>
    Public Sub hashDBRulesFormat()
        _hstDBRulesFormat.Add("qryID", 0)
        _hstDBRulesFormat.Add("qryName", 1)
        _hstDBRulesFormat.Add("sqlSelect", 2)
        _hstDBRulesFormat.Add("sqlFrom", 3)
        _hstDBRulesFormat.Add("sqlWhere", 4)
        _hstDBRulesFormat.Add("sqlGroupBy", 5)
        _hstDBRulesFormat.Add("sqlHaving", 6)
        _hstDBRulesFormat.Add("sqlOrderBy", 7)
        _hstDBRulesFormat.Add("unit", 8)
    End Sub

    Public Sub createHastTables()
        ' The static flag keeps its value between calls and is set False only after all three
        ' fills succeed, so a failure leaves it True and the next call runs them again.
        Static boolCreateHashTables As Boolean = True

        Try
            If boolCreateHashTables Then
                hashParentChild()
                hashTableNames()
                hashDBRulesFormat()
                boolCreateHashTables = False
            End If
        Catch ex As Exception
            MsgBox(StringUtilities.GetStringResource("modExceptionMessage") & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Sub
End Module
