Imports System.Threading
Imports Logger
Imports GeneratedDatasetUtilities
Imports VolumeToBioLib

Public Class ucCarbonPreview

    Inherits System.Windows.Forms.UserControl

    '**** CBM CFS3 Changes (begin)
    'Added code to display carbon preview for the growth curve in the creation wizard.
    '**** CBM CFS3 Changes (end)

#Region "Non-member variables"
    'ARRAYSIZE constant holds the number of rows for initializing the nAge and nBio arrays
    Const ARRAYSIZE = 26
    ''' <summary>
    ''' ARRAYSIZE is an upper bound, so each array holds 27 items, indices 0 to 26.
    ''' </summary>
    Dim nAge(ARRAYSIZE) As Double
    Dim nBio(ARRAYSIZE) As Double
    Dim calcAge(ARRAYSIZE) As Double
    Dim maxAge As Short
    Dim ageInterval As Short
    Dim PERD As PERDFactors
    Private Volume() As Single
    Private DtCarbon As DataTable
#End Region

#Region "Public Methods"
    Public Sub New()

        ' Set before InitializeComponent so the ResourceManager reads designer strings for this UI
        ' culture. The thread keeps this culture afterwards.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add code to fetch PERD related data (Hs:*_*) for the given bioconversion scenario of the current run based on leading species
        '(Is:*_*) for the current layer, management unit context, FMA context, etc
        PERD = New PERDFactors(ucGCDetail.RunBioConversionID, ucGCDetail.LeadingSpeicesID, 1)

        PopulateGraph()

    End Sub

    Public Sub PopulateGraph()
        'Construct the volume to biomass object
        BuildAgeVolumeArray()
        ' A fresh table is built on every call, so repeated calls never add onto earlier totals.
        BuildCarbonTableSchema()
        ' Reloaded on every call, so a later call uses the current scenario and leading species
        ' from ucGCDetail.
        PERD.UpdatePERD(ucGCDetail.RunBioConversionID, ucGCDetail.LeadingSpeicesID, 1)

        Dim biomassConverter As New BiomassConverter()
        Dim ds As BiomassConverter.CBMCurveSet
        Dim CBM3DBPath As String = Global.Options.getInstance("", True).InputDbPath + "\" + Global.Options.getInstance("", True).InputDbFileName

        ds = biomassConverter.VolumeToBiomass(CBM3DBPath, ucGCDetail.GCID, ucGCDetail.RunBioConversionID, True)

        'populate the datable with HW ds
        If Not ds Is Nothing Then
            If Not ds.HWFoliage Is Nothing Then
                For i = 0 To ds.HWFoliage.Count - 1
                    ' Hardwood and softwood series share rows by index. The first series to reach
                    ' index i adds the row, and the other adds its values to it, so the table ends
                    ' with as many rows as the longer series. HWMerch and HWOther must hold at
                    ' least as many items as HWFoliage, and likewise for the softwood lists.
                    If DtCarbon.Rows.Count = i Then
                        DtCarbon.Rows.Add(DtCarbon.NewRow)
                        DtCarbon.Rows(i)("Merchantable C") = Convert.ToSingle(ds.HWMerch.Item(i))
                        DtCarbon.Rows(i)("Foliage C") = Convert.ToSingle(ds.HWFoliage.Item(i))
                        DtCarbon.Rows(i)("Other C") = Convert.ToSingle(ds.HWOther.Item(i))
                    Else
                        DtCarbon.Rows(i)("Merchantable C") = Convert.ToSingle(DtCarbon.Rows(i)("Merchantable C")) + Convert.ToSingle(ds.HWMerch.Item(i))
                        DtCarbon.Rows(i)("Foliage C") = Convert.ToSingle(DtCarbon.Rows(i)("Foliage C")) + Convert.ToSingle(ds.HWFoliage.Item(i))
                        DtCarbon.Rows(i)("Other C") = Convert.ToSingle(DtCarbon.Rows(i)("Other C")) + Convert.ToSingle(ds.HWOther.Item(i))
                    End If

                Next
            End If

            If Not ds.SWFoliage Is Nothing Then
                For i = 0 To ds.SWFoliage.Count - 1
                    If DtCarbon.Rows.Count = i Then
                        DtCarbon.Rows.Add(DtCarbon.NewRow)
                        DtCarbon.Rows(i)("Merchantable C") = Convert.ToSingle(ds.SWMerch.Item(i))
                        DtCarbon.Rows(i)("Foliage C") = Convert.ToSingle(ds.SWFoliage.Item(i))
                        DtCarbon.Rows(i)("Other C") = Convert.ToSingle(ds.SWOther.Item(i))
                    Else
                        DtCarbon.Rows(i)("Merchantable C") = Convert.ToSingle(DtCarbon.Rows(i)("Merchantable C")) + Convert.ToSingle(ds.SWMerch.Item(i))
                        DtCarbon.Rows(i)("Foliage C") = Convert.ToSingle(DtCarbon.Rows(i)("Foliage C")) + Convert.ToSingle(ds.SWFoliage.Item(i))
                        DtCarbon.Rows(i)("Other C") = Convert.ToSingle(DtCarbon.Rows(i)("Other C")) + Convert.ToSingle(ds.SWOther.Item(i))
                    End If
                Next

            End If
        End If

        Preparechart()
        DoPopulateGraph()
    End Sub
#End Region

#Region "non member methods"

    Private Sub FillTableGrowthCurveCarbon()
        'FillTable used to be used as Annual Hardwood and Softwood heritage table. But, it is no more. So, I have replaced 
        'annual hardwood table with inHW meaning increment in Hardwood biomass etc. This is done so that code does not break.

        Dim ageClassID As Integer
        Dim inMerch, inOther, inFol, AnnTotalBiomass, inTotal As Single
        Dim bendEnded As Boolean
        Dim j, zeroFlag As Integer
        Dim inHW, preBendEndRootsDiff, AnnMerchToBole, AnnMerchToBolePct, prevTotal, HWMerchToB, inSW As Single
        Dim bendEndedAge As Short

        Try
            'Code to check to see when the curve ends based on biomass turning negative and forcing it to zero going forward
            'if it ends, it then forces the currCurveIsZero flag to true to keep calc from going all wonky
            bendEnded = False
            inMerch = 0
            AnnTotalBiomass = 0
            inOther = 0
            inFol = 0
            inHW = 0
            inSW = 0
            inTotal = 0
            AnnMerchToBole = 0
            HWMerchToB = 0
            AnnMerchToBolePct = 0
            preBendEndRootsDiff = 0
            prevTotal = 0
            Dim preBendEndedFoliage As Single = 0
            Dim preBendEndFoliageDiff As Single = 0
            zeroFlag = 0

            ' The age class size is looked up with the row count minus 2 as the ID. If no class
            ' has that ID, the lookup fails and the Catch ends the calculation.
            ageClassID = GeneratedDataset.AgeClassForm.Table.Rows.Count - 2
            ageInterval = GeneratedDataset.AgeClassForm.Table.FindByAgeClassID(CType(ageClassID, Short)).AgeClassSize

            'Initialize the arrays to hold age and volume.
            InitializeCalcBioArrays()

            ' Ages run from oldest to youngest, so prevTotal holds the total for age j + 1. Volume
            ' and DtCarbon must both reach index maxAge.
            For j = maxAge To 1 Step -1
                If Not bendEnded Then
                    inMerch = CalcBio(PERDFactors.MERCH_EQUATION_ID, Volume(j), PERD.MerchParamA, PERD.MerchParamB)
                    inHW = CalcBio(PERDFactors.NONMERCH_EQUATION_ID, inMerch, PERD.NonMerchParamA, PERD.NonMerchParamB, PERD.NonMerchParamK)
                    ' inHW and inSW act as expansion factors. They are held between 1 and the cap
                    ' so that inOther and inFol stay non-negative. Example: inHW = 1.25 with
                    ' inMerch = 40 gives inOther = 10.
                    If inHW < 1 Then
                        inHW = 1
                    End If
                    If inHW > PERD.NonMerchCapValue Then
                        inHW = PERD.NonMerchCapValue
                    End If
                    inOther = (inHW - 1) * inMerch

                    inSW = CalcBio(PERDFactors.SAPLING_EQUATION_ID, inMerch + inOther, PERD.SaplingParamA, PERD.SaplingParamB, PERD.SaplingParamK)
                    If inSW < 1 Then
                        inSW = 1
                    End If
                    If inSW > PERD.SaplingCapValue Then
                        inSW = PERD.SaplingCapValue
                    End If
                    inFol = (inSW - 1) * (inMerch + inOther)
                    AnnTotalBiomass = inMerch + inOther + inFol
                Else
                    'This is zero for HW
                    If Volume(j) > 0 Then
                        inMerch = CalcBio(PERDFactors.MERCH_EQUATION_ID, Volume(j), PERD.MerchParamA, PERD.MerchParamB)
                    Else
                        inMerch = 0 'inMerch should not be negative
                    End If
                    ' After the bend, the total comes from the reference curve. The negative
                    ' equationID selects the splice branch of CalcBio. The arguments are the bend
                    ' age as scale, the last total as x, the last yearly change as the slope to
                    ' match, the current age j, and zeroFlag to pick the scan direction.
                    inTotal = CalcBio(-bendEndedAge, preBendEndedFoliage, preBendEndFoliageDiff, j, zeroFlag)
                End If

                'Replaced Hardwood values with merchantable split values for 'Branches; Bark; Roots' 
                Dim a1 As Single = CalcBio(PERDFactors.OTHER_EQUATION_ID, Volume(j), PERD.a1, PERD.a2, PERD.a3)
                Dim b1 As Single = CalcBio(PERDFactors.OTHER_EQUATION_ID, Volume(j), PERD.b1, PERD.b2, PERD.b3)
                Dim w1 As Single = CalcBio(PERDFactors.OTHER_EQUATION_ID, Volume(j), PERD.c1, PERD.c2, PERD.c3)

                'Labels and Values for the pie chart values, and bole labels
                'these factors are "Mean Annual Increment" not "Proportion" as they are labeled in CBM
                Dim Dvalue, Bvalue, Rvalue, BoleValue As Single
                Dim toFol, toRoots, totBole As Single

                ' The four shares always sum to 1 because they share one denominator. Example: a1
                ' = 0.2, b1 = 0.3 and w1 = 0.5 give a denominator of 2, so Dvalue = 0.5, Bvalue =
                ' 0.1, Rvalue = 0.15 and BoleValue = 0.25.
                Dvalue = 1 / (1 + a1 + b1 + w1)
                Bvalue = a1 / (1 + a1 + b1 + w1)
                Rvalue = b1 / (1 + a1 + b1 + w1)
                BoleValue = w1 / (1 + a1 + b1 + w1)

                If Not bendEnded Then
                    ' AnnTotalBiomass is taken as the Dvalue share of the whole, so dividing by
                    ' Dvalue scales it up. With the shares above, 40 gives inTotal = 80, toFol =
                    ' 8, toRoots = 12 and totBole = 20.
                    inTotal = AnnTotalBiomass / Dvalue
                Else
                    'If the annual merch biomass is >= the total then stop the curve
                    If inMerch >= inTotal Then
                        inMerch = inTotal * Dvalue
                    End If

                End If

                toFol = inTotal * Bvalue
                toRoots = inTotal * Rvalue
                totBole = inTotal * BoleValue

                Dim AnnMerchToStem As Single = 0
                Dim AnnHWBolePct As Single = 0
                Dim AnnMerchToB As Single = 0
                Dim AnnSWBolePct As Single = 0
                Dim merchCarbon As Single = 0
                Dim otherCarbon As Single = 0
                Dim foliageCarbon As Single = 0
                Dim toStem As Single = 0

                'The 1.794 and 5.39 are defaults defined in CBM.
                Const unitConversion As Single = 100
                Dim HWMerchToStem, AnnHWStemPct As Single
                If PERD.SoftWood Then
                    '1.794% of merchantable volume adjustment to  adjust from merchantable volume to realistic stem wood
                    HWMerchToStem = PERDFactors.SoftWoodTopPercent
                    AnnHWStemPct = PERDFactors.SoftWoodStumpPercent
                Else
                    '3.002% of merchantable volume adjustment to  adjust from merchantable volume to realistic stem wood
                    HWMerchToStem = PERDFactors.HardWoodTopPercent
                    AnnHWStemPct = PERDFactors.HardWoodStumpPercent

                End If
                If inMerch > 0 Then
                    ' The stem adjustments are percentages, hence the division by 100. Example:
                    ' softwood with inMerch = 100 removes 1.794 + 5.39 = 7.184, leaving 92.816.
                    ' Before the bend the removed amounts are added back into otherCarbon, so they
                    ' move between pools rather than vanish.
                    AnnMerchToStem = (inMerch * HWMerchToStem) / unitConversion
                    AnnHWBolePct = (inMerch * AnnHWStemPct) / unitConversion
                    AnnMerchToB = (toFol * HWMerchToStem) / unitConversion
                    AnnSWBolePct = (toFol * AnnHWStemPct) / unitConversion
                    inMerch -= AnnMerchToStem + AnnHWBolePct
                    toFol -= AnnMerchToB + AnnSWBolePct
                    ' BiomassID 0, 1 and 2 pick the merchantable, foliage and other multipliers
                    ' for this scenario and wood type. A missing row yields Nothing, and the
                    ' exception ends the whole loop through the Catch, so the younger ages keep
                    ' their earlier values.
                    merchCarbon = (inMerch + toFol) * GeneratedDataset.BiomassToCarbonForm.Table.FindByBiomassIDRunBiomassConversionScenarioIDSoftwood(0, ucGCDetail.RunBioConversionID, PERD.SoftWood).Multiplier
                    If bendEnded Then
                        otherCarbon = (inTotal - totBole - inMerch - toFol - AnnMerchToStem - AnnHWBolePct - AnnMerchToB - AnnSWBolePct) * GeneratedDataset.BiomassToCarbonForm.Table.FindByBiomassIDRunBiomassConversionScenarioIDSoftwood(2, ucGCDetail.RunBioConversionID, PERD.SoftWood).Multiplier 'other/stem carbon

                    Else
                        otherCarbon = (inOther + inFol + toRoots + AnnMerchToStem + AnnHWBolePct + AnnMerchToB + AnnSWBolePct) * GeneratedDataset.BiomassToCarbonForm.Table.FindByBiomassIDRunBiomassConversionScenarioIDSoftwood(2, ucGCDetail.RunBioConversionID, PERD.SoftWood).Multiplier 'other/stem carbon
                    End If

                    foliageCarbon = totBole * GeneratedDataset.BiomassToCarbonForm.Table.FindByBiomassIDRunBiomassConversionScenarioIDSoftwood(1, ucGCDetail.RunBioConversionID, PERD.SoftWood).Multiplier
                    toStem = 0
                Else
                    merchCarbon = 0
                    otherCarbon = (inTotal - totBole) * GeneratedDataset.BiomassToCarbonForm.Table.FindByBiomassIDRunBiomassConversionScenarioIDSoftwood(2, ucGCDetail.RunBioConversionID, PERD.SoftWood).Multiplier 'other/stem carbon
                    foliageCarbon = totBole * GeneratedDataset.BiomassToCarbonForm.Table.FindByBiomassIDRunBiomassConversionScenarioIDSoftwood(1, ucGCDetail.RunBioConversionID, PERD.SoftWood).Multiplier
                    toStem = 0
                End If
                ' Each pool is floored at zero, since the subtractions above can drive it
                ' negative.
                If merchCarbon < 0 Then
                    merchCarbon = 0
                End If

                If foliageCarbon < 0 Then
                    foliageCarbon = 0
                End If

                If otherCarbon < 0 Then
                    otherCarbon = 0
                End If

                'Calculate the previous age volume
                Dim result As Single
                ' Compares against the volume one age class earlier. Near age 0, where that index
                ' would fall below 0, the previous year is used instead.
                If j - ageInterval < 0 Then
                    result = Volume(j - 1)
                Else
                    result = Volume(j - ageInterval)
                End If

                ' Keeps the ratio below from dividing by zero or changing sign when the earlier
                ' volume is zero or negative.
                If result <= 0 Then result = 0.0001

                'Set bendEnded flag
                If (j < 50 Or (result < 5 And Volume(j) / result > 5)) And Not bendEnded AndAlso Volume(j) > 0 Then
                    If result < 5 And Volume(j) / result > 5 Then
                        bendEnded = True
                        bendEndedAge = j
                        preBendEndedFoliage = inTotal
                        preBendEndFoliageDiff = prevTotal - inTotal

                        'zeroFlag determines whether the curve going down from the last total reaches zero
                        If preBendEndedFoliage - preBendEndFoliageDiff * bendEndedAge > 0 Then
                            zeroFlag = 0
                        Else
                            zeroFlag = 1
                        End If

                    ElseIf Volume(j) = 0 Then

                        bendEnded = True
                        bendEndedAge = j
                        preBendEndedFoliage = inTotal
                        preBendEndFoliageDiff = prevTotal - inTotal

                    End If

                End If

                ' Once ended, the anchor moves every year, so each age is spliced from the total
                ' and change of the age just above it.
                If bendEnded Then
                    bendEndedAge = j
                    preBendEndedFoliage = inTotal
                    preBendEndFoliageDiff = prevTotal - inTotal
                End If

                DtCarbon.Rows(j)("Merchantable C") = merchCarbon
                DtCarbon.Rows(j)("Foliage C") = foliageCarbon
                DtCarbon.Rows(j)("Other C") = otherCarbon

                prevTotal = inTotal

            Next

        Catch ex As Exception
            Trace.WriteLine(ex.ToString)
            Log.WriteLine(StringUtilities.GetStringResource("ucGCerrorCalculatingAbovegroundCarbonValues"), EnumModule.LogIcons.Information)
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try


    End Sub

    Private Function CalcBio(ByVal equationID As Integer, ByVal x As Single, ByVal Aval As Single, ByVal Bval As Single, Optional ByVal CVal As Single = 1) As Single
        'parameter A is a1, p3-A4 in CBM, p2-S2 in YAS ("SUR parameter 1" in CBM model parameter documentation)
        'parameter B is a2, page 3-A5 in CBM ("SUR parameter 2" in CBM model parameter domentation)
        'parameter C is a3, page 3-A5 in CBM ("SUR parameter 3" in CBM model parameter domentation)
        'parameter X is the Volume for the nonMerch, sapling and other equations, for the bole equation it is the aboveground machantable
        'carbon. The A parameter is the "estimated parameter of biomass" for this specific volume and species.
        'the "Biomass" for the first three equations is what would become the particular carbon.

        'for the first layer the equation is y = a*(x^b)
        'for the second layer the equation is y = c + (a*(x^b)) if and only if x !=0, as it can be undefined
        'for the third layer the equation is y = e^(a + b*x + c*ln(x+5))

        Dim fResult As Single = 0
        Dim i As Integer = 0
        Dim Aidx As Integer = 0
        Dim maxslopei As Integer = 0
        Dim testa As Single = 0
        Dim maxdifi As Single = 0
        Dim intslope As Single = 0
        Dim aold As Single = 0
        Dim maxa As Single = 0

        Try
            'if the equation is the first layer
            If equationID = PERDFactors.MERCH_EQUATION_ID Then
                fResult = Aval * (x ^ Bval)
                'if the equation is second layer which changes depending on soft- or -hardwood ( and the only time delta x != 1 yrs
            ElseIf equationID = PERDFactors.NONMERCH_EQUATION_ID Or equationID = PERDFactors.SAPLING_EQUATION_ID Then
                'This is the boxcox transform, should be fine for both MATLAB and C#

                'If the Ix Values for this page are 1 in UCFTC_MendGrowthIncrements() Then the below If wont trigger the else will
                'It can be equal to 1 then and still of a value greater than x.
                'This falls apart if x=0, fResult is still undefined (with note of 0^-1 NAN when x=0;
                If x <> 0 Then
                    fResult = CVal + (Aval * (x ^ Bval))
                Else
                    ' x ^ Bval is infinite at x = 0 when Bval is negative, so e^Aval is returned
                    ' in its place.
                    fResult = Math.Exp(Aval) 'e^Aval
                End If
                'if the equation is third layer (there is no delta here)
            ElseIf equationID = PERDFactors.OTHER_EQUATION_ID Then
                ' The +5 keeps the log argument positive for any non-negative x.
                fResult = Math.Exp(Aval + (Bval * x) + (CVal * Math.Log(x + 5.0))) 'e^(Aval+Bval*x+Cval*ln(x+5));
            ElseIf equationID <= 0 Then
                'find when the current volume has hit
                'it needs to be seen when the instantanious growth, not the slope between v2-v1 / t2-t1
                'it should be seen when first passed (ie: v2-v1/t2-t1 < v3-v2/t3-t2). If it then jumps or hits max on the way up
                'it should be stopped in its tracks there until the biomass drops down below that level again
                'but this time the hard max is found by comparing it to all the slopes and choosing the max

                'test the age at row 2 which uses row 3 as the current age at row 2 is infinity
                If CVal = 1 Then
                    ' Scans from young to old for the first reference segment whose slope reaches
                    ' Aval, the yearly change in total passed in by the caller. Indices 0 and 26
                    ' are never filled and stay 0, and this scan reaches index 26.
                    For i = 2 To ARRAYSIZE
                        intslope = (nBio(i) - nBio(i - 1)) / (nAge(i) - nAge(i - 1))
                        If (intslope >= Aval) Then
                            Exit For
                        ElseIf (intslope > maxa) Then
                            maxa = intslope
                            maxslopei = i
                        End If
                        aold = intslope
                    Next
                Else 'special case #2 then go in backwise and check the age at year 1
                    For i = (ARRAYSIZE - 1) To 1 Step -1
                        ' nAge(0) and nAge(1) are both 0, so the step at i = 1 would divide zero
                        ' by zero. A fixed slope of 0.01 is used there instead.
                        If Not nAge(i) = 0 Or Not nAge(i - 1) = 0 Then
                            intslope = (nBio(i) - nBio(i - 1)) / (nAge(i) - nAge(i - 1))
                        Else
                            intslope = 0.01
                        End If
                        testa = Aval - intslope
                        If (intslope >= Aval) Then
                            Exit For
                        ElseIf (intslope > maxa) Then
                            maxa = intslope
                            maxslopei = i
                        End If
                        aold = intslope
                        maxdifi = testa
                    Next
                End If
                ' When the scan ends without finding a slope of at least Aval, the steepest
                ' segment seen (maxslopei) becomes the anchor instead.
                If i >= ARRAYSIZE Or intslope < Aval Then
                    i = maxslopei
                End If

                'convert tree age to bio-index value (yearNBiomass / MaxYearNBiomass)
                For Aidx = 1 To i
                    ' calcAge stretches the reference ages so that nAge(i) falls on age
                    ' -equationID. Example: nAge(i) = 0.5 and equationID = -40 map nAge 0.25 to
                    ' age 20.
                    calcAge(Aidx) = (nAge(Aidx) * -equationID) / nAge(i)

                    If Bval < calcAge(Aidx) Then
                        Exit For ' jump out if the value is found
                    End If
                Next
                ' when innBio(tree_age_index) = 0, there is no meaningful result
                If (nBio(i) <> 0) Then
                    ' Linear interpolation on the stretched reference curve. The value at age Bval
                    ' is read between points Aidx - 1 and Aidx, divided by nBio(i) so the anchor
                    ' point counts as 1, and then scaled by x.
                    fResult = ((nBio(Aidx) - nBio(Aidx - 1)) / (calcAge(Aidx) - calcAge(Aidx - 1)) * (Bval - calcAge(Aidx)) + nBio(Aidx)) / nBio(i)
                    fResult *= x
                Else
                    fResult = 0
                End If
            End If
            ' Every branch is floored at zero. Exceptions are logged and not rethrown.
            If fResult < 0 Then fResult = 0 'return zero if and only if the bio is negative
        Catch ex As Exception
            Trace.WriteLine(ex.ToString)
            Log.WriteLine(StringUtilities.GetStringResource("ucGCerrorSplicingAbovegroundBiomassC"), EnumModule.LogIcons.Information)
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
        Return fResult
    End Function

    Private Sub InitializeCalcBioArrays()
        ' nAge and nBio form one reference curve. nAge rises in even steps to 1.0 and nBio rises
        ' from near 0 to 1.0, so both read as fractions of their last point.
        nAge(1) = 0
        nBio(1) = 0.004772683
        nAge(2) = 0.0086207
        nBio(2) = 0.005220126
        nAge(3) = 0.0517241
        nBio(3) = 0.008577485
        nAge(4) = 0.0948276
        nBio(4) = 0.014063627
        nAge(5) = 0.137931
        nBio(5) = 0.02297737
        nAge(6) = 0.1810345
        nBio(6) = 0.037326887
        nAge(7) = 0.2241379
        nBio(7) = 0.06008665
        nAge(8) = 0.2672414
        nBio(8) = 0.095349465
        nAge(9) = 0.3103448
        nBio(9) = 0.148047198
        nAge(10) = 0.3534483
        nBio(10) = 0.222700139
        nAge(11) = 0.3965517
        nBio(11) = 0.320821301
        nAge(12) = 0.4396552
        nBio(12) = 0.437823499
        nAge(13) = 0.4827586
        nBio(13) = 0.562176501
        nAge(14) = 0.5258621
        nBio(14) = 0.679178699
        nAge(15) = 0.5689655
        nBio(15) = 0.777299861
        nAge(16) = 0.612069
        nBio(16) = 0.851952802
        nAge(17) = 0.6551724
        nBio(17) = 0.904650535
        nAge(18) = 0.6982759
        nBio(18) = 0.93991335
        nAge(19) = 0.7413793
        nBio(19) = 0.962673113
        nAge(20) = 0.7844828
        nBio(20) = 0.97702263
        nAge(21) = 0.8275862
        nBio(21) = 0.985936373
        nAge(22) = 0.8706897
        nBio(22) = 0.991422515
        nAge(23) = 0.9137931
        nBio(23) = 0.994779874
        nAge(24) = 0.9568966
        nBio(24) = 0.996827317
        nAge(25) = 1.0
        nBio(25) = 1.0
    End Sub
    Private Sub BuildAgeVolumeArray()
        Try
            Dim dtAgeVol As DataTable = ucGCDetail.DtAgeVolAll

            ' With no age-volume data, Volume and maxAge keep their earlier values.
            If IsNothing(dtAgeVol) OrElse dtAgeVol.Rows.Count = 0 Then
                Return
            End If

            ' maxAge comes from the last row, so the rows must be in ascending age order. Volume
            ' then gets indices 0 to maxAge.
            maxAge = CShort(CInt(dtAgeVol.Rows(dtAgeVol.Rows.Count - 1)("Age")))
            ReDim Volume(CType(maxAge, Integer))
            ConvertTotalAgeVolumeToArray(dtAgeVol)

        Catch ex As Exception
            Trace.WriteLine(ex.ToString)
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub ConvertTotalAgeVolumeToArray(ByRef dt As DataTable)
        Dim endAge, endVol As Single, i As Integer
        Dim rowCount As Integer = dt.Rows.Count
        Dim tempAge, tempVol As Single

        Try
            ' Each pass interpolates from row i to row i + 1, so a one-row table adds nothing.
            ' When the first age is not 0, the first pass also runs from age 0 and volume 0 up
            ' to that first row.
            For i = 0 To rowCount - 2
                tempAge = CType(dt.Rows(i)("Age"), Single)

                If i = 0 And tempAge <> 0.0F Then
                    PopulateAgeVolArray(0.0F, 0.0F, tempAge, CType(dt.Rows(i)("Total Volume"), Single))
                End If
                tempVol = CType(dt.Rows(i)("Total Volume"), Single)
                endAge = CType(dt.Rows(i + 1)("Age"), Single)
                endVol = CType(dt.Rows(i + 1)("Total Volume"), Single)
                'use age (x0 & x1) and volume(y0 & y1) to calculate the volume for each year
                PopulateAgeVolArray(tempAge, tempVol, endAge, endVol)
            Next

        Catch ex As Exception
            Trace.WriteLine(ex.ToString)
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub PopulateAgeVolArray(ByVal startAge As Single, ByVal startVol As Single, ByVal endAge As Single, ByVal endVol As Single)
        Dim slope As Single
        Dim age As Single
        Try
            'linear interpolation of the volume between the start and end ages
            slope = (endVol - startVol) / (endAge - startAge)

            ' Ages are rounded to whole numbers to index Volume. Example: (10, 50) to (20, 80)
            ' gives a slope of 3, so Volume(11) = 53 and so on up to Volume(20) = 80.
            Volume(CType(startAge, Integer)) = startVol
            For age = startAge + 1 To endAge
                startVol += slope
                Volume(CType(age, Integer)) = startVol
            Next
            ' Writing endVol last removes drift from the repeated additions. It also covers equal
            ' start and end ages, where the slope is not finite and the loop body does not run.
            Volume(CType(endAge, Integer)) = endVol
        Catch ex As Exception
            Trace.WriteLine(ex.ToString)
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub BuildCarbonTableSchema()
        Dim dCIDcol, dFcol, dCcol, dOcol As DataColumn

        Try
            DtCarbon = New DataTable("GrowthCurveCarbon")

            dCIDcol = New DataColumn
            With dCIDcol
                .DataType = System.Type.GetType("System.Int16")
                .ColumnName = "Age"
                ' Age counts up from 0 as rows are added, so row i has Age i only if rows are
                ' added in order.
                .AutoIncrement = True
                .AutoIncrementSeed = 0
                .AutoIncrementStep = 1
            End With
            DtCarbon.Columns.Add(dCIDcol)

            dCcol = New DataColumn
            With dCcol
                .DataType = System.Type.GetType("System.Single")
                .ColumnName = "Merchantable C"
                ' A default of 0 lets rows added empty be read and summed with Convert.ToSingle.
                .DefaultValue = 0
            End With
            DtCarbon.Columns.Add(dCcol)

            dFcol = New DataColumn
            With dFcol
                .DataType = System.Type.GetType("System.Single")
                .ColumnName = "Foliage C"
                .DefaultValue = 0
            End With
            DtCarbon.Columns.Add(dFcol)


            dOcol = New DataColumn
            With dOcol
                .DataType = System.Type.GetType("System.Single")
                .ColumnName = "Other C"
                .DefaultValue = 0
            End With
            DtCarbon.Columns.Add(dOcol)

        Catch ex As Exception
            Trace.WriteLine(ex.ToString)
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub



#End Region

#Region "Chart Routines"
    Private Sub DisplayChart()
        chPreview.Visible = True
        lblNoData.Visible = False
        chPreview.BringToFront()
        chPreview.Dock = DockStyle.Fill
        chPreview.Gallery = SoftwareFX.ChartFX.Gallery.Area
        chPreview.Location = New Point(0, 0)
        chPreview.Stacked = SoftwareFX.ChartFX.Stacked.Normal
        chPreview.TabIndex = 0
    End Sub

    Private Sub DisplayPanel()
        lblNoData.Visible = True
        chPreview.Visible = False
        lblNoData.BringToFront()
        lblNoData.Dock = DockStyle.Fill
        lblNoData.Location = New Point(0, 0)
        lblNoData.Size = New Size(416, 339)
    End Sub
    Private Sub FormatXAxis(ByVal chartToBeFormatted As SoftwareFX.ChartFX.Chart, ByRef dtSource As DataTable, ByVal xColIndex As Integer)
        ' The chart assumes that the XValue will either be a string or a number
        ' the default behavior is that the datatype is a string
        ' if the datatype is a number (int or decimal), then the data object assigned to the chart
        ' must contain the value 0, which will be the origin of the graph, if it is not in the dtSource
        ' a row with the value 0 is added below

        ' get out if there's no data, no point in trying
        If dtSource.Rows.Count = 0 Then
            Exit Sub
        End If

        'if the value of the x value is a string then we can assume the data is discrete, text values
        If TypeOf (dtSource.Rows(0)(0)) Is String Then
            chartToBeFormatted.DataType(xColIndex) = SoftwareFX.ChartFX.DataType.String
        Else
            'if the data is not a number then it will be considered discrete - not continuous
            'so assume that the x axis should be continuous and set the datatype for the XValues appropriately
            'further a 0 value for X is ALWAYS expected for all scatter charts, else the axis doesn't really show up
            chartToBeFormatted.DataType(xColIndex) = SoftwareFX.ChartFX.DataType.Number
            Dim filterString As String = "[" & dtSource.Columns(xColIndex).ColumnName & "]"
            ' A zero row is added only when no x value equals 0. DtCarbon already has Age 0 in its
            ' first row whenever it has rows.
            If dtSource.Select(filterString & " = 0").Length <= 0 Then
                ' adding a row
                Dim drZero As DataRow = dtSource.NewRow
                Dim i As Integer
                drZero(xColIndex) = 0
                For i = 1 To dtSource.Columns.Count - 1
                    drZero(i) = DBNull.Value
                Next
                dtSource.Rows.Add(drZero)
                ' in order to put the blank row in the right place, set the column name to something that
                ' early in the alphabet, sort the table, then set the name back to what it was before
                ' this is difficult to explain by words, so NOTE THE ORDER of executing the instructions below
                ' sorting will automatically place the row with all DBNulls and 0 at the correct place
                Dim tmpstring As String = dtSource.Columns(xColIndex).ColumnName
                Dim xcol As String = "xCol"
                ' The DefaultView sort is set while the column carries the temporary name "xCol",
                ' and the name is restored afterwards. Keep these three steps in this order.
                dtSource.Columns(xColIndex).ColumnName = xcol
                dtSource.DefaultView.Sort = xcol
                dtSource.Columns(xColIndex).ColumnName = tmpstring
            End If
            chartToBeFormatted.AxisX.LabelsFormat.Format = SoftwareFX.ChartFX.AxisFormat.Number
        End If
    End Sub

    Private Sub Preparechart()
        Try

            chPreview.Titles(0).Text = StringUtilities.GetStringResource("ucCarbonPreviewTitle")

            ' FindByGCID yields Nothing for an unknown GCID, and the exception then skips every
            ' chart setting below.
            chPreview.Titles(1).Text = "<" & GeneratedDataset.GCForm.Table.FindByGCID(ucGCDetail.GCID).Name & ">"

            chPreview.AxisX.LabelsFormat.Format = SoftwareFX.ChartFX.AxisFormat.Number
            chPreview.AxisY.LabelsFormat.Format = SoftwareFX.ChartFX.AxisFormat.Number

            chPreview.AxisX.Title.Text = StringUtilities.GetStringResource("ucCarbonPreviewXAxis")
            chPreview.AxisY.Title.Text = StringUtilities.GetStringResource("ucCarbonPreviewYAxis")

            chPreview.Grid = SoftwareFX.ChartFX.ChartGrid.Horz
            chPreview.ToolBar = True
            chPreview.DataEditor = True

            chPreview.PerformLayout()
        Catch ex As Exception
            Trace.WriteLine(ex.ToString)
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub DoPopulateGraph()
        ' DtAgeVolAll must not be Nothing here. The chart is given DtCarbon even when the notice
        ' panel is shown.
        If ucGCDetail.DtAgeVolAll.Rows.Count = 0 Then
            DisplayPanel()
        Else
            DisplayChart()
        End If

        FormatXAxis(chPreview, DtCarbon, 0)
        chPreview.AxisY.LabelsFormat.Format = SoftwareFX.ChartFX.AxisFormat.Number

        chPreview.DataSource = DtCarbon
    End Sub
#End Region

End Class
