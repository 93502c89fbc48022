Imports System.Data

''' <summary>
''' Converts a table of biomass parameters to a set of age/volume data
''' </summary>
Public Module BiomassToAgeVolConversion
    'NOTE:  In this module all biomass is assumed to be above-ground stand level measures.

    Private _GCSpeciesID As Integer = -1
    ''' <summary>
    ''' All conversion state lives in module fields shared by every caller, and
    ''' convertBiomassToAgeVol resets them before each run.
    ''' </summary>
    Private _bp As DataRow
    Private _originalDt As DataTable
    Private _avDt As DataTable

    'The duration of regen
    Private regenMinBioC As Double
    Private regenMaxBioC As Double
    Private regenDuration As Integer

    'The immature state
    Private ImmatMinBioC As Double
    Private ImmatMaxBioC As Double
    Private ImmatGrowthRate As Double

    'Typically the proportion of the Immat max biomass that determines maturity
    Private ImmatMaxProp As Double

    'The merch value defaults
    Private CFSoft As Double
    Private CFSelf As Double


    'The proportion of the Immat max biomass that determines maturity
    Private matureMinBioC As Double
    Private matureMaxBioC As Double
    Private matureDuration As Integer

    'The overMature proportion of the Immat max biomass that determines maturity
    Private overMatureMinProp As Double
    Private overMatureLossRate As Double

    'Start Age Volume Criteria
    Private deltaY As Double = 0
    Private row As DataRow
    Private val
    Private yearsInState As Integer

    'CALCULATION VARIABLES
    Private age As Integer = 0
    Private aboveBioC As Double = 0
    Private iter As Integer = 0
    Private MaturityState As EMaturityState = EMaturityState.REGEN

    ''' <summary>
    ''' Dim an unpopulated biomass DataTable to set later
    ''' </summary>
    ''' <value>A datatable containing the relevant biomass information from a disturbance event</value>
    ''' <remarks>
    ''' This is only neeeded if building the DataTable separate from the call to Sub
    ''' </remarks>
    Public WriteOnly Property dt() As DataTable

        Set(ByVal Value As DataTable)
            _originalDt = Value
        End Set
    End Property

    ''' <summary>
    ''' Converts biomass information from a table into an age-volume table
    ''' </summary>
    ''' <param name="dt">a datatable containing relevant biomass information from a disturbance event</param>
    ''' <returns>A datatable containing relevant age-volume information from the biomass disturbance source</returns>
    ''' <remarks>
    ''' You can set the Biomass DataTable earlier through the dt property
    ''' or provide the DataTable as a call parameter e.g. DataTable.
    ''' </remarks>
    Public Function convertBiomassToAgeVol(ByVal dt As DataTable, Optional ByVal GCSpeciesID As Integer = -1) As DataTable
        Try
            _originalDt = dt
            _GCSpeciesID = GCSpeciesID
            'check if no data has been populated in the table. If so exit routine and just send back a blank table
            If dt Is Nothing Then
                ' A Nothing table returns Nothing, not an empty table.
                Exit Function
            End If

            _avDt = New DataTable
            _avDt.Columns.Add("Age", GetType(Double))
            _avDt.Columns.Add("Volume (T/ha)", GetType(Double))

            'CALCULATION VARIABLES
            deltaY = 0

            age = 0
            aboveBioC = 0

            iter = 0

            MaturityState = EMaturityState.REGEN
            yearsInState = 0
            getBiomassParameters()

            ' Any failure inside the loop, including the negative-biomass case, is caught
            ' here, and the result becomes Nothing instead of an exception.
            Try
                While calculateAgeVol() = True
                    ' The row is added after the step, so the first row is age 1 and age 0 is
                    ' never written.
                    Dim av() As Object = {age, aboveBioC}
                    _avDt.Rows.Add(av)
                    ' The state switch is checked after the row is stored, so a transition
                    ' only affects the next year's step.
                    getMaturityState()
                End While
            Catch ex As Exception
                _avDt = Nothing
            End Try

            Return _avDt
        Catch ex As Exception
            Trace.WriteLine("Error in the convertBiomassToAgeVol Function of the BiomassToAgeVolConversion Module! ")
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Gets Biomass parameters that will be converted to an age-volume curve
    ''' </summary>
    ''' <remarks>
    ''' This is typically used after the user defines a biomass table from a disturbance event
    ''' and wish to convert it into an age-volume curve for turnover rate calculation
    ''' </remarks>
    Private Sub getBiomassParameters()
        Try
            If _GCSpeciesID = -1 Then
                ' With no species id the first row is used. Otherwise column 0 is matched
                ' against the id and the first match wins.
                _bp = _originalDt.Rows(0)
            Else
                'Populationg the appropriate GCSpecies to _bp
                _bp = Nothing
                For Each row In _originalDt.Rows
                    If CInt(row.Item(0)) = _GCSpeciesID Then
                        _bp = row
                        Exit For
                    End If
                Next
                If _bp Is Nothing Then Throw New ArgumentException("No biomass parameters found for species " & _GCSpeciesID)
            End If

            'REGENERATION
            regenMinBioC = CDbl(_bp.Item(1))
            ' Parameters are read by column position: 1-3 regen, 4-7 immature, 8-9 merch
            ' factors, 10-12 mature, 13-14 overmature. The source table must keep this order.
            regenMaxBioC = CDbl(_bp.Item(2))
            regenDuration = CInt(_bp.Item(3))

            'IMMATURE 
            ImmatMinBioC = CDbl(_bp.Item(4))
            ImmatMaxBioC = CDbl(_bp.Item(5))
            ImmatGrowthRate = CDbl(_bp.Item(6))

            'Typically the proportion of the Immat max biomass that determines maturity
            ImmatMaxProp = CDbl(_bp.Item(7))

            'MERCH VALUES
            CFSoft = CDbl(_bp.Item(8))
            CFSelf = CDbl(_bp.Item(9))


            'MATURE 
            matureMinBioC = CDbl(_bp.Item(10))
            matureMaxBioC = CDbl(_bp.Item(11))
            matureDuration = CInt(_bp.Item(12))

            'OVER_MATURE
            overMatureMinProp = CDbl(_bp.Item(13))
            overMatureLossRate = CDbl(_bp.Item(14))
        Catch ex As Exception
            Trace.WriteLine("Error in the getBiomassParameters Sub of the BiomassToAgeVolConversion Module! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Calculates an age-volume curve from a biomass table
    ''' </summary>
    ''' <remarks>
    ''' The age-volume table we want to obtain turnover rates from.
    ''' To create it we start with biomass and loop through advancing
    ''' time and biomass values until the biomass is depleted (mature state)
    ''' </remarks>
    ''' <returns>True if growth is in progress, False if growth has terminated</returns>
    Private Function calculateAgeVol() As Boolean
        Try
            'SELECT MaturityState
            Select Case MaturityState


                ' This is a linear step. For example, min 0, max 10 and duration 5 give 2 per
                ' year, reaching 10 at age 5.
                Case EMaturityState.REGEN
                    'Get the values from the regen code
                    'delta Y
                    deltaY = (regenMaxBioC - regenMinBioC) / regenDuration

                    'add deltaY to the 
                    aboveBioC += deltaY

                    ' add 1 to age
                    age += 1
                    yearsInState += 1
                    'Check if deltaY becomes negative and MsgBox the results
                    If aboveBioC < 0 Then
                        MsgBox(StringUtilities.GetStringResource("TRERetrNegativeBiomass"))
                        Throw New Exception
                    End If
                    Return True

                Case EMaturityState.IMMATURE

                    'delta Y
                    Dim val As Object = aboveBioC * CFSelf + aboveBioC * CFSoft
                    ' Growth slows as the merch-converted biomass nears ImmatMaxBioC. For
                    ' example, aboveBioC 20, CFSelf 0.5, CFSoft 0.5, rate 0.1 and max 100 give
                    ' val 20 and deltaY 20*0.1*(1-0.2)=1.6. The step is proportional to
                    ' aboveBioC, so zero biomass gives no growth.
                    deltaY = aboveBioC * ImmatGrowthRate * (1 - ((val) / ImmatMaxBioC))

                    'add deltaY to the 
                    aboveBioC += deltaY

                    ' add 1 to age
                    age += 1
                    yearsInState += 1
                    'Check if deltaY becomes negative and MsgBox the results
                    If aboveBioC < 0 Then
                        MsgBox(StringUtilities.GetStringResource("TRERetrNegativeBiomass"))
                        Throw New Exception
                    End If
                    Return True

                ' A matureMaxBioC below matureMinBioC gives a negative yearly step; the stand
                ' then stays MATURE until matureDuration has elapsed.
                Case EMaturityState.MATURE
                    'SEPARATED INTO MATURE AND OVERMATURE TO MATCH THE DOCUMENTATION

                    'Always:
                    deltaY = (matureMaxBioC - matureMinBioC) / matureDuration

                    'add deltaY to the 
                    aboveBioC += deltaY

                    ' add 1 to age
                    age += 1
                    yearsInState += 1
                    'Check if deltaY becomes negative and MsgBox the results
                    If aboveBioC < 0 Then
                        MsgBox(StringUtilities.GetStringResource("TRERetrNegativeBiomass"))
                        Throw New Exception
                    End If
                    Return True

                ' This is a geometric decline: a loss rate of 0.1 takes 50 to 45 the next
                ' year.
                Case EMaturityState.OVERMATURE
                    'Overmature:    
                    aboveBioC = aboveBioC * (1 - overMatureLossRate)

                    ' add 1 to age
                    age += 1
                    yearsInState += 1

                    ' This branch ends the curve once biomass falls below 1.
                    If aboveBioC < 1 Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
        Catch ex As Exception
            Trace.WriteLine("Error in the calculateAgeVol Function of the BiomassToAgeVolConversion Module! ")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Gets the MaturityState based on biomass parameters and their values
    ''' </summary>
    ''' <remarks>This is used for conversion of a biomass table to an age-volume table.
    ''' It generates the Maturity State based on a set of parameters
    ''' </remarks>
    Private Sub getMaturityState()
        Try
            Select Case MaturityState
                Case EMaturityState.REGEN
                    ' The stand leaves regen after regenDuration years or once biomass exceeds
                    ' regenMaxBioC, whichever comes first.
                    If yearsInState >= regenDuration OrElse aboveBioC > regenMaxBioC Then
                        MaturityState = EMaturityState.IMMATURE
                        yearsInState = 0
                        'Advance to the next maturity state and reset the yearsInState

                    End If

                Case EMaturityState.IMMATURE
                    ' The maturity threshold is ImmatMaxBioC times ImmatMaxProp, e.g. 100 and
                    ' 0.9 move the stand on once above 90. A matureDuration of 0 skips MATURE
                    ' and goes straight to OVERMATURE, so the MATURE step never divides by it.
                    If aboveBioC > ImmatMaxBioC * ImmatMaxProp Then
                        'assumes  immature max biomass is already adjust for the P&NP component.
                        If matureDuration <> 0 Then MaturityState = EMaturityState.MATURE : yearsInState = 0 _
                            Else MaturityState = EMaturityState.OVERMATURE : yearsInState = 0

                    End If
                Case EMaturityState.MATURE
                    ' The fall-back threshold is checked before the duration, so a loss of
                    ' biomass takes precedence over elapsed years.
                    If matureMaxBioC >= matureMinBioC AndAlso aboveBioC <= ImmatMaxBioC * ImmatMaxProp Then
                        MaturityState = EMaturityState.IMMATURE
                        yearsInState = 0
                        'Change the maturity state to immature


                    ElseIf yearsInState >= matureDuration Then
                        MaturityState = EMaturityState.OVERMATURE
                        yearsInState = 0

                    End If
                Case EMaturityState.OVERMATURE
                    If aboveBioC <= ImmatMaxBioC * ImmatMaxProp * overMatureMinProp Then
                        MaturityState = EMaturityState.OVERMATURE
                    End If
                    'else do nothing

            End Select
        Catch ex As Exception
            Trace.WriteLine("Error in the getMaturityState Sub of the BiomassToAgeVolConversion Module! ")
            Throw ex
        End Try
    End Sub

End Module
