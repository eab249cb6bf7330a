' Computes a chi-square confidence interval for a population variance and standard deviation from
' a sample standard deviation and sample size, and appends a worked report to the shared sDocu
' text. OK_Button_Click runs a fixed sequence: readValues and readSigLevel fill the form-level
' fields, findLimits derives the critical values and limits, and the say routines only format
' those fields, so they must run after findLimits. Unusable inputs fall back to dSampleSD(1) and
' iElement(1), which also seed the text boxes on load.
Option Explicit On
Public Class dlgCIforSD

  Dim dSD As Double
  Dim dVar As Double
  Dim iSize As Integer
  Dim sSigLevel As Single
  Dim dLowerLimitVar As Double
  Dim dUpperLimitVar As Double
  Dim dLowerLimitSD As Double
  Dim dUpperLimitSD As Double
  Dim dLowerChi2 As Double
  Dim dUpperChi2 As Double

  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub dlgCIforSD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim f As dlgCIforSD

    Me.MdiParent = frmMain
    f = Me
    f.Top = (frmMain.Height - f.Height) / 2
    f.Left = (frmMain.Width - f.Width) / 2
    f = Nothing

    txtSD.Text = wDD(dSampleSD(1))
    txtN.Text = iElement(1)

    With cboSigLevel
      .Items.Add(" 10%")
      .Items.Add(" 5%")
      .Items.Add(" 1%")
      ' The 5% entry is preselected, giving a 95% interval unless the user changes it.
      .Text = " 5%"
    End With
  End Sub

  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    Me.DialogResult = Windows.Forms.DialogResult.OK

    activateOtherForms()
    readValues()
    readSigLevel()
    findLimits()
    sayTitle()
    sayChi2Values()
    sayCIforVariance()
    sayCIforSD()

    Call writeTheResults()
    Me.Close()
    frmDocu.richText.Focus()
  End Sub
  ''' <summary>
  ''' A nonpositive SD, or a size below 2 (no degree of freedom), falls back to the stored sample
  ''' value; unparseable text reads as 0 and also falls back, and any runtime error resets both
  ''' values.
  ''' </summary>
  Sub readValues()
    On Error GoTo ErrOut

    dSD = Val(numCP(txtSD.Text))
    iSize = Val(txtN.Text)

    If dSD <= 0 Then
      dSD = dSampleSD(1)
    End If

    If iSize <= 1 Then
      iSize = iElement(1)
    End If
    Exit Sub
ErrOut:
    dSD = dSampleSD(1)
    iSize = iElement(1)
  End Sub
  Sub readSigLevel()
    sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
  End Sub
  Sub findLimits()

    dVar = dSD ^ 2

    ' Both critical values use N - 1 degrees of freedom and split the significance level evenly
    ' between the tails, e.g. 5% gives probabilities 0.025 and 0.975.
    dLowerChi2 = findChiFromP(sSigLevel / 2, iSize - 1)
    dUpperChi2 = findChiFromP(1 - sSigLevel / 2, iSize - 1)

    ' Each variance limit is (N - 1) times the sample variance divided by one critical value; for
    ' SD 2 and N 11 the numerator is 10 * 4 = 40.
    dLowerLimitVar = (iSize - 1) * dVar / dLowerChi2
    dUpperLimitVar = (iSize - 1) * dVar / dUpperChi2
    ' Square root is increasing, so taking it of the variance limits gives the standard deviation
    ' limits in the same order.
    dLowerLimitSD = dLowerLimitVar ^ 0.5
    dUpperLimitSD = dUpperLimitVar ^ 0.5

  End Sub
  Sub sayTitle()
    Dim myString As String

    myString = ""

    myString = myString & "CONFIDENCE INTERVAL FOR THE STANDARD DEVIATION" & vbCrLf
    myString = myString & vbCrLf
    myString = myString & "    Sample size N = " & iSize & vbCrLf
    myString = myString & "    Sample variance = " & writeDD(dVar) & vbCrLf
    myString = myString & "    Sample standard deviation = " & writeDD(dSD) & vbCrLf
    myString = myString & vbCrLf
    myString = myString & vbCrLf

    sDocu = sDocu & myString
  End Sub
  Sub sayChi2Values()
    Dim myString, Sig2 As String

    myString = ""
    ' Halves the level again so the printed chi-square labels match the probabilities passed to
    ' findChiFromP in findLimits.
    Sig2 = sSigLevel / 2
    myString = myString & "    Chi-Sq(" & writeDD(Sig2) & ", " & (iSize - 1) & ") = "
    myString = myString & writeDD((dLowerChi2)) & vbCrLf
    myString = myString & "    Chi-Sq(" & writeDD((1 - Sig2)) & ", " & (iSize - 1) & ") = "
    myString = myString & writeDD((dUpperChi2)) & vbCrLf

    myString = myString & vbCrLf
    myString = myString & vbCrLf
    sDocu = sDocu & myString
  End Sub
  Sub sayCIforVariance()
    Dim myString As String
    Dim lev1 As Double

    myString = ""
    ' Converts significance to a confidence percentage, e.g. 0.05 becomes 95.
    lev1 = (1 - sSigLevel) * 100
    ' The summary line rounds to iDeci places through writeDouble, while the breakdown below uses
    ' writeDD.
    myString = myString & "  " & writeDD(lev1) & "% CONFIDENCE INTERVAL FOR VARIANCE:" & _
                " (" & writeDouble(iDeci, (dLowerLimitVar)) & ", " & _
                writeDouble(iDeci, (dUpperLimitVar)) & ")" & vbCrLf

    myString = myString & vbCrLf
    myString = myString & "    Lower limit = (" & iSize & " - 1)(" & writeDD(dVar) & ") / "
    myString = myString & writeDD(dLowerChi2) & " = "
    myString = myString & writeDD(dLowerLimitVar) & vbCrLf

    myString = myString & "    Upper limit = (" & iSize & " - 1)(" & writeDD(dVar) & ") / "
    myString = myString & writeDD(dUpperChi2) & " = "
    myString = myString & writeDD(dUpperLimitVar) & vbCrLf

    myString = myString & vbCrLf
    myString = myString & vbCrLf
    sDocu = sDocu & myString
  End Sub
  Sub sayCIforSD()
    Dim myString As String
    Dim lev1 As Double

    myString = ""

    lev1 = (1 - sSigLevel) * 100
    myString = myString & "  " & writeDD(lev1) & "% CONFIDENCE INTERVAL FOR STANDARD DEVIATION:" & _
                " (" & writeDouble(iDeci, (dLowerLimitSD)) & ", " & _
                writeDouble(iDeci, (dUpperLimitSD)) & ")" & vbCrLf

    myString = myString & vbCrLf
    myString = myString & "    Lower limit = (" & writeDD(dLowerLimitVar) & ")^0.5 = "
    myString = myString & writeDD(dLowerLimitSD) & vbCrLf

    myString = myString & "    Upper limit = (" & writeDD(dUpperLimitVar) & ")^0.5 = "
    myString = myString & writeDD(dUpperLimitSD) & vbCrLf

    myString = myString & vbCrLf
    myString = myString & vbCrLf
    sDocu = sDocu & myString
  End Sub

  ''' <summary>
  ''' Refreshes the confidence label as the level changes; the percent format multiplies by 100, so
  ''' 0.95 shows as 95%. readSigLevel repeats the same conversion when OK is pressed.
  ''' </summary>
  Private Sub cboSigLevel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSigLevel.TextChanged
    sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)

    Dim level As Single
    level = 1 - sSigLevel
    lblConfidenceLevel.Text = Format(level, "0.####%")
  End Sub
End Class
