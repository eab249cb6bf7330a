''' <summary>
''' Runs an F-test on two variances entered in this dialog and appends the report text to the shared
''' sDocu string. Load fills the option lists and pre-fills the fields from dSampleVar and iElement
''' at indexes 1 and 2. OK reads and checks the fields, reads the chosen alternative and
''' significance level, and, if the input is valid, calls the report steps in a fixed order: title,
''' hypotheses, F value, critical values, probabilities, p-value, conclusion. These steps share
''' state through fields: iWhichOpt selects each branch, findFvalue must set dFvalue before findProb
''' and sayPvalue, and findProb fills dProbOne and dProbTwo for sayPvalue and explainResult.
''' </summary>
Public Class dlgFtest
    ''' <summary>
    ''' Set True by isProperValues when the variances or degrees of freedom cannot be used; OK then
    ''' skips every test step.
    ''' </summary>
    Private flag As Boolean = False
    ''' <summary>
    ''' True when any entered value differs from the stored sample values; OK draws the
    ''' box-and-whisker plot only when this is False.
    ''' </summary>
    Private bChangedValues As Boolean = False
    Private dVar1 As Double
    Private dVar2 As Double
    Private dFvalue As Double

    Private iDF1 As Integer
    Private iDF2 As Integer

    ''' <summary>
    ''' Significance level as a fraction, set by changePercent2Decimal with 0.05 as its second
    ''' argument.
    ''' </summary>
    Private sSigLevel As Single
    ''' <summary>
    ''' Holds the result of findRightFromF, which sayPvalue reports as P(&gt;F); findProb replaces
    ''' it with its complement for the "less than" option.
    ''' </summary>
    Private dProbOne As Double
    ''' <summary>
    ''' Set only for the two-tailed option.
    ''' </summary>
    Private dProbTwo As Double

    ''' <summary>
    ''' 1 = not equal, 2 = greater than, 3 = less than, 4 = combo text matched none of these; any
    ''' value other than 1 or 2 takes the "less than" branch in the report steps.
    ''' </summary>
    Private iWhichOpt As Integer
    Private cWhichOpt As String

#Region "Initialization "
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgFtest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain
        ' Center the form
        With Me
            ' Centers the dialog within frmMain's size, not on the screen.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With


        With cboWhich
            .Items.Add("is not equal to")
            .Items.Add("is greater than")
            .Items.Add("is less than")
            ' The default text must match a string in readCboWhich exactly, or iWhichOpt becomes
            ' 4.
            .Text = "is not equal to"
        End With

        With cboSigLevel
            .Items.Add(" 10%")
            .Items.Add(" 5%")
            .Items.Add(" 1%")
            .Text = " 5%"
        End With

        ' The fields are pre-filled from the same sources checkValuesChanged compares against, so
        ' untouched fields count as unchanged.
        txtVar1.Text = wDD(dSampleVar(1))
        txtVar2.Text = wDD(dSampleVar(2))

        txtN1.Text = iElement(1)
        txtN2.Text = iElement(2)

    End Sub
#End Region

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click


        ' Set before validation, so the dialog closes with OK even when the input is rejected.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        ' readValues must run before checkValuesChanged and isProperValues, since both use only
        ' the fields it sets.
        activateOtherForms()
        readValues()
        ' To check whether the values are changed
        checkValuesChanged()

        ' To check whether it is proper values
        isProperValues()
        ' To read option

        readCboWhich()

        readSigLevel()

        ' 3. Hypothesis testing
        If flag = False Then
            If bChangedValues = False Then
                drawBoxWhiskersNoOutlier(2)
            End If
            sayTitle()
            sayHypothesis()
            findFvalue()
            showCriticalValue()
            findProb()
            sayPvalue()
            explainResult()
        End If

        ' These run on both paths, after any error text that isProperValues added to sDocu.
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()

    End Sub

#Region "The calculation "

    Private Sub readValues()
        ' Val returns 0 for text that does not start with a number, so a bad variance gives 0 and
        ' is rejected later. CInt throws on bad text, and then all four values are reset to the
        ' stored samples, including any that parsed correctly. For example, N1 = "12" gives iDF1 =
        ' 11.
        Try
            dVar1 = Val(numCP(txtVar1.Text))
            dVar2 = Val(numCP(txtVar2.Text))
            iDF1 = CInt(txtN1.Text) - 1
            iDF2 = CInt(txtN2.Text) - 1
        Catch ex As Exception
            dVar1 = dSampleVar(1)
            dVar2 = dSampleVar(2)
            iDF1 = iElement(1) - 1
            iDF2 = iElement(2) - 1
        End Try
    End Sub

    Private Sub checkValuesChanged()
        ' Any single difference above 0.0001 counts as a change. The degrees of freedom are
        ' integers, so any difference of 1 counts.
        If Math.Abs(dVar1 - dSampleVar(1)) > 0.0001 Then
            bChangedValues = True

        ElseIf Math.Abs(dVar2 - dSampleVar(2)) > 0.0001 Then
            bChangedValues = True

        ElseIf Math.Abs(iDF1 - (iElement(1) - 1)) > 0.0001 Then
            bChangedValues = True

        ElseIf Math.Abs(iDF2 - (iElement(2) - 1)) > 0.0001 Then
            bChangedValues = True

        Else
            bChangedValues = False
        End If


    End Sub


    Private Sub isProperValues()

        ' Both variances must be positive. dVar2 is the divisor in findFvalue. The variance check
        ' runs first, so when both checks fail only the variance message is written.
        If Not (dVar1 > 0 And dVar2 > 0) Then
            flag = True
            sDocu += "F-test is impossible because of improper variance(s)." + vbCrLf
            sDocu += "  Variance 1 = " + writeDD(dVar1) + vbCrLf
            sDocu += "  Variance 2 = " + writeDD(dVar2) + vbCrLf
        ElseIf Not (iDF1 > 0 And iDF2 > 0) Then
            flag = True
            sDocu += "F-test is impossible because of improper degree of freedom(s)." + vbCrLf
            sDocu += "  Degree of Freedom 1 = " + CStr(iDF1) + vbCrLf
            sDocu += "  Degree of Freedom 2 = " + CStr(iDF2) + vbCrLf

        Else
            iDF1 = iDF1
            iDF2 = iDF2
        End If

    End Sub

    Private Sub readCboWhich()

        ' The match is exact and uses the combo text without the padding spaces of cWhichOpt.
        If cboWhich.Text = "is not equal to" Then
            iWhichOpt = 1
            cWhichOpt = " is not equal to "

        ElseIf cboWhich.Text = "is greater than" Then
            iWhichOpt = 2
            cWhichOpt = " is greater than "
        ElseIf cboWhich.Text = "is less than" Then
            iWhichOpt = 3
            cWhichOpt = " is less than "
        Else
            iWhichOpt = 4
        End If
    End Sub

    Private Sub readSigLevel()
        ' Reads the level the same way as cboSigLevel_TextChanged.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
    End Sub


    Private Sub sayTitle()
        Dim sTitle As String = ""

        sTitle += "F-TEST FOR EQUALITY OF TWO VARIANCES" + vbCrLf
        sTitle += "  " + vbCrLf

        sTitle += "                 N          Variance " + vbCrLf
        sTitle += "  -----------------------------------" + vbCrLf
        ' N is shown as df + 1, which gives back the entered sample size.
        sTitle += "   Sample 1 " + writeIntegerRight(6, iDF1 + 1) + "  " + writeDAR(16, dVar1) + vbCrLf
        sTitle += "   Sample 2 " + writeIntegerRight(6, iDF2 + 1) + "  " + writeDAR(16, dVar2) + vbCrLf
        sTitle += "  " + vbCrLf
        sTitle += "  " + vbCrLf

        sDocu += sTitle
    End Sub


    Private Sub sayHypothesis()

        Dim sHypo As String = ""

        sHypo += "  Ho: Population 1 variance is equal to population 2 variance." + vbCrLf

        If iWhichOpt = 1 Then


            sHypo += "  Ha: Population 1 variance is not equal to popuolaton 2 variance." + vbCrLf
        ElseIf iWhichOpt = 2 Then


            sHypo += "  Ha: Population 1 variance is greater than population 2 variance." + vbCrLf
        Else


            sHypo += "  Ha: Population 1 variance is less than population 2 variance." + vbCrLf
        End If

        sHypo += "      (significance level = " & CStr(sSigLevel) & ")" + vbCrLf

        sHypo += "" + vbCrLf
        sHypo += "" + vbCrLf
        sDocu += sHypo

    End Sub


    Private Sub findFvalue()

        Dim sHypo As String = ""

        ' Sample 1 is always the numerator, for example 12.5 / 5 = 2.5. The "greater than" option
        ' therefore uses the upper tail.
        dFvalue = dVar1 / dVar2

        sHypo += "  F-value = " + writeDD(dVar1) + " / " + writeDD(dVar2)

        sHypo += " = " + writeDD(dFvalue) + vbCrLf
        sHypo += "" + vbCrLf

        sDocu += sHypo

    End Sub

    Private Sub showCriticalValue()
        Dim sHypo As String = ""
        ' The two-tailed test splits α between the tails. With α = 0.05, findFfromRight gets 0.975
        ' and 0.025.
        If iWhichOpt = 1 Then
            sHypo += "  F critical two tails (significance level = " + Format(sSigLevel, "0.######") + ") = "
            sHypo += writeDD(findFfromRight(1 - sSigLevel / 2, iDF1, iDF2))
            sHypo += "  and  " + writeDD(findFfromRight(sSigLevel / 2, iDF1, iDF2)) + vbCrLf

        ElseIf iWhichOpt = 2 Then


            sHypo += "  F critical right tails(significance level = " + Format(sSigLevel, "0.######") + ") = "
            sHypo += writeDD(findFfromRight(sSigLevel, iDF1, iDF2)) + vbCrLf
        Else
            sHypo += "  F critical left tail (significance level = " + Format(sSigLevel, "0.######") + ") = "
            ' The left-tail test passes 1 - α, which is 0.95 when α = 0.05.
            sHypo += writeDD(findFfromRight(1 - sSigLevel, iDF1, iDF2)) + vbCrLf
        End If

        sHypo += "" + vbCrLf
        sDocu += sHypo
    End Sub


    Private Sub findProb()

        Dim sHypo As String = ""

        sHypo += "    DF1 = " + CStr(iDF1) + vbCrLf
        sHypo += "    DF2 = " + CStr(iDF2) + vbCrLf
        sHypo += "" + vbCrLf
        ' Two-tailed: the smaller tail is doubled. P(>F) = 0.98 gives 2 × 0.02 = 0.04, and 0.03
        ' gives 0.06. Option 3 uses the complement, so 0.98 becomes P(<F) = 0.02.
        dProbOne = findRightFromF(dFvalue, iDF1, iDF2)

        If iWhichOpt = 1 Then
            If dProbOne > 0.5 Then
                dProbTwo = 2 * (1 - dProbOne)
            Else
                dProbTwo = 2 * dProbOne
            End If
        ElseIf iWhichOpt = 2 Then
            dProbOne = dProbOne
        Else
            dProbOne = 1 - dProbOne
        End If

        sDocu += sHypo

    End Sub

    Private Sub sayPvalue()

        Dim sHypo As String = ""

        If iWhichOpt = 1 Then
            ' The label names the tail that F lies in. F = 2.5 prints "P(<1/F or >F)".
            If dFvalue > 1 Then
                sHypo += "  P(<1/F or >F) = "
            Else
                sHypo += "  P(<F or >1/F) = "
            End If
            sHypo += writeDD(dProbTwo) + " (for a two-tailed test)" + vbCrLf


        ElseIf iWhichOpt = 2 Then
            sHypo += "  P(>F) = " + writeDD(dProbOne) + " (for an upper one-tailed test)" + vbCrLf
        Else
            sHypo += "  P(<F) = " + writeDD(dProbOne) + " (for a lower one-tailed test)" + vbCrLf
        End If


        sHypo += "" + vbCrLf
        sDocu += sHypo

    End Sub


    Private Sub explainResult()
        Dim sHypo As String = ""

        If iWhichOpt = 1 Then
            ' The comparison is strict, so a p-value exactly equal to α fails to reject.
            If dProbTwo < sSigLevel Then

                sHypo += "  Reject the null hypothesis at significance level " & CStr(sSigLevel) & "." + vbCrLf
                sHypo += "  Population 1 variance is not equal to popuolaton 2 variance."

            Else


                sHypo += "  Fail to reject the null hypothesis at significance level " & CStr(sSigLevel) & "." + vbCrLf
                sHypo += "  There is not enough evidence to support the alternative hypothesis." + vbCrLf
            End If

        ElseIf iWhichOpt = 2 Then
            ' The one-tailed options compare dProbOne, which findProb has already set to the
            ' matching tail.
            If dProbOne < sSigLevel Then


                sHypo += "  Reject the null hypothesis at significance level " & CStr(sSigLevel) & "." + vbCrLf
                sHypo += "  Population 1 variance is greater than popuolaton 2 variance."

            Else

                sHypo += "  Fail to reject the null hypothesis at significance level " & CStr(sSigLevel) & "." + vbCrLf
                sHypo += "  There is not enough evidence to support the alternative hypothesis." + vbCrLf
            End If
        Else

            If dProbOne < sSigLevel Then

                sHypo += "  Reject the null hypothesis at significance level " & CStr(sSigLevel) & "." + vbCrLf
                sHypo += "  Population 1 variance is less than popuolaton 2 variance."
            Else


                sHypo += "  Fail to reject the null hypothesis at significance level " & CStr(sSigLevel) & "." + vbCrLf
                sHypo += "  There is not enough evidence to support the alternative hypothesis." + vbCrLf
            End If


        End If

        sHypo += "" + vbCrLf
        sDocu += sHypo

    End Sub

#End Region

    Private Sub cboSigLevel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSigLevel.TextChanged

        ' Also runs when Load sets the default " 5%", so the label is filled before any user
        ' change.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)

        Dim iLevel As Single = 1 - sSigLevel

        ' The "%" format multiplies by 100, so α = 0.05 gives 0.95, shown as "95%".
        lblConfidenceLevel.Text = Format(iLevel, "0.####%")

    End Sub
End Class
