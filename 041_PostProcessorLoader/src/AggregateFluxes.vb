Option Strict Off
Imports GeneralDataUtilities
Imports FlatDBInterface
''' <summary>
''' Loads flux indicator records, appending two gross-growth values to each before mapping. Load and
''' Parsefile hide the base members rather than override them, so the values are appended only when
''' Load is called through an AggregateFluxes reference; a call through an Aggregator reference runs
''' the base path, which never appends them.
''' </summary>
Public Class AggregateFluxes
    Inherits Aggregator


    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Keys 61 and 62 read the two values AddGrossGrowthToMyRec appends, which land at those
    ''' indices only when a file record holds 61 elements (indices 0 to 60).
    ''' </summary>
    Public Overrides Function MappingRules() As System.Collections.Hashtable
        Dim htColumnMapping As New Hashtable()

        '''''''''''''''''''''''''''''''''''''''''
        'from CBMexpat.mdb.tblSpatialUnit

        htColumnMapping.Add(1, 1) 'TimeStep
        ' Key 2 is the DistTypeID that AddGrossGrowthToMyRec tests for zero.
        htColumnMapping.Add(2, 2) 'DistTypeID 
        htColumnMapping.Add(3, 3) 'SPU ID
        '''''''''''''''''''''''''''''''''''''''''
        'from FluxIndicators.dat column index
        htColumnMapping.Add(4, 4) 'UserDefdClassSetID
        ' Keys 4 to 13 all name column 4; only key 4, equal to FileRecToTable's default
        ' firstIndexOfClassifierValueID, takes the classifier-set lookup, and its column comes
        ' from classifierSetIDIndexInDT.
        htColumnMapping.Add(5, 4) 'UserDefdClassSetID
        htColumnMapping.Add(6, 4) 'UserDefdClassSetID
        htColumnMapping.Add(7, 4) 'UserDefdClassSetID
        htColumnMapping.Add(8, 4) 'UserDefdClassSetID
        htColumnMapping.Add(9, 4) 'UserDefdClassSetID
        htColumnMapping.Add(10, 4) 'UserDefdClassSetID
        htColumnMapping.Add(11, 4) 'UserDefdClassSetID
        htColumnMapping.Add(12, 4) 'UserDefdClassSetID
        htColumnMapping.Add(13, 4) 'UserDefdClassSetID
        ' File indices 14 to 19 come before the pool fields in the record but fill columns 40 to
        ' 45, after them; moving either range means renumbering both.
        htColumnMapping.Add(14, 40)
        htColumnMapping.Add(15, 41)
        htColumnMapping.Add(16, 42)
        htColumnMapping.Add(17, 43)
        htColumnMapping.Add(18, 44)
        htColumnMapping.Add(19, 45)
        ''''''''''''''''''''''''''''''''''''''''''
        'this is pool names
        htColumnMapping.Add(20, 5)
        ' File indices 20 to 54 (35 fields) fill columns 5 to 39 in order: column is file index
        ' minus 15, so index 32 goes to column 17.
        htColumnMapping.Add(21, 6)
        htColumnMapping.Add(22, 7)
        htColumnMapping.Add(23, 8)
        htColumnMapping.Add(24, 9)
        htColumnMapping.Add(25, 10)
        htColumnMapping.Add(26, 11)
        htColumnMapping.Add(27, 12)
        htColumnMapping.Add(28, 13)
        htColumnMapping.Add(29, 14)
        htColumnMapping.Add(30, 15)
        htColumnMapping.Add(31, 16)
        htColumnMapping.Add(32, 17)
        htColumnMapping.Add(33, 18)
        htColumnMapping.Add(34, 19)
        htColumnMapping.Add(35, 20)
        htColumnMapping.Add(36, 21)
        htColumnMapping.Add(37, 22)
        htColumnMapping.Add(38, 23)
        htColumnMapping.Add(39, 24)
        htColumnMapping.Add(40, 25)
        htColumnMapping.Add(41, 26)
        htColumnMapping.Add(42, 27)
        htColumnMapping.Add(43, 28)
        htColumnMapping.Add(44, 29)
        htColumnMapping.Add(45, 30)
        htColumnMapping.Add(46, 31)
        htColumnMapping.Add(47, 32)
        htColumnMapping.Add(48, 33)
        htColumnMapping.Add(49, 34)
        htColumnMapping.Add(50, 35)
        htColumnMapping.Add(51, 36)
        htColumnMapping.Add(52, 37)
        htColumnMapping.Add(53, 38)
        htColumnMapping.Add(54, 39)
        ''''''''''''''''''''''''''''''''''''''''''
        'then avaible from FluxIndicators.dat column index

        htColumnMapping.Add(55, 46)
        ' Column is file index minus 9 here: 55 to 60 fill 46 to 51, and keys 61 and 62 carry the
        ' appended growth values into 52 and 53.
        htColumnMapping.Add(56, 47)
        htColumnMapping.Add(57, 48)
        htColumnMapping.Add(58, 49)
        htColumnMapping.Add(59, 50)
        htColumnMapping.Add(60, 51)
        htColumnMapping.Add(61, 52)
        htColumnMapping.Add(62, 53)

        'aggregatenow
        Return htColumnMapping
    End Function

    ''' <summary>
    ''' Returns the SQL that sums the records of the tblFluxIndicators_temp table
    ''' into the tblFluxIndicators table
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function SQLforAggregation() As String
        Dim sSQL As String

        ' One output row per distinct combination of the ten key fields, every flux column summed.
        ' The INSERT column list must match the SELECT list one for one. It appends without
        ' checking tblFluxIndicators, so a second run over the same temp rows doubles the totals.
        sSQL = "INSERT INTO tblFluxIndicators(TimeStep, DistTypeID, SPUID, UserDefdClassSetID, LandClassID, kf2, kf3, kf4, kf5, kf6, " & _
                    "CO2Production, CH4Production, COProduction, BioCO2Emission, BioCH4Emission, BioCOEmission, DOMCO2Emission, DOMCH4Emssion, DOMCOEmission, " & _
                    "SoftProduction, HardProduction, DOMProduction, DeltaBiomass_AG, DeltaBiomass_BG, DeltaDOM, BiomassToSoil, " & _
                    "MerchLitterInput, FolLitterInput, OthLitterInput, SubMerchLitterInput, CoarseLitterInput, FineLitterInput, " & _
                    "VFastAGToAir, VFastBGToAir, FastAGToAir, FastBGToAir, MediumToAir, SlowAGToAir, SlowBGToAir, " & _
                    "SWStemSnagToAir, SWBranchSnagToAir, HWStemSnagToAir, HWBranchSnagToAir, BlackCarbonToAir, PeatToAir, " & _
                    "MerchToAir, FolToAir, OthToAir, SubMerchToAir, CoarseToAir, FineToAir, GrossGrowth_AG, GrossGrowth_BG) " & _
                    "SELECT tblFluxIndicators_temp.TimeStep, tblFluxIndicators_temp.DistTypeID, tblFluxIndicators_temp.SPUID, tblFluxIndicators_temp.UserDefdClassSetID, tblFluxIndicators_temp.LandClassID, " & _
                    "tblFluxIndicators_temp.kf2, tblFluxIndicators_temp.kf3, tblFluxIndicators_temp.kf4, tblFluxIndicators_temp.kf5, tblFluxIndicators_temp.kf6, " & _
                    "Sum(tblFluxIndicators_temp.CO2Production) AS CO2Production, Sum(tblFluxIndicators_temp.CH4Production) AS CH4Production, " & _
                    "Sum(tblFluxIndicators_temp.COProduction) AS COProduction, Sum(tblFluxIndicators_temp.BioCO2Emission) AS BioCO2Emission, " & _
                    "Sum(tblFluxIndicators_temp.BioCH4Emission) AS BioCH4Emission, Sum(tblFluxIndicators_temp.BioCOEmission) AS BioCOEmission, " & _
                    "Sum(tblFluxIndicators_temp.DOMCO2Emission) AS DOMCO2Emission, Sum(tblFluxIndicators_temp.DOMCH4Emssion) AS DOMCH4Emssion, " & _
                    "Sum(tblFluxIndicators_temp.DOMCOEmission) AS DOMCOEmission, Sum(tblFluxIndicators_temp.SoftProduction) AS SoftProduction, " & _
                    "Sum(tblFluxIndicators_temp.HardProduction) AS HardProduction, Sum(tblFluxIndicators_temp.DOMProduction) AS DOMProduction, " & _
                    "Sum(tblFluxIndicators_temp.DeltaBiomass_AG) AS DeltaBiomass_AG, Sum(tblFluxIndicators_temp.DeltaBiomass_BG) AS DeltaBiomass_BG, " & _
                    "Sum(tblFluxIndicators_temp.DeltaDOM) AS DeltaDOM, Sum(tblFluxIndicators_temp.BiomassToSoil) AS BiomassToSoil, " & _
                    "Sum(tblFluxIndicators_temp.MerchLitterInput) AS MerchLitterInput, Sum(tblFluxIndicators_temp.FolLitterInput) AS FolLitterInput, " & _
                    "Sum(tblFluxIndicators_temp.OthLitterInput) AS OthLitterInput, Sum(tblFluxIndicators_temp.SubMerchLitterInput) AS SubMerchLitterInput, " & _
                    "Sum(tblFluxIndicators_temp.CoarseLitterInput) AS CoarseLitterInput, Sum(tblFluxIndicators_temp.FineLitterInput) AS FineLitterInput, " & _
                    "Sum(tblFluxIndicators_temp.VFastAGToAir) AS VFastAGToAir, Sum(tblFluxIndicators_temp.VFastBGToAir) AS VFastBGToAir, " & _
                    "Sum(tblFluxIndicators_temp.FastAGToAir) AS FastAGToAir, Sum(tblFluxIndicators_temp.FastBGToAir) AS FastBGToAir, " & _
                    "Sum(tblFluxIndicators_temp.MediumToAir) AS MediumToAir, Sum(tblFluxIndicators_temp.SlowAGToAir) AS SlowAGToAir, " & _
                    "Sum(tblFluxIndicators_temp.SlowBGToAir) AS SlowBGToAir, Sum(tblFluxIndicators_temp.SWStemSnagToAir) AS SWStemSnagToAir, " & _
                    "Sum(tblFluxIndicators_temp.SWBranchSnagToAir) AS SWBranchSnagToAir, Sum(tblFluxIndicators_temp.HWStemSnagToAir) AS HWStemSnagToAir, " & _
                    "Sum(tblFluxIndicators_temp.HWBranchSnagToAir) AS HWBranchSnagToAir, Sum(tblFluxIndicators_temp.BlackCarbonToAir) AS BlackCarbonToAir, " & _
                    "Sum(tblFluxIndicators_temp.PeatToAir) AS PeatToAir, Sum(tblFluxIndicators_temp.MerchToAir) AS MerchToAir, " & _
                    "Sum(tblFluxIndicators_temp.FolToAir) AS FolToAir, Sum(tblFluxIndicators_temp.OthToAir) AS OthToAir, " & _
                    "Sum(tblFluxIndicators_temp.SubMerchToAir) AS SubMerchToAir, Sum(tblFluxIndicators_temp.CoarseToAir) AS CoarseToAir, " & _
                    "Sum(tblFluxIndicators_temp.FineToAir) AS FineToAir, Sum(tblFluxIndicators_temp.GrossGrowth_AG) AS GrossGrowth_AG, " & _
                    "Sum(tblFluxIndicators_temp.GrossGrowth_BG) AS GrossGrowth_BG FROM tblFluxIndicators_temp " & _
                    "GROUP BY tblFluxIndicators_temp.TimeStep, tblFluxIndicators_temp.DistTypeID, tblFluxIndicators_temp.SPUID, tblFluxIndicators_temp.UserDefdClassSetID, tblFluxIndicators_temp.LandClassID, " & _
                    "tblFluxIndicators_temp.kf2, tblFluxIndicators_temp.kf3, tblFluxIndicators_temp.kf4, tblFluxIndicators_temp.kf5, tblFluxIndicators_temp.kf6"

        Return sSQL
    End Function

    ''' <summary>
    ''' Add additional records into the tblFluxIndicators_temp table
    ''' </summary>
    ''' <param name="rec">the data record in the structured text file that has to be converted to database field values</param>
    ''' <remarks>the cbm3 bin file format changed after cbmbinch3 version 
    ''' (bld version number 6766) a sum GrossGrowth field has been added to track the total production
    ''' in the simulation. for this reason  the PostProcessor is needed to make calculations needed to add 
    ''' the field. Actually only the two fields: , grossgrowthonmerch , grossgrowthoffmerch
    ''' These two fields are interesting from modeler perspective, and the BG and AG of these two
    ''' are needed. 
    ''' </remarks>
    Private Function AddGrossGrowthToMyRec(ByRef rec() As Object) As Object()

        ' Returns a copy of rec two elements longer; because rec is ByRef, the caller's variable
        ' is replaced too.
        Dim dErraticGrowth As Double
        Dim dBenchMarkGrowth As Double
        ' The bound given is the upper index, so the array is two longer than rec: 61 elements
        ' give 63, indices 0 to 62.
        Dim myRec(rec.Length + 1) As Object
        'add two more elements in the array
        For ndx As Integer = 0 To rec.Length - 1
            myRec.SetValue(rec(ndx), ndx)
        Next
        'Add (grossgrowthonmerch as double , grossgrowthoffmerch as double)
        If CInt(rec(2)) = 0 Then
            'here 0 means a "forest growth" distType
            dErraticGrowth = CDbl(rec(32)) + CDbl(rec(36)) + CDbl(rec(37)) + CDbl(rec(38)) + CDbl(rec(39))
            ' Example: rec(33)=2, rec(40)=1.5, rec(41)=0.5 gives 4.0. CInt and CDbl throw on a
            ' DBNull element, so rec(2) and all eight summed fields must hold numbers.
            dBenchMarkGrowth = CDbl(rec(33)) + CDbl(rec(40)) + CDbl(rec(41))
        Else
            ' Other distTypes get zero rather than DBNull, so they add nothing to the sums.
            dErraticGrowth = 0
            dBenchMarkGrowth = 0
        End If
        ' Erratic goes second to last and benchmark last; mapping keys 61 and 62 depend on this
        ' order.
        myRec.SetValue(dErraticGrowth, myRec.Length - 2)
        myRec.SetValue(dBenchMarkGrowth, myRec.Length - 1)
        rec = myRec
        Return rec
    End Function
    '''<summary>
    ''' Parse a file and add the data into the table
    ''' </summary>
    ''' <param name="filePathnName">the text file that will be parsed</param>
    ''' <param name="dt">table into which the data will be added</param>
    ''' <param name="classifierObj">where classifier will be accessed</param>
    ''' <returns>the table into which new recordsets from the parsedfile have been added</returns>
    ''' <remarks>
    ''' </remarks>
    Protected Shadows Function Parsefile(ByVal filePathnName As String _
    , ByVal dt As DataTable _
    , ByVal classifierObj As classifiers) As DataTable

        ' The base Load still calls its own ParseFile, not this one.
        Dim rr As New RecordReader(filePathnName)
        Dim rec() As Object
        ' An empty file adds no rows; Load still runs Save, Aggregate and ClearTempData.
        While Not (rr.IsEOF)
            rec = rr.ReadRecord(0)
            rec = AddGrossGrowthToMyRec(rec)
            ' With False, a row breaking a table constraint throws out of here and ends Load
            ' before Save.
            dt = Me.FileRecToTable(dt, rec, classifierObj, Me.MappingRules(), False)

        End While
        Return dt
    End Function
    ''' <summary>
    ''' Return a table into which data has been added
    ''' </summary>
    ''' <param name="fileLocation">The full path name of the structured text file. 
    ''' Must have read access</param>
    ''' <param name="cn">Database connection string, must be open</param>
    ''' <param name="dtDest">The datatable into which the data will be added</param>
    ''' <param name="groupByFields">Not Implemented</param>
    ''' <param name="classifierObj">The classifiers</param>
    ''' <param name="autoIncrement">Not Implemented</param>
    ''' <param name="autoIncIndex">Not Implemented</param>
    ''' <param name="autoIncSeed">Not implemented</param>
    ''' <returns>The datatable into which data has been added</returns>
    ''' <remarks></remarks>
    Public Function Load(ByVal fileLocation As String _
                        , ByVal cn As System.Data.OleDb.OleDbConnection _
                        , ByVal dtDest As System.Data.DataTable _
                        , ByVal groupByFields() As Integer _
                        , ByVal classifierObj As classifiers _
                        , ByVal autoIncrement As Boolean _
            , ByVal autoIncIndex As Integer _
            , ByVal autoIncSeed As Long _
            ) As DataTable

        ' Order matters: Save fills the temp table, Aggregate reads it, and ClearTempData empties
        ' it only after both succeed. After a failure the temp rows stay and are summed again by
        ' the next Aggregate.
        Try

            Dim strProgressTXT As String  'to track the stage at which it is 
            strProgressTXT = "Started reading file @: " & Now.ToLongTimeString
            dtDest = Me.Parsefile(fileLocation, dtDest, classifierObj)
            strProgressTXT = strProgressTXT & ControlChars.NewLine _
                            & "Finished reading @: " & Now.ToLongTimeString

            If autoIncrement Then
                dtDest.Columns(autoIncIndex).AutoIncrement = True
                dtDest.Columns(autoIncIndex).AutoIncrementSeed = autoIncSeed
                dtDest.Columns(autoIncIndex).AutoIncrementStep = 1
            End If
            If cn.State <> ConnectionState.Open Then
                cn.Open()
            End If

            
            Dim progressTxt2 As String
            progressTxt2 = "Started writing parsed-data to tblFluxIndicators @: " & Now.ToLongTimeString
            ' Save writes to dtDest.TableName while Aggregate reads tblFluxIndicators_temp, so the
            ' two names must match.
            Me.Save(dtDest, classifierObj, cn)
            progressTxt2 = progressTxt2 & ControlChars.NewLine _
                        & "Finished writing parsed-data to tblFluxIndicators @: " & Now.ToLongTimeString

            Dim progressTxt4 As String
            progressTxt4 = "Started Creating and Running Group By Stored Procedure @: " & Now.ToLongTimeString
            Me.Aggregate(cn)
            progressTxt4 = progressTxt4 & ControlChars.NewLine _
                           & "Finsihed Creating and Running Group By Stored Procedure @: " & Now.ToLongTimeString

            'every thing up this point is good then......
            Me.ClearTempData(dtDest.TableName, cn)

            ' ClearTempData shows its own errors and passes them on, so a failed delete ends in the
            ' catch below.
            Return dtDest
        Catch ex As Exception
            ' On failure the message is shown and Nothing is returned; callers must check for
            ' Nothing.
            MsgBox("Failed transferring fluxInd Data to table due to the following error: " & ControlChars.NewLine & ex.Message)
        Finally
            ' The connection is closed on every exit, even when the caller passed it in open.
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
        End Try
        Return Nothing
    End Function


End Class
