' For every tblInventory row, finds the default afforestation SVL attribute rows that match the
' cached eco boundary, admin boundary and the row's pre-type. Each match becomes one new
' tblSVLAttributes row, followed by two tblSVLBySpeciesType rows that carry its SVOID. GetData
' must run first: it loads the working tables into the shared retriever's dataset and sets the
' admin, eco and SPU ids that later queries build into their SQL. Any exception ends the whole
' run, and it is only logged.
Imports Retrievers
Public Class SVL_Writer
    ''' <summary>
    ''' One retriever for the whole class; every method reads and writes tables in _br.ds by the
    ''' names passed to getTable.
    ''' </summary>
    Dim _br As New BaseRetriever("")
    Dim row As DataRow

    Dim strSVLAttributes As String = "Select * from tblSVLAttributes"
    Dim strSVLBySpeciesType As String = "Select * from tblSVLBySpeciesType"
    Dim strInv As String = "Select * from tblInventory"

    ''' <summary>
    ''' These hold 0 until GetData calls getAdminID and getEcoID; getSPUID depends on both being set
    ''' first.
    ''' </summary>
    Dim _intSPUID As Integer
    Dim _intEcoID As Integer
    Dim _intAdminID As Integer


    Public Sub wSVLs()
        Try

            GetData()

            ' Inventory columns used: 2 is the classifier set id for the pre-type, 3 is the
            ' percent value, 4 is the bio id.
            For Each row In _br.ds.Tables("tblInventory").Rows
                'get the pretype from ClassifierSetValues where ClassifierID = 3
                'for each classifiersetid look up the name property and get the 
                'correspoinding pretypeid from tblAfforestationPreType based on tblInv.pretype == tblAfforestationPreType.pretypeTTL
                Dim _pTID As Integer = getPreTypeID(row.Item(2))  'classifiersetid

                ' The cached eco and admin ids and the looked-up pre-type id are concatenated
                ' straight into the filter.
                Dim strSQL As String = "SELECT tblSVLAttributesDefaultAfforestation.*, tblSVLAttributesDefaultAfforestation.EcoBoundaryID, tblSVLAttributesDefaultAfforestation.AdminBoundaryID, tblSVLAttributesDefaultAfforestation.PreTypeID " _
            & " FROM tblSVLAttributesDefaultAfforestation" _
            & " WHERE (((tblSVLAttributesDefaultAfforestation.EcoBoundaryID)=" & _intEcoID & ") AND ((tblSVLAttributesDefaultAfforestation.AdminBoundaryID)=" & _intAdminID & ") AND ((tblSVLAttributesDefaultAfforestation.PreTypeID)=" & _pTID & "))"
                _br.getTable("tblSVLDef", strSQL, -999)
                Dim rowDef As DataRow
                For Each rowDef In _br.ds.Tables("tblSVLDef").Rows
                    Dim newRow As DataRow
                    newRow = _br.ds.Tables("tblSVLAttr").NewRow 'Poscription 1
                    ' The id comes from the database maximum plus one. Because each row is
                    ' committed before the next one is built, the ids keep rising: with a
                    ' committed maximum of 41, this row gets 42 and the next gets 43.
                    newRow.Item(0) = getMaxSVOID()
                    newRow.Item(1) = 1
                    newRow.Item(2) = getSPUID()
                    newRow.Item(3) = row.Item(4) 'bioID
                    newRow.Item(4) = 8  ' userid
                    ' Default columns 12 through 25 are copied in order into attribute columns 5
                    ' through 18.
                    newRow.Item(5) = rowDef.Item(12)
                    newRow.Item(6) = rowDef.Item(13)
                    newRow.Item(7) = rowDef.Item(14)
                    newRow.Item(8) = rowDef.Item(15)
                    newRow.Item(9) = rowDef.Item(16)
                    newRow.Item(10) = rowDef.Item(17)
                    newRow.Item(11) = rowDef.Item(18)
                    newRow.Item(12) = rowDef.Item(19)
                    newRow.Item(13) = rowDef.Item(20)
                    newRow.Item(14) = rowDef.Item(21)
                    newRow.Item(15) = rowDef.Item(22)
                    newRow.Item(16) = rowDef.Item(23)
                    newRow.Item(17) = rowDef.Item(24)
                    newRow.Item(18) = rowDef.Item(25)
                    newRow.Item(19) = row.Item(2) 'pretype 
                    _br.ds.Tables("tblSVLAttr").Rows.Add(newRow)
                    ' Committed before the species rows are built, which point at this row's
                    ' SVOID.
                    _br.commitTbl(strSVLAttributes, "tblSVLAttr")

                    'Add SVLBySpeciesType for com and dec could have done this as a stored procedure
                    'but it would require input parameters
                    For i As Integer = 1 To 2
                        ' Column 1 takes the loop counter, so each attribute row gets one species
                        ' row with 1 and one with 2.
                        Dim newRowSP As DataRow = _br.ds.Tables("tblSVLBySp").NewRow
                        ' This links the species row to the parent attribute row's SVOID set
                        ' above.
                        newRowSP.Item(0) = newRow.Item(0)
                        newRowSP.Item(1) = i
                        newRowSP.Item(2) = 1
                        newRowSP.Item(3) = rowDef.Item(3)  'SVOT for com and dec
                        newRowSP.Item(4) = getSPUID()      'speciesID
                        newRowSP.Item(5) = getSPUID()      'speciesID
                        newRowSP.Item(6) = getSPUID()      'speciesID
                        newRowSP.Item(7) = row.Item(3)  ' % com
                        newRowSP.Item(8) = rowDef.Item(4) 'a
                        newRowSP.Item(9) = rowDef.Item(6) 'b
                        newRowSP.Item(10) = rowDef.Item(5) 'c
                        newRowSP.Item(11) = rowDef.Item(7) 'd
                        newRowSP.Item(12) = rowDef.Item(8) 'd1
                        newRowSP.Item(13) = rowDef.Item(9) 'd2
                        newRowSP.Item(14) = rowDef.Item(10) 'DBH
                        _br.ds.Tables("tblSVLBySp").Rows.Add(newRowSP)
                        ' The commit runs after each added row, not once per batch.
                        _br.commitTbl(strSVLBySpeciesType, "tblSVLBySp")
                    Next
                Next
            Next

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try
    End Sub

    Public Sub GetData()
        _br.getTable("tblInventory", strInv, -999)

        _br.getTable("tblSVLAttr", strSVLAttributes, -999)
        _br.getTable("tblSVLBySp", strSVLBySpeciesType, -999)
        getAdminID()
        getEcoID()
        getSPUID()
    End Sub

    Public Function getMaxSVOID() As Integer
        Dim tmpVal As Integer = _br.getSingleValue("SELECT Max(tblSVLAttributes.SVOID) AS MaxOfSVOID FROM tblSVLAttributes")
        Return tmpVal + 1
    End Function

    Public Function getSPUID() As Integer
        _br.getTable("tblTemp", "Select tblSPU.SPUID FROM tblSPU WHERE (((tblSPU.AdminBoundaryID)=" & _intAdminID & ") AND ((tblSPU.EcoBoundaryID)=" & _intEcoID & ")) GROUP BY tblSPU.SPUID", -999)
        ' This takes the first SPU id for the current admin and eco pair. With no match, Rows(0)
        ' throws, and wSVLs catches the exception.
        _intSPUID = _br.ds.Tables("tblTemp").Rows(0).Item(0)
        Return _intSPUID
    End Function

    Public Function getAdminID() As Integer
        ' The value is kept in _intAdminID, which the SPU and default-attribute queries filter on.
        _intAdminID = _br.getSingleValue("SELECT tblAdminBoundary.AdminBoundaryID FROM tblAdminBoundary")
    End Function

    Public Function getEcoID() As Integer
        _intEcoID = _br.getSingleValue("SELECT tblEcoBoundary.EcoBoundaryID FROM tblEcoBoundary")
    End Function

    Public Function getPreTypeID(ByVal intCSetID As Integer) As String
        ' Joins the set's classifier values to tblAfforestationPreType by name, limited to
        ' ClassifierID 3. Column 4 of the result is DefaultPreTypeID.
        Dim strSQL As String = "SELECT tblClassifierSetValues.ClassifierSetID, tblClassifierSetValues.ClassifierID, tblClassifierSetValues.ClassifierValueID, tblClassifierValues.Name, tblAfforestationPreType.DefaultPreTypeID " _
        & " FROM (tblClassifierSetValues INNER JOIN tblClassifierValues ON (tblClassifierSetValues.ClassifierID = tblClassifierValues.ClassifierID) AND (tblClassifierSetValues.ClassifierValueID = tblClassifierValues.ClassifierValueID)) INNER JOIN tblAfforestationPreType ON tblClassifierValues.Name = tblAfforestationPreType.Name " _
        & " WHERE(((tblClassifierSetValues.ClassifierSetID) = " & intCSetID & ") And ((tblClassifierSetValues.ClassifierID) = 3))"

        _br.getTable("tblPTID", strSQL, -999)

        ' Only the first joined row is used; if the set has no matching name, the exception ends
        ' the wSVLs run.
        Dim tmpVal As Integer = _br.ds.Tables("tblPTID").Rows(0).Item(4)
        Return tmpVal
    End Function
End Class
