' Shared constants and helpers for the wizard. It holds classifier, classifier value, land class
' and growth curve type IDs, marker strings read from string resources, and small checks on forest
' type names and land classes. FindLeadingSpeciesIDByForestTypeName depends on
' CLASSIFIER_ID_OFFSET, a shared mutable field that starts at 0 until it is set.
Imports System.Data.SqlClient
Imports ucFTC.Database
Imports StringUtilities

Public Class Util

    Public Enum ClassiferID
        STAND = 1
        SPECIES = 2
        LAND_COVER = 3
    End Enum
    ''' <summary>
    ''' Added to a ClassiferID value to pick a token from a comma-separated forest type name, so a
    ''' wrong value shifts which field is read.
    ''' </summary>
    Public Shared CLASSIFIER_ID_OFFSET As Byte


    Public Enum ClassifierValueID
        WILDCARD = 1
        FOREST = 4
        NONFOREST = 6
    End Enum

    Public Enum LandClassesEnum
        ForestLand = 0
    End Enum

    Public Enum GCType
        AGE_VOLUME = 1
        BIOMASS_EQUATION = 2
        AGE_PERCENT_OF_VOLUME = 3
        TOTAL_VOLUME_AGE = 4
    End Enum

    'This COntrols the generic classifier value ID offset from its associated classifier id.

    'Added the following three declaration to hold Classifier Value Offset, that is got from eh FTC
    Public Shared ReadOnly CLASSIFIER_VALUE_OFFSET As Short = 100
    Public Shared ReadOnly DEFAULT_KEY As Short = ClassifierValueID.WILDCARD
    Public Shared ReadOnly WILDCARD As Object = "?"
    'ECL Notation: *** start ecl 102 ***
    Public Shared ReadOnly FOREST_ONLY As Object = StringUtilities.GetStringResource("SLPCForestOnlyClassifierValue")
    Public Shared ReadOnly NON_FOREST As Object = StringUtilities.GetStringResource("SLPCNonForestClassifierValue")
    'ECL Notation: *** end ecl 102 ***
    Public Shared ReadOnly UN_DEFINED As Object = -9
    Public Shared ReadOnly IN_PROGRESS As Object = -9
    Public Const UNDISTURBED_ID As Short = 1
    Public Shared ReadOnly RULERS_VERSION_ID As Object = 4 ' to allow parent - child update

    Public Shared ReadOnly NUMBER_OF_YEARS_IN_TIMESTEP As Object = 1

    ''' <summary>
    ''' Returns False for Nothing. Otherwise it returns True unless the name contains both the
    ''' non-forest and the forest-only marker strings; in that case it shows an error box and
    ''' returns False.
    ''' </summary>
    Public Shared Function IsForestTypeValid(ByVal forestTypeName As String) As Boolean


        If forestTypeName Is Nothing Then Return False
        IsForestTypeValid = True
        Dim ErrorMessage As String
        'ECL Notation: *** start ecl 102 ***
        If forestTypeName.IndexOf(NON_FOREST) <> -1 Then
            If forestTypeName.IndexOf(FOREST_ONLY) <> -1 Then
                ErrorMessage = String.Format(StringUtilities.GetStringResource("SLPCclassifierValueConflict"), NON_FOREST, FOREST_ONLY)
                MessageBox.Show(ErrorMessage, StringUtilities.GetStringResource("SLPCaddForestType"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                IsForestTypeValid = False
            End If
        End If
        'ECL Notation: *** end ecl 102 ***

    End Function

    ''' <summary>
    ''' Land classes 0, 6 to 10, 16 and 22 count as forest. ForestLand is 0.
    ''' </summary>
    Public Shared Function IsStandForesType(ByVal landClass As Short) As Boolean
        Select Case landClass
            'ECL Notation: *** start ecl 72504 ***
            Case 1, 2, 3, 4, 5, 11, 12, 13, 14, 15, 17, 18, 19, 20, 21
                IsStandForesType = False
            Case 0, 6, 7, 8, 9, 10, 16, 22
                'ECL Notation: *** ecl end ecl 72504 ***
                IsStandForesType = True
            ' Any value outside 0 to 22 assigns nothing, so the function returns the Boolean
            ' default False.
            Case Else
        End Select
    End Function

    Public Shared Function FindLeadingSpeciesIDByForestTypeName(ByVal forestTypeName As String) As Object
        Dim tokens() As String = forestTypeName.Split(",")
        ' Example: with offset 0, SPECIES (2) gives index 1, so "A,B,C" yields "B". A name with
        ' too few tokens throws IndexOutOfRangeException.
        Dim leadingSpeciesName As String = tokens(CLASSIFIER_ID_OFFSET + ClassiferID.SPECIES - 1)
        Return GeneratedDataset.SpeciesTypeForm.GetSpeciesTypeIDByName(leadingSpeciesName)
    End Function

    ''' <summary>
    ''' The tip appears after 1 second and stays 5 seconds. It reappears after 100 ms when moving
    ''' between controls, and shows even when the form is inactive.
    ''' </summary>
    Public Shared Sub SetToolTip(ByRef tip As ToolTip, ByRef ctrl As Control, ByVal tipStr As String)
        tip.Active = True
        tip.AutoPopDelay = 5000
        tip.InitialDelay = 1000
        tip.ReshowDelay = 100
        tip.ShowAlways = True
        tip.SetToolTip(ctrl, tipStr)
    End Sub

End Class
