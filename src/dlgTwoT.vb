''' <summary>
''' Two-sample mean comparison from summary statistics. It reports a Z-test, a pooled t-test and
''' Welch's t-test for the chosen alternative and significance level.
''' </summary>
Public Class dlgTwoT
    ' Modificaiton History
    '   Sep 21, 2008
    '       When iWhichOpt=2, the right probability for the negative T value isn't
    '       correct. It is computed as P( < t). In fact, it is the proability of
    '       P( > t) when t is negative, and should be computed as 1-P( > t)
    '       when t is negative. this is corrected.

    Dim iGivenN1 As Integer             ' sample size 1
    Dim iGivenN2 As Integer             ' sample size 2

    Dim dGivenMean1 As Double           ' sample mean 1
    Dim dGivenMean2 As Double           ' sample mean 2

    Dim dGivenSD1 As Double             ' sample standard deviation 1
    Dim dGivenSD2 As Double             ' sample standard deviation 2

    Dim dGivenVar1 As Double            ' sample variance 1
    Dim dGivenVar2 As Double            ' sample variance 2

    Dim iWhichOpt As Integer            ' 1: not equal to
    '                                   ' 2: greater than
    '                                   ' 3: less than
    Dim cWhichOpt As String             ' not equal to ...
    Dim cProb As String                 ' for the P(>t) or P(< t) or P(>|t|)

    Dim dDFd As Double                  ' The true degree of freedom
    Dim iDFs As Integer                 ' The degree of freedom for same SD
    Dim iDFd As Integer                 ' The degree of freedom for diff SD
    Dim sSigLevel As Single             ' significance/confidence level

    Dim dPooledVar As Double            ' pooled sample variance
    Dim dPooledSD As Double             ' pooled sample standard deviation, DF=n1+n2-2

    Dim dTSsameSD As Double             ' test statistic: sample SD same
    Dim dTSdiffSD As Double             ' test statistic: sample SD different

    Dim dPsameSD As Double              ' significance prob, on test stat sameSD
    Dim dPdiffSD As Double              ' significance prob, on test stat diffSD

    Dim kN1 As Integer                  ' temporary storage of sample size 1
    Dim kN2 As Integer                  ' temporary storage of sample size 2
    Dim dM1 As Double                   ' temporary storage of sample mean 1
    Dim dM2 As Double                   ' temporary storage of sample mean 2
    Dim dS1 As Double                   ' temporary storage of sample SD 1
    Dim dS2 As Double                   ' temporary storage of sample SD 2

    Dim bValuesModified As Boolean      ' check if the values have been modified

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel discards the report text pending in sDocu so that nothing partial is written.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel         ' Changed per .NET conversion 05/01/06

        activateOtherForms()                            ' Activate other forms

        ' Clear the sDocu (front document)
        sDocu = ""

        Me.Close()
    End Sub

    ''' <summary>
    ''' Re-enables the other forms however this dialog closes, not only through the OK and Cancel
    ''' buttons.
    ''' </summary>
    Private Sub dlgTwoT_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Enable all other menus       
        activateOtherForms()                            ' Activate other forms
    End Sub

    Private Sub dlgTwoT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain
        With Me
            ' Centers the dialog inside frmMain. The Double result of "/" is rounded when assigned
            ' to Top and Left.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        txtN1.Text = iElement(1)
        txtN2.Text = iElement(2)
        txtMean1.Text = wDD(dMean(1))
        txtMean2.Text = wDD(dMean(2))
        txtSD1.Text = wDD(dSampleSD(1))
        txtSD2.Text = wDD(dSampleSD(2))

        With cboWhich
            .Items.Add("is not equal to")
            .Items.Add("is greater than")
            .Items.Add("is less than")
            .Text = "is not equal to"
        End With

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

        ' Snapshot taken from the text boxes through the same Val/numCP path the readers use, so
        ' an untouched box compares equal even when wDD shows a rounded value.
        kN1 = Val(txtN1.Text)
        kN2 = Val(txtN2.Text)
        dM1 = Val(numCP(txtMean1.Text))
        dM2 = Val(numCP(txtMean2.Text))
        dS1 = Val(numCP(txtSD1.Text))
        dS2 = Val(numCP(txtSD2.Text))
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK             ' Changed per .NET conversion 05/01/06

        activateOtherForms()                            ' Activate other forms

        readGivenN1()                                   ' read the given sample size 1 
        readGivenN2()                                   ' read the given sample size 2

        readGivenMean1()                                ' read the given sample mean 1
        readGivenMean2()                                ' read the given sample mean 2

        readGivenSD1()                                  ' read the given sample standard deviation 1
        readGivenSD2()                                  ' read the given sample standard deviation 2

        ' This must follow all six reads, since it compares their results against the snapshot
        ' taken at load.
        isValuesModified()                              ' check if any value is modified

        findWhichOpt()                                  ' find which option is chosen
        findSigLevel()                                  ' find the significance level chosen

        ' The plots are drawn only while the summaries still match the loaded samples. Once a
        ' value is edited, there is no data behind the new numbers.
        If bValuesModified = False Then                 ' no changes in variables, draw dot plot, 
            drawDotPlotInBox(2)                         ' draw vertical dotplot
            drawBoxWhiskersInBox(2)                     ' draw Box and whiskers
        End If


        showBasicStatistics()                           ' show basic statistics
        ' This writes the given values into the shared arrays before drawTwoCI runs. It comes
        ' after showBasicStatistics, which reads only the dGiven fields.
        replaceValues()                                 ' replace old values with new values

        ' The confidence percent is the complement of alpha: 5% becomes 95.
        drawTwoCI(100 * (1 - sSigLevel))                ' draw the confidence intervals

        writeTitle()                                    ' write the title
        ' These three must run before findSeveral, which reads iDFs, iDFd, dPooledSD and the
        ' dGivenVar values they set.
        findDFwhenEqualSD()                             ' find the degree of freedom, same SD
        findDFwhenUnequalSD()                           ' find the degree of freedom, unequal SD
        findPooledSD()                                  ' find the pooled SD (only when same SD)

        findSeveral()                                   ' find several results

        sayHypothesis()                                 ' say the hypotheses
        showMeanDifference()                            ' show the difference between x1b and x2b
        showZtest()                                     ' show the results of Z-test (population sigma known)

        showEqVarTS()                                   ' show the test statistic
        showEqVarCrit()                                 ' show the critical values
        showEqVarConclude()                             ' show the conclusions

        showUnEqVarTS()                                 ' show the test statistic
        showUnEqVarCrit()                               ' show the critical values
        showUnEqVarConclude()                           ' show the conclusions

        ' Runs only after every section has been appended to sDocu.
        writeTheResults()
        Me.Close()
        'New statements
        frmDocu.richText.Focus()

    End Sub

    Private Sub readGivenN1()
        On Error GoTo L0
        ' Assigning text to an Integer rounds to the nearest whole number, so "12.7" gives 13.
        ' Text that cannot convert raises an error and falls back to iElement(1).
        iGivenN1 = txtN1.Text
        Exit Sub

L0:
        iGivenN1 = iElement(1)
    End Sub

    Private Sub readGivenN2()
        On Error GoTo L0
        iGivenN2 = txtN2.Text
        Exit Sub

L0:
        iGivenN2 = iElement(2)
    End Sub

    Private Sub readGivenMean1()
        On Error GoTo L0
        ' Val returns 0 for text that does not start with a number instead of raising, so this
        ' fallback runs only when numCP or Val itself raises.
        dGivenMean1 = Val(numCP(txtMean1.Text))
        Exit Sub

L0:
        dGivenMean1 = dMean(1)
    End Sub

    Private Sub readGivenMean2()
        On Error GoTo L0
        dGivenMean2 = Val(numCP(txtMean2.Text))
        Exit Sub

L0:
        dGivenMean2 = dMean(2)
    End Sub

    Private Sub readGivenSD1()
        On Error GoTo L0
        If IsNumeric(txtSD1.Text) = False Then GoTo L0
        dGivenSD1 = Val(numCP(txtSD1.Text))
        Exit Sub

L0:
        dGivenSD1 = dSampleSD(1)
    End Sub

    Private Sub readGivenSD2()
        On Error GoTo L0
        If IsNumeric(txtSD2.Text) = False Then GoTo L0
        dGivenSD2 = Val(numCP(txtSD2.Text))
        Exit Sub

L0:
        dGivenSD2 = dSampleSD(2)
    End Sub

    Private Sub isValuesModified()
        bValuesModified = False
        ' Only whether any value differs matters, so the first difference ends the check.
        If iGivenN1 <> kN1 Then bValuesModified = True : Exit Sub
        If iGivenN2 <> kN2 Then bValuesModified = True : Exit Sub
        If dGivenMean1 <> dM1 Then bValuesModified = True : Exit Sub
        If dGivenMean2 <> dM2 Then bValuesModified = True : Exit Sub
        If dGivenSD1 <> dS1 Then bValuesModified = True : Exit Sub
        If dGivenSD2 <> dS2 Then bValuesModified = True : Exit Sub
    End Sub
    Private Sub findWhichOpt()
        ' These strings must match the items added in Load character for character. The box
        ' accepts typed text, and anything unmatched falls to "not equal to".
        If cboWhich.Text = "is greater than" Then
            iWhichOpt = 2
            cWhichOpt = " is greater than "
            cProb = " P(>t) "

        ElseIf cboWhich.Text = "is less than" Then
            iWhichOpt = 3
            cWhichOpt = " is less than "
            cProb = " P(<t) "

        Else        ' default is "is not equal to"
            iWhichOpt = 1
            cWhichOpt = " is not equal to "
            cProb = " P(>|T|) "
        End If
    End Sub

    Private Sub findSigLevel()
        ' cboSigLevel also accepts typed text, so any entry reaches this conversion, not just the
        ' three listed levels.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
    End Sub

    Private Sub replaceValues()
        iElement(1) = iGivenN1                          ' change to the new value (given values)
        iElement(2) = iGivenN2

        dMean(1) = dGivenMean1
        dMean(2) = dGivenMean2

        dSampleSD(1) = dGivenSD1
        dSampleSD(2) = dGivenSD2

        dSampleVar(1) = dGivenSD1 ^ 2
        dSampleVar(2) = dGivenSD2 ^ 2

        ' Standard error is SD / sqrt(N). Example: SD 2 with N 16 gives 0.5.
        dSE(1) = dGivenSD1 / iGivenN1 ^ 0.5
        dSE(2) = dGivenSD2 / iGivenN2 ^ 0.5
    End Sub

    Private Sub showBasicStatistics()
        Dim j As String = ""

        j += "BASIC STATISTICS" & vbCrLf
        j += "" & vbCrLf
        j += "   Sample       N         Mean           SD " & vbCrLf
        j += "  ------------------------------------------" & vbCrLf
        j += "      1  "
        j += writeIntegerRight(8, iGivenN1) & " "
        j += writeDAR(12, dGivenMean1) & " "
        j += writeDAR(12, dGivenSD1) & vbCrLf
        j += "      2  "
        j += writeIntegerRight(8, iGivenN2) & " "
        j += writeDAR(12, dGivenMean2) & " "
        j += writeDAR(12, dGivenSD2) & vbCrLf

        j += vbCrLf & vbCrLf

        ' Each show/write step appends to sDocu, so the report sections appear in the order
        ' OK_Button_Click calls them.
        sDocu += j
    End Sub

    Private Sub writeTitle()
        Dim j As String = ""

        j += "TEST FOR TWO POPULATION MEANS" & vbCrLf
        j += "" & vbCrLf

        sDocu += j
    End Sub
    Private Sub findDFwhenEqualSD()
        ' Example: N1 = 10 and N2 = 15 give 9 + 14 = 23.
        iDFs = (iGivenN1 - 1) + (iGivenN2 - 1)
    End Sub

    Private Sub findDFwhenUnequalSD()
        Dim numerator As Double
        Dim denominator As Double

        dGivenVar1 = dGivenSD1 ^ 2
        dGivenVar2 = dGivenSD2 ^ 2

        numerator = (dGivenVar1 / iGivenN1 + dGivenVar2 / iGivenN2) ^ 2
        ' Each sample needs N of at least 2. With N = 1, a term divides by (N - 1) = 0 and the
        ' degree of freedom is not finite.
        denominator = (dGivenVar1 / iGivenN1) ^ 2 / (iGivenN1 - 1) + (dGivenVar2 / iGivenN2) ^ 2 / (iGivenN2 - 1)

        dDFd = numerator / denominator
        ' Int truncates toward the lower degree of freedom, which gives a slightly wider critical
        ' value. Example: var1 = 4, n1 = 10 and var2 = 9, n2 = 15 give 1.0^2 / (0.16/9 + 0.36/14)
        ' = 22.99, which becomes 22.
        iDFd = Int(dDFd)
    End Sub

    Private Sub findPooledSD()                      ' find the pooled SD
        dGivenVar1 = dGivenSD1 ^ 2
        dGivenVar2 = dGivenSD2 ^ 2

        ' Weighted by each sample's degrees of freedom. Example: n1 = 10, s1 = 2 and n2 = 15, s2 =
        ' 3 give (9*4 + 14*9) / 23 = 7.043, so the pooled SD is 2.654.
        dPooledVar = ((iGivenN1 - 1) * dGivenVar1 + (iGivenN2 - 1) * dGivenVar2) / (iGivenN1 + iGivenN2 - 2)
        dPooledSD = dPooledVar ^ 0.5
    End Sub

    Private Sub findSeveral()                       ' find several results

        ' the test statistic
        dTSsameSD = (dGivenMean1 - dGivenMean2) / _
            (dPooledSD * (1 / iGivenN1 + 1 / iGivenN2) ^ 0.5)
        ' Same form as the Z statistic. It relies on dGivenVar1/2 having been set by the earlier
        ' DF and pooled-SD steps.
        dTSdiffSD = (dGivenMean1 - dGivenMean2) / _
                                    (dGivenVar1 / iGivenN1 + dGivenVar2 / iGivenN2) ^ 0.5

        dPsameSD = findRightFromT(dTSsameSD, iDFs)                ' find the probability
        dPdiffSD = findRightFromT(dTSdiffSD, iDFd)

        ' The two-sided P-value is twice the one-tail value computed from the same statistic.
        If iWhichOpt = 1 Then                           ' if "is not equal to"
            dPsameSD = 2 * dPsameSD
            dPdiffSD = 2 * dPdiffSD

        ElseIf iWhichOpt = 2 Then                       ' if "is greater to"

            ' For "greater than", the raw tail is replaced by its complement when t falls on the
            ' negative side. So t = -2 yields a P-value above 0.5 and can never reject.
            If dTSsameSD < 0 Then dPsameSD = 1 - dPsameSD        'Modified 09/21/08
            If dTSdiffSD < 0 Then dPdiffSD = 1 - dPdiffSD        'Modified 09/21/08

        ElseIf iWhichOpt = 3 Then                       ' if "is less to"
            ' Mirror of the case above: for "less than", a positive t takes the complement of the
            ' raw tail.
            If dTSsameSD > 0 Then dPsameSD = 1 - dPsameSD
            If dTSdiffSD > 0 Then dPdiffSD = 1 - dPdiffSD
        End If

    End Sub

    Private Sub sayHypothesis()
        Dim j As String = ""

        j += "    Ho: Population 1 mean is equal to population 2 mean." & vbCrLf
        j += "    Ha: Population 1 mean" & cWhichOpt & "population 2 mean." & vbCrLf
        j += "        (significance level = " & sSigLevel & ")" & vbCrLf & vbCrLf & vbCrLf

        sDocu += j
    End Sub

    Private Sub showMeanDifference()
        Dim j As String = ""

        j += "    Difference of the Two Sample Means: " & vbCrLf
        'Corrected 07/26/10
        j += "    Mean1 - Mean2 = " & writeDD(dGivenMean1)
        j += " - " & writeDD(dGivenMean2) & " = "
        j += writeDD(dGivenMean1 - dGivenMean2) & vbCrLf
        j += "" & vbCrLf
        j += "" & vbCrLf
        sDocu += j

    End Sub

    Private Sub showZtest()
        Dim abC As Double               ' for critical value
        Dim abC1 As Double              ' for 1st critical value, for the not equal to
        Dim abC2 As Double              ' for 2nd critical value, for the not equal to
        Dim abP As Double               ' for probability
        Dim j As String = ""
        Dim abSigLevel As Double
        Dim abZstat As Double

        abSigLevel = sSigLevel

        dGivenVar1 = dGivenSD1 ^ 2
        dGivenVar2 = dGivenSD2 ^ 2

        ' The sample SDs stand in for the known population SDs, so Z has the same value as Welch's
        ' t. Only the reference distribution differs.
        abZstat = (dGivenMean1 - dGivenMean2) / ( _
           (dGivenVar1 / iGivenN1 + dGivenVar2 / iGivenN2) ^ 0.5)

        If iWhichOpt = 1 Then       ' find the critical value
            ' Two-sided: alpha is split evenly, half in each tail. abP uses |Z| so the sign of Z
            ' does not matter.
            abC1 = findZfromLeft(abSigLevel / 2)     ' find the critical value

            abC2 = findZfromRight(abSigLevel / 2)     ' find the critical value

            ' find the probability
            abP = 2 * findRightFromZ(Math.Abs(abZstat))

        ElseIf iWhichOpt = 2 Then
            abC = findZfromRight(abSigLevel)     ' find the critical value

            abP = findRightFromZ(abZstat)         ' find the probability

        Else
            ' The lower critical value is the negated upper one, by the symmetry of the normal
            ' curve.
            abC = -1 * findZfromRight(abSigLevel)     ' find the critical value

            abP = findLeftFromZ(abZstat)         ' find the probability
        End If

        j += "  Z-TEST" & vbCrLf
        j += "    (It is necessary that the two population variances be known.)" & vbCrLf
        j += "" & vbCrLf
        j += "    Test Statistic Z" & vbCrLf
        '
        j += "      = " & writeDD(dGivenMean1 - dGivenMean2) & " / (" & writeDD(dGivenVar1) & "/" & iGivenN1 & " + " & writeDD(dGivenVar2) & "/" & iGivenN2 & ")^0.5" & vbCrLf

        j += "      = " & writeDD(abZstat) & vbCrLf & vbCrLf

        If iWhichOpt = 1 Then       ' show the critical values
            j += "    Critical Values (alpha = " & sSigLevel & ")" & vbCrLf

            j += "      = " & writeDD(abC1) & " and " & writeDD(abC2) & vbCrLf & vbCrLf

        ElseIf iWhichOpt = 2 Then
            j += "    Critical Value (alpha = " & sSigLevel & ") = " & writeDD(abC) & vbCrLf & vbCrLf
        Else
            j += "    Critical Value (alpha = " & sSigLevel & ") = " & writeDD(abC) & vbCrLf & vbCrLf
        End If

        If iWhichOpt = 1 Then
            j += "    P(>|Z|) = " & writeDD(abP) & vbCrLf & vbCrLf
            ' The comparison is strict, so a P-value exactly equal to alpha fails to reject.
            If abP < abSigLevel Then
                j += "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                j += "    The population 1 mean is not equal to the population 2 mean." & vbCrLf
            Else
                j += "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                j += "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
            End If

        ElseIf iWhichOpt = 2 Then
            j += "    P(>Z) = " & writeDD(abP) & vbCrLf & vbCrLf
            If abP < abSigLevel Then
                j += "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                j += "    The population 1 mean is greater than the population 2 mean." & vbCrLf
            Else
                j += "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                j += "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
            End If
        Else
            j += "    P(<Z) = " & writeDD(abP) & vbCrLf & vbCrLf
            If abP < abSigLevel Then
                j += "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                j += "    The population 1 mean is less than the population 2 mean." & vbCrLf
            Else
                j += "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                j += "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
            End If
        End If

        j += "" & vbCrLf
        j += "" & vbCrLf

        sDocu += j
    End Sub

    Private Sub showEqVarTS()
        Dim j As String

        '' test statistics
        j = ""
        j += "  T-TEST (assuming two population variances are equal)" & vbCrLf & vbCrLf

        j += "    Degree of freedom = (" & iGivenN1 & " - 1) + (" & iGivenN2 & " - 1) = " & iDFs & vbCrLf & vbCrLf

        j += "    Variance1 = " & writeDD(dGivenSD1) & " ^ 2 = " & writeDD(dGivenVar1) & vbCrLf
        j += "    Variance2 = " & writeDD(dGivenSD2) & " ^ 2 = " & writeDD(dGivenVar2) & vbCrLf
        j += "" & vbCrLf

        j += "    Pooled sample variance" & vbCrLf
        j += "      = ((" & iGivenN1 & " - 1) * " & writeDD(dGivenVar1) & " + ("
        j += "" & iGivenN2 & " - 1) * " & writeDD(dGivenVar2) & " / ("
        j += "" & iGivenN1 & " + " & iGivenN2 & " - 2)" & vbCrLf
        j += "      = " & writeDD(dPooledVar) & vbCrLf & vbCrLf

        j += "    Pooled sample standard deviation" & vbCrLf
        j += "      = " & writeDD(dPooledVar) & " ^ 0.5 = " & writeDD(dPooledSD) & vbCrLf
        j += "" & vbCrLf
        j += "    Test Statistic (t)" & vbCrLf
        j += "      = (" & writeDD(dGivenMean1) & " - " & writeDD(dGivenMean2) & ") / "
        j += "" & writeDD(dPooledSD) & " * (1 / " & iGivenN1 & " + 1 / " & iGivenN2 & ") ^ 0.5" & vbCrLf
        j += "      = " & writeDD(dTSsameSD) & vbCrLf
        j += "" & vbCrLf

        sDocu += j

    End Sub

    Private Sub showEqVarCrit()
        Dim abC As Double               ' for critical value
        Dim abD As Double
        Dim j As String = ""
        Dim abSigLevel As Double
        Dim abAlpha As Double
        Dim abAlpha2 As Double

        abAlpha = sSigLevel

        ' Two-sided halves alpha before the lookup. At 5%, the labels become T(0.975, df) and
        ' T(0.025, df).
        If iWhichOpt = 1 Then
            abAlpha = abAlpha / 2
        End If

        abC = findTfromRight(iDFs, abAlpha)     ' find the critical value

        j += "    Critical value: " & vbCrLf
        If iWhichOpt = 1 Then        ' show the critical values

            j += "      T(" & writeDD(1 - abAlpha) & ", " & iDFs & ") = " & writeDD(-1 * abC)
            j += "      T(" & writeDD(abAlpha) & ", " & iDFs & ") = " & writeDD(abC) & vbCrLf

        ElseIf iWhichOpt = 2 Then
            j += "      T(" & writeDD(abAlpha) & ", " & iDFs & ") = " & writeDD(abC) & vbCrLf
        Else
            j += "      T(" & writeDD(1 - abAlpha) & ", " & iDFs & ") = " & writeDD(-1 * abC) & vbCrLf
        End If

        j += "" & vbCrLf

        sDocu += j
    End Sub

    Private Sub showEqVarConclude()
        Dim abP As Double               ' for P value
        Dim j As String = ""
        Dim abSigLevel As Double

        abSigLevel = sSigLevel

        If iWhichOpt = 1 Then
            j += "    P(>|t|) = " & writeDD(dPsameSD) & vbCrLf

        ElseIf iWhichOpt = 2 Then
            j += "    P(> t) = " & writeDD(dPsameSD) & vbCrLf

        Else
            j += "    P(< t) = " & writeDD(dPsameSD) & vbCrLf

        End If
        j += "" & vbCrLf

        ' dPsameSD already matches the chosen Ha, since findSeveral doubled or complemented it.
        If dPsameSD < abSigLevel Then
            j += "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf

            If iWhichOpt = 1 Then
                j += "    The population 1 mean is not equal to the population 2 mean." & vbCrLf
            ElseIf iWhichOpt = 2 Then
                j += "    The population 1 mean is greater than the population 2 mean." & vbCrLf
            Else
                j += "    The population 1 mean is less than the population 2 mean." & vbCrLf
            End If

        Else
            j += "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            j += "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If

        j += "" & vbCrLf
        j += "" & vbCrLf

        sDocu += j
    End Sub

    Private Sub showUnEqVarTS()
        Dim j As String

        '' test statistics
        j = ""
        j += "  T-TEST (not assuming two population variances are equal)  - WELCH'S T-TEST" & vbCrLf & vbCrLf

        j += "    Degree of freedom" & vbCrLf
        j += "      = (" & writeDD(dGivenVar1) & "/" & iGivenN1 & " + " & writeDD(dGivenVar2) & "/" & iGivenN2 & ")^2" & vbCrLf
        j += "        / ((" & writeDD(dGivenVar1) & "/" & iGivenN1 & ")^2/(" & iGivenN1 & "-1)"
        j += " + (" & writeDD(dGivenVar2) & "/" & iGivenN2 & ")^2/(" & iGivenN2 & "-1))" & vbCrLf
        j += "      = " & writeDD(dDFd) & " --> " & iDFd & vbCrLf & vbCrLf

        j += "    Test Statistic (t)" & vbCrLf
        j += "      = (" & writeDD(dGivenMean1) & " - " & writeDD(dGivenMean2) & ") / ("
        j += "" & writeDD(dGivenVar1) & "/" & iGivenN1 & " + " & writeDD(dGivenVar2) & "/" & iGivenN2 & ")^0.5" & vbCrLf
        j += "      = " & writeDD(dTSdiffSD) & vbCrLf
        j += "" & vbCrLf

        sDocu += j

    End Sub

    Private Sub showUnEqVarCrit()
        Dim abC As Double               ' for critical value
        Dim abD As Double
        Dim j As String = ""
        Dim abSigLevel As Double
        Dim abAlpha As Double
        Dim abAlpha2 As Double

        abAlpha = sSigLevel

        If iWhichOpt = 1 Then
            abAlpha = abAlpha / 2
        End If

        ' Uses the truncated Welch degree of freedom, matching the value reported as "--> iDFd".
        abC = findTfromRight(iDFd, abAlpha)     ' find the critical value

        j += "    Critical value: " & vbCrLf
        If iWhichOpt = 1 Then        ' show the critical values

            j += "      T(" & writeDD(1 - abAlpha) & ", " & iDFd & ") = " & writeDD(-1 * abC)
            j += "      T(" & writeDD(abAlpha) & ", " & iDFd & ") = " & writeDD(abC) & vbCrLf

        ElseIf iWhichOpt = 2 Then
            j += "      T(" & writeDD(abAlpha) & ", " & iDFd & ") = " & writeDD(abC) & vbCrLf
        Else
            j += "      T(" & writeDD(1 - abAlpha) & ", " & iDFd & ") = " & writeDD(-1 * abC) & vbCrLf
        End If

        j += "" & vbCrLf

        sDocu += j
    End Sub
    Private Sub showUnEqVarConclude()
        Dim abP As Double               ' for P value
        Dim j As String = ""
        Dim abSigLevel As Double

        abSigLevel = sSigLevel

        If iWhichOpt = 1 Then
            j += "    P(>|t|) = " & writeDD(dPdiffSD) & vbCrLf

        ElseIf iWhichOpt = 2 Then
            j += "    P(> t) = " & writeDD(dPdiffSD) & vbCrLf

        Else
            j += "    P(< t) = " & writeDD(dPdiffSD) & vbCrLf

        End If
        j += "" & vbCrLf

        If dPdiffSD < abSigLevel Then
            j += "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf

            If iWhichOpt = 1 Then
                j += "    The population 1 mean is not equal to the population 2 mean." & vbCrLf
            ElseIf iWhichOpt = 2 Then
                j += "    The population 1 mean is greater than the population 2 mean." & vbCrLf
            Else
                j += "    The population 1 mean is less than the population 2 mean." & vbCrLf
            End If

        Else
            j += "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
            j += "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
        End If

        j += "" & vbCrLf
        j += "" & vbCrLf

        sDocu += j
    End Sub

End Class
