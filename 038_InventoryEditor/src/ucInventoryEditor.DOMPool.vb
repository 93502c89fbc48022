Partial Public Class ucInventoryEditor
    Inherits System.Windows.Forms.UserControl

#Region "DateSetUpdated Event"
    Public Delegate Sub DatesetIsUpdatedEventHandler()
#End Region

#Region "Class Variables"
#End Region

#Region "Data Adapters For DOMPool"


#End Region


#Region "DOMPool"

    ''' <summary>
    ''' Constraints are off while the five tables load, so a table can be filled before the tables
    ''' its keys or relations point to. Turning them back on in the Finally re-checks every row and
    ''' can throw a ConstraintException there, outside the Catch.
    ''' </summary>
    Private Sub FillDataSetDOMPool(ByVal dataSet As DataSet)
        dataSet.EnforceConstraints = False
        Try
            ' If Open fails, the Catch shows the message and the Finally still runs. Close on a
            ' connection that is already closed does nothing.
            cn.Open()
            Me.OleDbDataAdaptertblSVLAttributes.Fill(dataSet, "tblSVLAttributes")
            Me.OleDbDataAdaptertblSVLAttributesDefaultAfforestation.Fill(dataSet, "tblSVLAttributesDefaultAfforestation")
            Me.OleDbDataAdaptertblSVLBySpeciesType.Fill(dataSet, "tblSVLBySpeciesType")
            Me.OleDbDataAdapterqryInventoryWithDefaultAdminAndEco.Fill(dataSet, "qryInventoryWithDefaultAdminAndEco")
            Me.OleDbDataAdaptertblClassifierSetValues.Fill(dataSet, "tblClassifierSetValues")


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, StringUtilities.GetStringResource("clasIEinventoryEditor"))
        Finally
            cn.Close()
            dataSet.EnforceConstraints = True
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds tblSVLAttributes and tblSVLBySpeciesType from scratch. Each inventory record gives
    ''' one attribute row and two species-type rows, so 3 records give 3 attribute rows and 6
    ''' species-type rows. Returns False on the first record that fails, and the deletions already
    ''' written to the source stay written.
    ''' </summary>
    Private Function FillTablesSVLAttributesAndSVLBySpeciesType() As Boolean

        'In Real CBM three tables are used (tblInventory, tblInventoryAttributes, tblInventoryBySpeciesType) in V 2.0 we use tblInventory, tblSVLAttributes and tblSVLBySpeciesType
        'in order to support the prjects feature that has been existed in V 2.0 and insure backward compatibility.
        'In Real CBM DataSet tblInventoryAttributes and tblInventoryBySpeciesType has to be filled based on tblInventory. However in V 2.0 we used DataSet tblSVLAttributes instead of tblInventoryAttributes
        'the problem with tblSVLAttributes that we can't filled like tblInventoryAttributes we need to pick up one record for each record of the inventory. What record to pick up? the one that has the default
        'afforestation for this record as in DOMPool. 

        'DOMPool has been filled inside the program 
        'there two important tables to be filled in order to open the project these tables are (tblSVLAttributes and tblSVLBySpeciesType)
        Try
            'delete all rows in tblSVLBySpeciesType table of DOMPool
            For Each row As DataRow In dsDOMPool.Tables("tblSVLBySpeciesType").Rows
                ' Delete only marks the row. The removal reaches the database in the
                ' UpdateDataSourceDOMPool call after the loop.
                row.Delete()
            Next
            'update data source
            UpdateDataSourceDOMPool()
            'delte all rows in tblSVLAttributes table of DOMPool
            For Each row As DataRow In dsDOMPool.Tables("tblSVLAttributes").Rows
                ' Species-type rows are deleted and written first, then the attribute rows, each
                ' with its own update call. UpdateDataSourceDOMPool reports its own errors and
                ' does not rethrow, so a failed write does not stop this method.
                row.Delete()
            Next
            'update datasource
            UpdateDataSourceDOMPool()

            'fill tblSVLAttributes and tblSVLBySpeciesType
            For Each dataRow As DataRow In dsDOMPool.Tables("qryInventoryWithDefaultAdminAndEco").Rows

                Dim newRow As DataRow = dsDOMPool.Tables("tblSVLAttributes").NewRow
                Dim newrowSVLBySpeciesType1 As DataRow = dsDOMPool.Tables("tblSVLBySpeciesType").NewRow
                Dim newrowSVLBySpeciesType2 As DataRow = dsDOMPool.Tables("tblSVLBySpeciesType").NewRow

                ' The three new rows are filled before being added, so a record that fails leaves
                ' no partial rows for itself. Rows from earlier records stay in the DataSet.
                If Not Me.FillOneTblSVLAttributesRowOneTblSVLAttributesDefaultAfforestationRow(dataRow, newRow, newrowSVLBySpeciesType1, newrowSVLBySpeciesType2) Then Return False
                ' Rows are only added to the DataSet here. Nothing in this method writes them to
                ' the database.
                dsDOMPool.Tables("tblSVLAttributes").Rows.Add(newRow)
                dsDOMPool.Tables("tblSVLBySpeciesType").Rows.Add(newrowSVLBySpeciesType1)
                dsDOMPool.Tables("tblSVLBySpeciesType").Rows.Add(newrowSVLBySpeciesType2)

            Next

            Return True
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Builds the rows for one inventory record from the single default afforestation row that
    ''' matches its boundaries and pretype. Returns False when no single classifier value or default
    ''' row is found.
    ''' </summary>
    Private Function FillOneTblSVLAttributesRowOneTblSVLAttributesDefaultAfforestationRow(ByVal row As DataRow, ByRef oneTblSVLAttributesRow As DataRow, ByRef onetblSVLBySpeciesTypeRow1 As DataRow, ByRef onetblSVLBySpeciesTypeRow2 As DataRow) As Boolean

        ' This read is outside the Try. A null InventoryID throws to the caller, which logs it and
        ' returns False.
        Dim InventoryID As Integer = CInt(row.Item("InventoryID"))
        ' Fixed defaults given to every generated row. No inventory field changes them.
        Dim ProjectID As Integer = 1
        Dim UNFCCCProjectType As Integer = 0
        Dim UNFCCCForestType As Integer = 0
        Dim isKf33 As Boolean = False
        Dim isKF34 As Boolean = False
        Dim CreationDisturbance As Integer = 0
        Dim MgmtTypeID As Integer = -9
        Dim StandingInitID As Integer = 0
        Dim Age As Integer = 0
        Dim GcID As Integer = 1
        Dim YearInState As Integer = 0

        Try
            Dim DefaultAdminBoundaryID As Integer = CInt(row.Item("DefaultAdminBoundaryID"))
            Dim DefaultEcoBoundaryID As Integer = CInt(row.Item("DefaultEcoBoundaryID"))

            'In V 2.0 the old PreType classifier is not used in the DOMPool anymore. However the DOMPool has DefaultafforestationID rather than PreTypeID.
            'In the next few lined I have to link the classifier value in inventory table to the PreTypeID which used to be there in V 1.0 in the pretype classifier set.
            Dim ClassifierSetId As Integer = CInt(row.Item("classifierSetID"))
            Dim ClassifierId As Integer = 3
            ' ClassifierID 3 is the pretype classifier. The record's classifier set must hold
            ' exactly one value for it. No value or several values both stop the rebuild.
            Dim rows() As DataRow = dsDOMPool.Tables("tblClassifierSetValues").Select("ClassifierSetID = " & ClassifierSetId & " AND ClassifierID = " & ClassifierId)

            Dim ClassifierValueID As Integer

            If rows.Length = 1 Then
                ClassifierValueID = CInt(rows(0)("ClassifierValueID"))
            Else
                MsgBox(StringUtilities.GetStringResource("ucIEsomethingWrongWithTblClassifierSetValues"), MsgBoxStyle.Information, StringUtilities.GetStringResource("clasIEinventoryEditor"))
                Return False
            End If
            'get the pretype by getting the corresponding classifier value from inventory via inventory.classifierset->classifier 3
            Dim PreTypeID As Integer = CInt(htPreType.Item(ClassifierValueID))

            Dim EcoBoundaryID As Integer = CInt(row.Item("DefaultEcoBoundaryID"))
            Dim AdminBoundaryID As Integer = CInt(row.Item("DefaultAdminBoundaryID"))
            ' I looped on this program thousand time and didn`t find any problem with the next select statement, also the fact the this kind of program back in the old stage
            ' 1.0 (SVL) was working fine. So I assumed that there must be one record matching the next select statment qery. 
            Dim rows2() As DataRow = dsDOMPool.Tables("tblSVLAttributesDefaultAfforestation").Select("EcoBoundaryID = " & EcoBoundaryID & _
                " AND AdminBoundaryID = " & AdminBoundaryID & _
                " AND PreTypeID = " & PreTypeID)

            ''check whether the row in tblSVLAttributesDefaultAfforestation matching the query is exciting or not
            If rows2.Length <> 1 Then
                'New classifiers have been inserted, and the system cann`t find an exiting mathcing record in  tblSVLAttributesDefaultAfforestation for the existing classifiers
                ' The classifier should be disabled in ClassifierCharacteristic table in order to avoid further insertion
                MsgBox(StringUtilities.GetStringResource("ucIEnoMatchingRecordInTblSVLAttributesDefaultAff"), MsgBoxStyle.Information, StringUtilities.GetStringResource("clasIEinventoryEditor"))
                Return False

            Else

                ' The attribute row takes its key from the inventory ID, and its soil and snag
                ' pools come from the matched default row.
                oneTblSVLAttributesRow.Item("SVOID") = InventoryID
                oneTblSVLAttributesRow.Item("StandInitID") = ProjectID
                oneTblSVLAttributesRow.Item("SPUID") = row.Item("SPUID")
                oneTblSVLAttributesRow.Item("SVOArea") = row.Item("Area")
                oneTblSVLAttributesRow.Item("CreationDisturbance") = CreationDisturbance
                oneTblSVLAttributesRow.Item("TotalSoilPoolCarbon") = rows2(0).Item("TotalSoilPoolCarbon")
                oneTblSVLAttributesRow.Item("VFSoilPoolC_AG") = rows2(0).Item("VFSoilPoolC_AG")
                oneTblSVLAttributesRow.Item("VFSoilPoolC_BG") = rows2(0).Item("VFSoilPoolC_BG")
                oneTblSVLAttributesRow.Item("FSoilPoolC_AG") = rows2(0).Item("FSoilPoolC_AG")
                oneTblSVLAttributesRow.Item("FSoilPoolC_BG") = rows2(0).Item("FSoilPoolC_BG")
                oneTblSVLAttributesRow.Item("MSoilPoolC") = rows2(0).Item("MSoilPoolC")
                oneTblSVLAttributesRow.Item("SSoilPoolC_AG") = rows2(0).Item("SSoilPoolC_AG")
                oneTblSVLAttributesRow.Item("SSoilPoolC_BG") = rows2(0).Item("SSoilPoolC_BG")
                oneTblSVLAttributesRow.Item("StemSnagPoolC_SW") = rows2(0).Item("StemSnagPoolC_SW")
                oneTblSVLAttributesRow.Item("BranchSnagPoolC_SW") = rows2(0).Item("BranchSnagPoolC_SW")
                oneTblSVLAttributesRow.Item("StemSnagPoolC_HW") = rows2(0).Item("StemSnagPoolC_HW")
                oneTblSVLAttributesRow.Item("BranchSnagPoolC_HW") = rows2(0).Item("BranchSnagPoolC_HW")
                oneTblSVLAttributesRow.Item("BlackCPool") = rows2(0).Item("BlackCPool")
                oneTblSVLAttributesRow.Item("PSoilPoolC") = rows2(0).Item("PSoilPoolC")
                oneTblSVLAttributesRow.Item("classifierSetID") = row.Item("classifierSetID")
                oneTblSVLAttributesRow.Item("UNFCCForestType") = UNFCCCForestType
                oneTblSVLAttributesRow.Item("isKF33") = isKf33
                oneTblSVLAttributesRow.Item("isKF34") = isKF34
                oneTblSVLAttributesRow.Item("UNFCCProjectType") = UNFCCCProjectType
                oneTblSVLAttributesRow.Item("projectID") = StandingInitID

                ' Species types 1 and 2 get identical biomass values, both copied from the same
                ' default row.
                onetblSVLBySpeciesTypeRow1.Item("SVOID") = InventoryID
                onetblSVLBySpeciesTypeRow1.Item("SpeciesTypeID") = 1
                onetblSVLBySpeciesTypeRow1.Item("StandInitID") = ProjectID
                onetblSVLBySpeciesTypeRow1.Item("GCID") = GcID
                onetblSVLBySpeciesTypeRow1.Item("MgmtTypeID") = MgmtTypeID
                onetblSVLBySpeciesTypeRow1.Item("MaturityTypeID") = 0
                onetblSVLBySpeciesTypeRow1.Item("YearsInState") = YearInState
                onetblSVLBySpeciesTypeRow1.Item("Age") = Age
                onetblSVLBySpeciesTypeRow1.Item("TotalBiomassCarbon") = rows2(0).Item("TotalBiomassCarbon")
                onetblSVLBySpeciesTypeRow1.Item("MerchantableBiomassCarbon") = rows2(0).Item("MerchantableBiomassCarbon")
                onetblSVLBySpeciesTypeRow1.Item("FoliageBiomassCarbon") = rows2(0).Item("FoliageBiomassCarbon")
                onetblSVLBySpeciesTypeRow1.Item("SubMerchantableBiomassCarbon") = rows2(0).Item("SubMerchantableBiomassCarbon")
                onetblSVLBySpeciesTypeRow1.Item("OtherBiomassCarbon") = rows2(0).Item("OtherBiomassCarbon")
                onetblSVLBySpeciesTypeRow1.Item("CoarseRootBiomassCarbon") = rows2(0).Item("CoarseRootBiomassCarbon")
                onetblSVLBySpeciesTypeRow1.Item("FineRootBiomassCarbon") = rows2(0).Item("FineRootBiomassCarbon")

                onetblSVLBySpeciesTypeRow2.Item("SVOID") = InventoryID
                onetblSVLBySpeciesTypeRow2.Item("SpeciesTypeID") = 2
                onetblSVLBySpeciesTypeRow2.Item("StandInitID") = ProjectID
                onetblSVLBySpeciesTypeRow2.Item("GCID") = GcID
                onetblSVLBySpeciesTypeRow2.Item("MgmtTypeID") = MgmtTypeID
                onetblSVLBySpeciesTypeRow2.Item("MaturityTypeID") = 0
                onetblSVLBySpeciesTypeRow2.Item("YearsInState") = YearInState
                onetblSVLBySpeciesTypeRow2.Item("Age") = Age
                onetblSVLBySpeciesTypeRow2.Item("TotalBiomassCarbon") = rows2(0).Item("TotalBiomassCarbon")
                onetblSVLBySpeciesTypeRow2.Item("MerchantableBiomassCarbon") = rows2(0).Item("MerchantableBiomassCarbon")
                onetblSVLBySpeciesTypeRow2.Item("FoliageBiomassCarbon") = rows2(0).Item("FoliageBiomassCarbon")
                onetblSVLBySpeciesTypeRow2.Item("SubMerchantableBiomassCarbon") = rows2(0).Item("SubMerchantableBiomassCarbon")
                onetblSVLBySpeciesTypeRow2.Item("OtherBiomassCarbon") = rows2(0).Item("OtherBiomassCarbon")
                onetblSVLBySpeciesTypeRow2.Item("CoarseRootBiomassCarbon") = rows2(0).Item("CoarseRootBiomassCarbon")
                onetblSVLBySpeciesTypeRow2.Item("FineRootBiomassCarbon") = rows2(0).Item("FineRootBiomassCarbon")
                Return True

            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
            Return False
        End Try
    End Function

    Private Sub UpdateDataSourceDOMPool()
        Try
            ' With no DOMPool DataSet there is nothing to send, but the Finally still closes the
            ' connection.
            If Not dsDOMPool Is Nothing Then
                cn.Open()
                Me.OleDbDataAdaptertblSVLAttributes.Update(Me.dsDOMPool)
                Me.OleDbDataAdaptertblSVLBySpeciesType.Update(Me.dsDOMPool)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, StringUtilities.GetStringResource("clasIEinventoryEditor"))
        Finally
            cn.Close()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Fills an identity map where each key from 1 to 10 maps to itself. Hashtable.Add throws on a
    ''' duplicate key, so the Clear is needed when this runs again.
    ''' </summary>
    Private Sub LoadHashPreType()
        htDefaultPreTypeLookUp.Clear()
        For i As Integer = 1 To 10
            htDefaultPreTypeLookUp.Add(i, i)
        Next
    End Sub


    Public Function GetTable(ByVal tableName As String) As DataTable

        ' A null or blank name gives Nothing. An unknown name also gives Nothing, from the
        ' DataTableCollection indexer.
        If Not tableName Is Nothing AndAlso tableName.Trim <> "" Then
            Return ds.Tables(tableName)
        Else
            Return Nothing
        End If

    End Function

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.AssignDOMPoolValues(Me.htDefaultPreTypeLookUp)
    End Sub

End Class
