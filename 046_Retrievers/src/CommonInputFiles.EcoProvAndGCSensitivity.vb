Imports System.Text
Imports System.IO

Partial Public Class CommonInputFiles
    Inherits BaseRetriever

#Region "Declarations"
#End Region

#Region "Instance Methods"

    Private Sub createEcoProv(ByVal RunDOMTurnoverScenarioID As Integer)
        'Create file 'ecoprov.txt'
        Dim currEcoBoundary As EcoBoundary
        Dim sb = New StringBuilder
        Dim boundaryProps = New ArrayList  'of EcoBoundary, use first and last for this turnover scenario
        Dim NeedParamFlag As Boolean
        Dim FuelLoadFlag As Integer
        Dim MakeInvflag As Integer

        '------------tblRunDOMTurnoverEcoParameters
        sb.AppendFormat("{0} {1};", Retrievers.qryStrings.qrySoilDef2._qryEcoBoundaryProps, RunDOMTurnoverScenarioID)
        Me.getTable("tblRunDOMTurnoverEcoParameters", sb.ToString, -999)
        ' The same buffer then collects the file text, so the query text must be cleared first or
        ' it would start the file.
        sb.Length = 0 'clear the string buffer

        ' Each value section below writes one line per boundary, in this row order, after its
        ' dummy line.
        For Each row In Me.DS.Tables("tblRunDOMTurnoverEcoParameters").Rows
            'Gather EcoBoundary objects for this RunDOMTurnoverEcoParameters
            boundaryProps.Add(New EcoBoundary(row))
        Next row
        ' NeedParamFlag is never set True in this method, so the dummy name line and a leading "0"
        ' line in every value section are always written.
        NeedParamFlag = False   'Flag: there are more than 1 ecoprov, so need a dummy
        '------------tblNumEcoprov
        getTable("tblNumEcoprov", Retrievers.qryStrings.qryEcoprov._qryNumEcoprov, -999)

        ' The count line includes the dummy entry. For example, 3 ecoprovs give "4", while 0 or 1
        ' give "2".
        If CType(Me.DS.Tables("tblNumEcoprov").Rows(0)(0), Integer) > 1 Then
            sb.AppendFormat("{0} " & vbCrLf, CType(Me.DS.Tables("tblNumEcoprov").Rows(0)(0), Integer) + 1)
        Else
            sb.AppendFormat("2 " & vbCrLf)  'start with 2 ecoprov for dummy
            NeedParamFlag = False
        End If


        '------------tblEcoProvIDName
        getTable("tblEcoprovIDName", Retrievers.qryStrings.qryEcoprov._qryEcoprovIDName, -999)

        'append dummy
        If NeedParamFlag = False Then sb.AppendFormat("0 Dummy" & vbCrLf)
        For Each row In Me.DS.Tables("tblEcoprovIDName").Rows
            ' Spaces become underscores so each line stays two space-separated fields, ID and
            ' name.
            sb.AppendFormat("{0} {1}" & vbCrLf, row(0), CType(row(1), String).Replace(" ", "_"))
        Next row
        sb.Append(vbCrLf)
        'Write dummy values for each ecoprov.
        If NeedParamFlag = False Then sb.AppendFormat("0 " & vbCrLf)
        'Write average density of the DOM pool sizes in the ecological boundary
        'one line for each ecoprov
        For Each currEcoBoundary In boundaryProps
            ' Six fixed decimals are written, so 12.5 becomes "12.500000".
            sb.AppendFormat("{0} " & vbCrLf, Format(currEcoBoundary.AverageDOMPoolSize, "##0.000000"))
        Next currEcoBoundary

        'next line is the initial time (average age) for the DOM pool in this ecoprov
        sb.Append(vbCrLf)  'add blank line for comment: one line for each ecoprov

        If NeedParamFlag = False Then sb.AppendFormat("0 " & vbCrLf)

        ' Write average age of the DOM pool that can be used in the turnover equations
        For Each currEcoBoundary In boundaryProps
            ' Age is written in default string form, not in the fixed six-decimal format of the
            ' other sections.
            sb.AppendFormat("{0} " & vbCrLf, CType(currEcoBoundary.AverageAge, String))
        Next currEcoBoundary

        'next line is the flow rate (decay) in all cases for this ecoprov
        'one line for each ecoprov
        sb.Append(vbCrLf)  'add blank line for comment
        If NeedParamFlag = False Then sb.AppendFormat("0 " & vbCrLf)

        For Each currEcoBoundary In boundaryProps
            sb.AppendFormat("{0} " & vbCrLf, Format(currEcoBoundary.DecayMultiplier, "##0.000000"))
        Next currEcoBoundary

        'next line is the Flux rate (fall) in all cases for this ecoprov.
        ' This is a fraction based on 1/(Rotation(years) * 365(days/year) * 24(hours/day)).
        sb.Append(vbCrLf)  'add blank line for comment
        If NeedParamFlag = False Then sb.AppendFormat("0 " & vbCrLf)

        For Each currEcoBoundary In boundaryProps
            sb.AppendFormat("{0} " & vbCrLf, Format(currEcoBoundary.StemAnnualTurnOverRate, "##0.000000"))
        Next currEcoBoundary
        sb.Append(vbCrLf)

        FuelLoadFlag = Convert.ToInt32(_simMakelistAssumptionIDs.Item(1))
        MakeInvflag = 1
        ' Flag values 0 and 1 both mean no fuel load and also clear the inventory flag. Any other
        ' value is kept, with the inventory flag set to 1.
        If FuelLoadFlag = 1 Or FuelLoadFlag = 0 Then
            MakeInvflag = 0
            FuelLoadFlag = 0
        End If
        ' The last line is a constant 0, then the fuel and inventory flags. For example, a value
        ' of 2 gives "0 2 1" and a value of 1 gives "0 0 0".
        sb.AppendFormat("{0} {1} {2}", 0, FuelLoadFlag, MakeInvflag).AppendLine()

        'Write the lines to ecoprov.txt
        Dim sw As New StreamWriter(Path.Combine(Me._workingDirectory, "ecoprov.txt"), False)
        If sw IsNot Nothing Then
            sw.Write(sb.ToString)
            sw.Flush()
            sw.Close()
        Else
            Throw New IOException
        End If

    End Sub

    Private Sub createGrowthCurveSensitivity(ByVal RunGrowthMultiplierScenarioID As Integer)

        getTable("tblGCSens", Retrievers.qryStrings.qryGCSens.strGCSens & RunGrowthMultiplierScenarioID & Retrievers.qryStrings.qryGCSens.strGCSens2, -999)
        getTable("tblMaxGCIDSens", Retrievers.qryStrings.qryGCSens.strMaxGCID1 & RunGrowthMultiplierScenarioID & Retrievers.qryStrings.qryGCSens.strMaxGCID2, -999)

        'Write GCSens 
        Using sw As New StreamWriter(IO.Path.Combine(Me._workingDirectory, "gcsens.inf"), False)

        ' The first line is the maximum growth-curve ID; an empty result throws here.
        sw.Write(CType(Me.DS.Tables("tblMaxGCIDSens").Rows(0)(0), Integer).ToString + vbCrLf)
        For Each row In DS.Tables("tblGCSens").Rows
            ' One line per curve holds the ID and two multipliers with up to four decimals. For
            ' example, 1.23456 is written as "1.2346" and 1.0 as "1".
            sw.Write(CStr(CType(row(0), Integer)) + " " + CType(row(1), Double).ToString("#0.####") + " " + CType(row(2), Double).ToString("#0.####") + vbCrLf)
        Next
        sw.Close()
        End Using
    End Sub

#End Region

End Class
