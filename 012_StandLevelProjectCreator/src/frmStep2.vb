Partial Public Class frmStep2

  ''' <summary>
  ''' -1 means the stand count has not been edited yet.
  ''' </summary>
  Public Shared lastStandNumbers As Integer = -1
  Public Shared currentStandNumbers As Integer = -1

#Region "Event Signatures"
  Public Event EventBackClicked(ByVal sender As Object, ByVal e As System.EventArgs)
  Public Event EventNextClicked(ByVal sender As Object, ByVal e As System.EventArgs)
  Public Event EventCancelClicked(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

  Public Shared step2Done As Boolean
  Public Shared stepInBackStatus As Boolean

  Public Sub New()
    MyBase.New()
    ' Set before InitializeComponent so resources load in this culture.
    System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
    cbYieldCurveInterval.SelectedIndex = 1

  End Sub

  Private Sub SetOptionalProjectStandInfo()
    '***Now initialize the optional stand info needed to create the project
    ProjectRecords.standNumbers = udNumberOfStands.Value
    ProjectRecords.yieldAgeInterval = cbYieldCurveInterval.SelectedItem
    ProjectRecords.maxAge = udMaxYieldCurveAge.Value
    ProjectRecords.runTimeSteps = unTimeSteps.Value

  End Sub

  Private Sub SetToolTips()
    Util.SetToolTip(tips, btnAddClassifiers, StringUtilities.GetStringResource("tipAddOptionalClassifier"))
    Util.SetToolTip(tips, btnAddClassifiers, StringUtilities.GetStringResource("tipAddOptionalClassifier"))
  End Sub

  Private Sub btnAddClassifiers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddClassifiers.Click
    Dim frmOptional As frmOptionalClassifiers = frmOptionalClassifiers.GetInstance
    frmOptional.ShowDialog()

  End Sub

  Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextStep2.Click
    Cursor = Cursors.WaitCursor


    '1. initialize the age class table
    Dim nbrClass As Integer, upperBnd As Integer, lowerBnd As Integer, AgeInt As Integer
    Dim years As Integer
    Dim ageClsStr As String = ""
    Dim retBool As Boolean
    Dim x As Integer
    Const ZERO As Integer = 0

    ' Going back and forward again rebuilds the tables below, so rows from the earlier pass are
    ' cleared first.
    If stepInBackStatus = True Then
      If currentStandNumbers <> lastStandNumbers Then
        ProjectRecords.UpdateStandNumberSpecial(currentStandNumbers, lastStandNumbers)
      End If

      'need to delete all records based on old stand numbers. Use last to be clear, Even though
      'they should be the same values since they are in sync they may not be. Doing this to make sure all records
      'get deleted.
      ProjectRecords.DeleteForStep2()

      ' Cleared so the next forward pass does not delete again.
      stepInBackStatus = False 'reset. 
    End If

    SetOptionalProjectStandInfo()
    currentStandNumbers = CInt(ProjectRecords.standNumbers)
    lastStandNumbers = currentStandNumbers


    'fill the runTable
    If GeneratedDataset.RunTableDetailsForm.Table.Select("RunID = " & 1).Length = 1 Then
      ' RunID 1 is updated if present, otherwise added, so repeated forward passes keep one run
      ' row.
      retBool = GeneratedDataSetWrapper.RunTableDetailsForm.UpdateRow(1, CInt(unTimeSteps.Value), False, True, True, True, 5, _
      True, 1, 0, 0, 0)
    Else
      retBool = GeneratedDataSetWrapper.RunTableDetailsForm.AddRow(1, CInt(unTimeSteps.Value), False, True, True, True, 5, _
      True, 1, 0, 0, 0)
    End If

    'determine the number of records in age class table
    nbrClass = 1
    upperBnd = 0
    lowerBnd = 0
    ageClsStr = "AGECLS"
    AgeInt = ProjectRecords.yieldAgeInterval
    ' "/" divides as Double and the bound is rounded to Integer, e.g. maxAge 200 with interval 20
    ' runs years 0 to 10, eleven classes before the closing one added after the loop.
    For years = ZERO To ProjectRecords.maxAge / AgeInt
      If (years = ZERO) Then
        upperBnd = 0
        lowerBnd = 0
      Else
        ' upperBnd holds the first age of the class and lowerBnd the last, e.g. interval 20, class
        ' 3 spans ages 21 to 40.
        upperBnd = (nbrClass - 1) * AgeInt - AgeInt + 1
        lowerBnd = (nbrClass - 1) * AgeInt
      End If
      ' & binds looser than -, so class 1 is named AGECLS0, class 2 AGECLS1.
      GeneratedDataSetWrapper.AgeClassForm.AddRowWithoutUpdate(nbrClass, nbrClass - 1, AgeInt, ageClsStr & nbrClass - 1, upperBnd, lowerBnd)

      If years = ZERO Then
        ' Age 0 alone maps to class 1.
        GeneratedDataSetWrapper.AgeClassLookupForm.AddRowWithoutUpdate(ZERO, 1)
      Else
        upperBnd = (nbrClass - 1) * AgeInt - AgeInt + 1
        ' One lookup row per age, so every age from 1 to the last class end resolves to a class.
        For x = 0 To AgeInt - 1
          GeneratedDataSetWrapper.AgeClassLookupForm.AddRowWithoutUpdate(upperBnd, nbrClass)
          upperBnd += 1
        Next
      End If
      nbrClass += 1
    Next

    ' nbrClass is already one past the last loop class here, so this adds a final class whose
    ' interval is maxAge.
    GeneratedDataSetWrapper.AgeClassForm.AddRowWithoutUpdate(nbrClass, nbrClass - 1, ProjectRecords.maxAge, ageClsStr & nbrClass - 1, ZERO, ProjectRecords.maxAge)

    GeneratedDataset.AgeClassForm.GetInstance.UpdateDataSet()
    GeneratedDataset.AgeClassLookupForm.GetInstance.UpdateDataSet()

    '***Initialize classifier table
    '------------------------------
    'insert the species and/or affiliation type into the classifier table
    'to determine the Classifier ID a function must be called that checks to see if the row already exists

    retBool = ProjectRecords.AddClassifierValues(frmStep1.dvSelectedSpecies, frmStep1.dvSelectedAffPreType)

    '------------------------------
    'now handle adding the new fields that contain the stand numbers
    '------------------------------
    retBool = GeneratedDataSetWrapper.ClassifierValuesForm.AddRowForMultiStand(Util.CLASSIFIER_ID_OFFSET + 1, ProjectRecords.standNumbers)

    ProjectRecords.GetAllDefinedClassifiers()
    retBool = ProjectRecords.AddDefaultStandClassifierset()

    'reset flag to current primary form is finished
    step2Done = True

    ' Hidden rather than closed so the form can be shown again.
    Visible = False
    Cursor = Cursors.Default

    'raise next clicked event so it launches step 3
    RaiseEvent EventNextClicked(sender, e)
  End Sub

  Private Sub btnBackStep2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackStep2.Click

    Dim check As DialogResult

    'confirmation message
    check = MessageBox.Show(StringUtilities.GetStringResource("ConfirmBackFromStep2"), _
                StringUtilities.GetStringResource("TitleBackConfirm"), MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

    If check = DialogResult.No Then Exit Sub

    'reset flag to current primary form is finished
    step2Done = False
    Visible = False 'will always hide current form on back
    RaiseEvent EventBackClicked(sender, e)

  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    'tell primary form to cancel
    RaiseEvent EventCancelClicked(sender, e)

  End Sub

  Private Sub udNumberOfStands_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles udNumberOfStands.KeyUp
    ' On the first edit both counts match, so no renumbering happens; later edits leave the
    ' saved count in lastStandNumbers.
    Dim tempCurrStand As Integer = currentStandNumbers
    currentStandNumbers = udNumberOfStands.Value
    If lastStandNumbers = -1 Then
      lastStandNumbers = currentStandNumbers
    End If
  End Sub

  Private Sub udNumberOfStands_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles udNumberOfStands.MouseUp
    Dim tempCurrStand As Integer = currentStandNumbers
    currentStandNumbers = udNumberOfStands.Value
    If lastStandNumbers = -1 Then
      lastStandNumbers = currentStandNumbers
    End If
  End Sub
End Class
