Imports Microsoft.Win32

''' <summary>
''' Serializable lets instances be saved and restored, so renaming or retyping a public field
''' changes that stored form.
''' </summary>
<Serializable()> _
Public Class ComposeOptions
    'It is hard to create a generic class to manage the parameters in the compose form and the parameters used to 
    'compose an arbitrary simulation model. But a list of variables can be coded to represent the inputs from the form.
    Public ecoCheck As String
    Public distSentMultiplier As Double
    Public biomMultiplier As Double
    ''' <summary>
    ''' Unlike the other multipliers this is an Integer, so a fractional value such as 1.5
    ''' cannot be held.
    ''' </summary>
    Public growMultiplier As Integer
    Public timeStepSize As Integer
    Public numbOfTimePeriod As Integer
    Public reportOption As String
    Public permArchId As Integer
    Public mergeSVO As String
    Public biasedMerge As String
    Public postDistInsertion As String
    Public ignoMergSVOWithNegaDeff As String
    Public deltZeroSVO As String
    Public maxNumbMergeCandidate As Integer
    Public areaOfSmallSVO As Double
    Public ruleVer As Integer

    ' This is a default constructor to initiate a ComposeOptions
    Public Sub New()
        ecoCheck = "No"
        distSentMultiplier = 1
        biomMultiplier = 1
        growMultiplier = 1
        timeStepSize = 1
        numbOfTimePeriod = 1
        reportOption = "Scientific"
        permArchId = 1
        ' Switches hold the text "Yes" or "No" rather than Booleans, matching this spelling.
        mergeSVO = "Yes"
        biasedMerge = "Yes"
        postDistInsertion = "Yes"
        ignoMergSVOWithNegaDeff = "No"
        deltZeroSVO = "Yes"
        maxNumbMergeCandidate = 5
        areaOfSmallSVO = 0.001
        ruleVer = 1
    End Sub
End Class
