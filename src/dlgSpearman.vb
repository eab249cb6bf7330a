''' <summary>
''' A Spearman rank correlation dialog: when OK is pressed it reads the tail choice and significance
''' level, then appends a text report to the shared string sDocu. The report holds a rank table, the
''' coefficient computed as the Pearson correlation of the rank columns sRank(1, i) and sRank(2, i),
''' a second D^2-based method when no ranks tie, the hypotheses, and then both a Fisher-z test and a
''' t test. The class fields carry results between steps, so the call order in OK_Button_Click
''' matters. findRS fills the sums, means and dRS that the display routines print, showDataRankNoTie
''' builds sSSDiff for findRSNoTie, and the hypothesis and test routines read the final dRS,
''' iWhichOpt and dSigLevel. Cancel empties sDocu instead of appending to it.
''' </summary>
Public Class dlgSpearman

    'General Declaration
    Dim sSSDiff As Single

    ''' <summary>
    ''' Results of findRS, kept as fields so that showDataRank and showRS can print them later; dRS
    ''' may be overwritten by findRSNoTie before the tests read it.
    ''' </summary>
    Dim dRS, dSx, dSy, dSxy, dMeanX, dMeanY, dSSx, dSSy As Double

    ''' <summary>
    ''' Set to 1 for one-tailed and 2 otherwise by readWhichOpt; the later routines test only for 2,
    ''' so any other value takes the one-tailed path.
    ''' </summary>
    Dim iWhichOpt As Integer
    ''' <summary>
    ''' The Single copy is concatenated into the report text, while the Double copy below is used
    ''' for the p-value comparisons and critical-value lookups.
    ''' </summary>
    Dim sSigLevel As Single
    Dim dSigLevel As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        ' activateOtherForms is also called from the Disposed handler.
        activateOtherForms()

        ' Cancel empties the whole sDocu string before closing.
        sDocu = ""
        Me.Close()

    End Sub

    'Supporting Codes
    Private Sub dlgSpearman_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed


        ' Runs on disposal, whichever way the dialog was closed.
        Call activateOtherForms()


    End Sub

    Private Sub dlgSpearman_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load


        ' The dialog becomes an MDI child of frmMain before it is centred in frmMain's size. For
        ' example, a frmMain height of 800 and a dialog height of 300 give Top = 250.
        Me.MdiParent = frmMain

        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' The five levels are text, and readSigLevel converts whichever one is selected; 5% is
        ' preselected.
        With Me.cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Items.Add("0.5%")
            .Items.Add("0.1%")
            .Text = "5%"
        End With

        ' Two-tailed is the default, which readWhichOpt maps to iWhichOpt = 2.
        Me.optOneTailed.Checked = False
        Me.optTwoTailed.Checked = True

    End Sub


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click


        Me.DialogResult = Windows.Forms.DialogResult.OK

        Call activateOtherForms()

        ' These must run before sayHypothesis and the two tests, which read iWhichOpt, sSigLevel
        ' and dSigLevel.
        Call readWhichOpt()
        Call readSigLevel()

        Call showScatterPlot(1, 2)
        Call showTable2MeanMedianZeroDisplay()

        ' findRS must come before showDataRank and showRS, because both print the sums, means and
        ' dRS it stores.
        Call findRS()
        Call writeTitle()
        Call showDataRank()
        Call showRS()

        ' With no ties, showDataRankNoTie computes sSSDiff and findRSNoTie then replaces dRS. For
        ' untied ranks 1..n the two formulas agree; for X = 1,2,3 and Y = 1,3,2 both give 0.5.
        If isThereTie() = False Then
            Call writeTitleNoTie()
            Call showDataRankNoTie()
            Call findRSNoTie()

        End If

        Call sayHypothesis()

        ' Both tests are always appended, each reading the dRS that is current at this point.
        Call findPusingZ()
        Call findPusingT()


        Call writeTheResults()

        Me.Close()
        frmDocu.richText.Focus()


    End Sub
    Private Sub readWhichOpt()

        ' Only an explicit one-tailed choice yields 1; anything else counts as two-tailed.
        If Me.optOneTailed.Checked = True Then
            iWhichOpt = 1
        Else
            iWhichOpt = 2
        End If


    End Sub
    Private Sub readSigLevel()

        ' The 0.05 passed here matches the 5% text preselected in Load.
        sSigLevel = changePercent2Decimal(Me.cboSigLevel.Text, 0.05)
        dSigLevel = sSigLevel

    End Sub

    Private Sub writeTitle()

        Dim sTempString As String = ""

        sTempString = sTempString & "SPEARMAN RANK CORRELATION" & vbCrLf & vbCrLf

        sDocu = sDocu & sTempString

    End Sub
    ''' <summary>
    ''' Computes Sxy / (SSx * SSy) ^ 0.5 over the rank columns. For X ranks 1,2,3 and Y ranks 1,3,2
    ''' the means are 2 and 2, the deviations are -1,0,1 and -1,1,0, Sxy = 1, SSx = 2, SSy = 2, and
    ''' dRS = 1 / 2 = 0.5.
    ''' </summary>
    Private Sub findRS()

        Dim i As Integer

        dSx = 0
        dSy = 0
        dSxy = 0
        dSSx = 0
        dSSy = 0

        ' iElement(1) is used as the count for both columns, so column 2 is read for the same
        ' number of entries.
        For i = 1 To iElement(1)
            dSx = dSx + sRank(1, i)
            dSy = dSy + sRank(2, i)
        Next i

        ' Division here is floating point, so a count of zero gives NaN rather than an exception.
        dMeanX = dSx / iElement(1)
        dMeanY = dSy / iElement(1)

        For i = 1 To iElement(1)
            dSxy = dSxy + (sRank(1, i) - dMeanX) * (sRank(2, i) - dMeanY)
            dSSx = dSSx + (sRank(1, i) - dMeanX) ^ 2
            dSSy = dSSy + (sRank(2, i) - dMeanY) ^ 2
        Next i

        ' If either rank column is constant, SSx or SSy is 0 and Sxy is 0 too, so dRS becomes NaN.
        dRS = dSxy / (dSSx * dSSy) ^ 0.5

    End Sub
    ''' <summary>
    ''' Prints a per-subject table of ranks, deviations from the means, their squares and their
    ''' products, followed by Sum and Mean rows, using the fields findRS already filled.
    ''' </summary>
    Private Sub showDataRank()

        Dim i As Integer
        Dim sTempString As String = ""

        sTempString = sTempString & "            Rank" & vbCrLf
        sTempString = sTempString & "          --------------------------------------------------------------" & vbCrLf
        sTempString = sTempString & "    Sbj        X     Y    X-mX    Y-mY   (X-mX)^2  (Y-mY)^2 (X-mX)(Y-mY)" & vbCrLf
        sTempString = sTempString & "   -----  --------------------------------------------------------------" & vbCrLf


        sSSDiff = 0

        For i = 1 To iElement(1)

            sTempString = sTempString & writeIntegerRight(7, i) & "   "
            sTempString = sTempString & writeStringRight(6, sRank(1, i).ToString)
            sTempString = sTempString & writeStringRight(6, sRank(2, i).ToString)

            ' Deviations use the means stored by findRS, so this table matches the printed
            ' coefficient only if findRS ran first.
            sTempString = sTempString & writeDoubleRight(8, 1, sRank(1, i) - dMeanX)
            sTempString = sTempString & writeDoubleRight(8, 1, sRank(2, i) - dMeanY)
            sTempString = sTempString & writeDoubleRight(10, 2, (sRank(1, i) - dMeanX) ^ 2)
            sTempString = sTempString & writeDoubleRight(10, 2, (sRank(2, i) - dMeanY) ^ 2)

            sTempString = sTempString & writeDoubleRight(10, 2, (sRank(1, i) - dMeanX) * (sRank(2, i) - dMeanY))

            sTempString = sTempString & vbCrLf

        Next i

        sTempString = sTempString & "   -----  --------------------------------------------------------------" & vbCrLf

        sTempString = sTempString & "   Sum    "
        sTempString = sTempString & writeStringRight(6, dSx.ToString) & writeStringRight(6, dSy.ToString)
        ' These 16 spaces skip the two 8-wide deviation columns, whose sums are always zero, so
        ' that SSx, SSy and Sxy line up under their headers.
        sTempString = sTempString & writeSymbol(16, " ")
        sTempString = sTempString & writeDoubleRight(10, 2, dSSx) & writeDoubleRight(10, 2, dSSy)
        sTempString = sTempString & writeDoubleRight(10, 2, dSxy)

        sTempString = sTempString & vbCrLf

        sTempString = sTempString & "   Mean   "
        ' The Mean row prints the means to one decimal in the same 6-wide columns as the rank sums
        ' above.
        sTempString = sTempString & writeDoubleRight(6, 1, dMeanX) & writeDoubleRight(6, 1, dMeanY)
        sTempString = sTempString & writeSymbol(16, " ")

        sTempString = sTempString & vbCrLf
        sTempString = sTempString & "   -----  --------------------------------------------------------------" & vbCrLf

        sTempString = sTempString & vbCrLf

        sDocu = sDocu & sTempString

    End Sub
    Private Sub showRS()


        Dim sTempString As String = ""

        sTempString = sTempString & "    Spearman Rank Correlation Coefficient" & vbCrLf
        ' Echoes the formula with the stored numbers, so it shows the Pearson-on-ranks value that
        ' findRS computed.
        sTempString = sTempString & "      = " & writeDD(dSxy) & " / (" & writeDD(dSSx) & " * " & writeDD(dSSy) & ") ^ 0.5" & vbCrLf
        sTempString = sTempString & "      = " & writeDD(dRS) & vbCrLf
        sTempString = sTempString & vbCrLf
        sTempString = sTempString & vbCrLf

        sDocu = sDocu & sTempString

    End Sub
    ''' <summary>
    ''' Compares every pair i &lt; j among the first iLess entries and reports True as soon as any
    ''' two ranks match in either column. If iLess is below 2, the loops do not run and False is
    ''' returned. For example, X ranks 1, 2.5, 2.5 tie at i = 2, j = 3.
    ''' </summary>
    Function isThereTie()

        Dim bThereTie As Boolean = False

        Dim i, j As Integer

        For i = 1 To iLess - 1
            For j = i + 1 To iLess
                If sRank(1, i) = sRank(1, j) Or sRank(2, i) = sRank(2, j) Then
                    bThereTie = True
                    ' This leaves only the inner loop; the flag check after it ends the outer loop
                    ' as well.
                    Exit For
                End If
            Next j
            If bThereTie = True Then Exit For
        Next i

        isThereTie = bThereTie

    End Function
    Private Sub writeTitleNoTie()

        Dim sTempString As String = ""

        sTempString = sTempString & "  Since there are no ties in ranks, the following method can be also used." & vbCrLf & vbCrLf
        sTempString = sTempString & "SPEARMAN RANK CORRELATION (method 2)" & vbCrLf & vbCrLf

        sDocu = sDocu & sTempString

    End Sub
    ''' <summary>
    ''' Prints the raw data beside the ranks, the difference D = rank X - rank Y and D^2 for each
    ''' subject. It accumulates the sum of D^2 in sSSDiff for findRSNoTie, and column widths scale
    ''' with iTotLength.
    ''' </summary>
    Private Sub showDataRankNoTie()

        Dim i As Integer
        Dim sTempString As String = ""
        Dim sDummy As Single

        sTempString = sTempString & "  ----" & writeSymbol(iTotLength * 2, "-") & writeSymbol(38, "-") & vbCrLf
        sTempString = sTempString & "        Data" & writeSymbol(iTotLength * 2 - 4, " ") & "    Rank" & writeSymbol(27, " ") & vbCrLf
        sTempString = sTempString & "        " & writeSymbol(iTotLength * 2, "-") & "    -------------------------------" & vbCrLf
        sTempString = sTempString & "   Sbj  " & writeStringRight(iTotLength, "Var X") & writeStringRight(iTotLength, "Var Y") & "    Var X   Var Y       D       D^2" & vbCrLf
        sTempString = sTempString & "   -----" & writeSymbol(iTotLength * 2, "-") & "    -------------------------------" & vbCrLf


        ' The reset keeps a repeated run from adding to an earlier total, since sSSDiff is a class
        ' field.
        sSSDiff = 0

        For i = 1 To iElement(1)

            sTempString = sTempString & writeIntegerRight(6, i) & "  "
            sTempString = sTempString & writeStringRight(iTotLength, dData(1, i).ToString)
            sTempString = sTempString & writeStringRight(iTotLength, dData(2, i).ToString) & " "
            sTempString = sTempString & writeStringRight(8, sRank(1, i).ToString)
            sTempString = sTempString & writeStringRight(8, sRank(2, i).ToString)

            ' For example, ranks 2 and 3 give D = -1 and D^2 = 1.
            sDummy = sRank(1, i) - sRank(2, i)
            sTempString = sTempString & writeStringRight(8, sDummy.ToString)
            sTempString = sTempString & writeStringRight(10, (sDummy ^ 2).ToString) & vbCrLf

            sSSDiff = sSSDiff + sDummy ^ 2

        Next i

        sTempString = sTempString & "   -----" & writeSymbol(iTotLength * 2, "-") & "    -------------------------------" & vbCrLf
        sTempString = sTempString & "   Sum" & writeSymbol(iTotLength * 2, " ") & writeSymbol(27, " ") & writeStringRight(10, sSSDiff.ToString) & vbCrLf
        sTempString = sTempString & "  ----" & writeSymbol(iTotLength * 2, "-") & writeSymbol(38, "-") & vbCrLf

        sTempString = sTempString & vbCrLf

        sDocu = sDocu & sTempString

    End Sub
    Private Sub findRSNoTie()

        Dim iNData As Integer = iElement(1)
        Dim sTempString As String = ""

        ' Computes 1 - 6 * sum(D^2) / (n * (n^2 - 1)). The ^ operator yields a Double, so n^2 does
        ' not overflow Integer. For n = 3 and sum(D^2) = 2, this gives 1 - 12 / 24 = 0.5.
        dRS = 1 - 6 * sSSDiff / (iNData * (iNData ^ 2 - 1))


        sTempString = sTempString & "    Spearman Rank Correlation Coefficient" & vbCrLf
        ' sSSDiff and iNData are concatenated as raw values rather than passed through writeDD.
        sTempString = sTempString & "      =  1 - 6 * " & sSSDiff & " / (" & iNData & " * (" & iNData & " ^ 2 - 1))" & vbCrLf
        sTempString = sTempString & "      = " & writeDD(dRS) & vbCrLf
        sTempString = sTempString & vbCrLf
        sTempString = sTempString & vbCrLf

        sDocu = sDocu & sTempString


    End Sub
    Private Sub sayHypothesis()

        Dim sTempString As String = ""

        sTempString = sTempString & "TEST FOR THE SPEARMAN RANK CORRELATION COEFFICIENT" & vbCrLf & vbCrLf
        sTempString = sTempString & "    Ho: Population rank correlation coefficient is equal to zero (Rho = 0)" & vbCrLf

        ' For one-tailed tests the direction follows the sign of dRS, so dRS = 0 produces "Rho <
        ' 0". Both test routines use the same rule to pick their tail.
        If iWhichOpt = 2 Then
            sTempString = sTempString & "    Ha: Rho is significantly different from zero." & vbCrLf
        Else
            If dRS > 0 Then
                sTempString = sTempString & "    Ha: Rho > 0" & vbCrLf
            Else
                sTempString = sTempString & "    Ha: Rho < 0" & vbCrLf
            End If

        End If

        sTempString = sTempString & vbCrLf
        sTempString = sTempString & vbCrLf

        sDocu = sDocu & sTempString

    End Sub
    Private Sub findPusingZ()

        Dim dCritical As Double
        Dim dRfromZ, dZ, dZfromR As Double
        Dim iRData As Integer
        Dim sTempString As String = ""

        iRData = iElement(1)

        sTempString = sTempString & "  Using Fisher Transformation and Normal Distribution" & vbCrLf & vbCrLf

        ' The perfect-correlation check comes first because at r = +1 or -1 the Fisher log would
        ' divide by zero or take the log of zero.
        If dRS = 1 Or dRS = -1 Then

            sTempString = sTempString & "    Perfect correlation!!!" & vbCrLf & vbCrLf & vbCrLf
            sDocu = sDocu & sTempString

        ElseIf iRData < 3 Then

            sTempString = sTempString & "    Each sample must have at least three data." & vbCrLf & vbCrLf & vbCrLf
            sDocu = sDocu & sTempString

        Else

            ' Fisher transform. For example, r = 0.5 gives (1/2) * ln(3) = 0.549.
            dZfromR = (1 / 2) * System.Math.Log((1 + dRS) / (1 - dRS))
            ' Scales by ((n - 3) / 1.06) ^ 0.5. For n = 10, this is about 2.570, giving Z of about
            ' 1.411 with the value above.
            dZ = dZfromR * (((iRData - 3) / 1.06) ^ 0.5)
            ' The tail area is looked up for |Z|, so one value serves both one-tailed directions;
            ' the two-tailed branch doubles it.
            dRfromZ = findRightFromZ(System.Math.Abs(dZ))

            sTempString = sTempString & "     F(r) = (1 / 2) * LN((1 + " & writeDD(dRS) & ") / ( 1 - " & writeDD(dRS) & "))" & vbCrLf
            sTempString = sTempString & "          = " & writeDD(dZfromR) & vbCrLf & vbCrLf
            sTempString = sTempString & "     Z = " & writeDD(dZfromR) & " * ((" & iLess & " - 3) / 1.06) ^ 0.5 " & vbCrLf
            sTempString = sTempString & "       = " & writeDD(dZ) & vbCrLf & vbCrLf

            If iWhichOpt = 2 Then

                ' The two-tailed critical value splits alpha, so 5% looks up 0.025 in each tail.
                dCritical = findZfromRight(dSigLevel / 2)

                sTempString = sTempString & "    Critical values: Z(-" & sSigLevel / 2 & ") = -" & writeDD(dCritical) & vbCrLf
                sTempString = sTempString & "                     Z(" & sSigLevel / 2 & ") = " & writeDD(dCritical) & vbCrLf & vbCrLf

                dRfromZ = dRfromZ * 2
                sTempString = sTempString & "    P(>|Z|) = " & writeDD(dRfromZ) & vbCrLf & vbCrLf

                ' Rejection needs p strictly below alpha, so a p equal to alpha fails to reject.
                If dRfromZ < dSigLevel Then
                    sTempString = sTempString & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                    sTempString = sTempString & "    Rho is significantly different from zero." & vbCrLf
                Else
                    sTempString = sTempString & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                    sTempString = sTempString & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
                End If

            Else

                ' A one-tailed test uses the full alpha. The sign of dRS picks which tail is
                ' reported, matching sayHypothesis.
                dCritical = findZfromRight(dSigLevel)

                If dRS > 0 Then
                    sTempString = sTempString & "    Critical value: Z(" & sSigLevel & ") = " & writeDD(dCritical) & vbCrLf & vbCrLf
                    sTempString = sTempString & "    P(>Z) = " & writeDD(dRfromZ) & vbCrLf & vbCrLf

                    If dRfromZ < dSigLevel Then
                        sTempString = sTempString & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                        sTempString = sTempString & "    Rho is significantly greater than zero." & vbCrLf
                    Else
                        sTempString = sTempString & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                        sTempString = sTempString & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
                    End If

                Else
                    sTempString = sTempString & "    Critical value: Z(-" & sSigLevel & ") = -" & writeDD(dCritical) & vbCrLf & vbCrLf
                    sTempString = sTempString & "    P(<Z) = " & writeDD(dRfromZ) & vbCrLf & vbCrLf

                    If dRfromZ < dSigLevel Then
                        sTempString = sTempString & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                        sTempString = sTempString & "    Rho is significantly less than zero." & vbCrLf
                    Else
                        sTempString = sTempString & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                        sTempString = sTempString & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
                    End If

                End If

            End If

            sTempString = sTempString & vbCrLf
            sTempString = sTempString & vbCrLf

            sDocu = sDocu & sTempString

        End If

    End Sub

    Private Sub findPusingT()

        Dim dCritical As Double
        Dim dP, dT As Double

        Dim iRData As Integer = iElement(1)
        Dim sTempString As String = ""

        sTempString = sTempString & "  Using t Distribution" & vbCrLf & vbCrLf


        ' At least three values are needed here because the degrees of freedom are n - 2. r = +1
        ' or -1 is excluded next because 1 - r^2 would be zero.
        If iRData < 3 Then

            sTempString = sTempString & "    Each sample must have at least three data." & vbCrLf & vbCrLf & vbCrLf
            sDocu = sDocu & sTempString

        ElseIf dRS = 1 Or dRS = -1 Then

            sTempString = sTempString & "    Perfect correlation!!!" & vbCrLf & vbCrLf & vbCrLf
            sDocu = sDocu & sTempString

        Else

            ' Computes t = r * ((n - 2) / (1 - r^2)) ^ 0.5. For r = 0.5 and n = 10, this is 0.5 *
            ' (8 / 0.75) ^ 0.5, about 1.633, with 8 degrees of freedom.
            dT = dRS * ((iRData - 2) / (1 - dRS ^ 2)) ^ 0.5
            ' findRightFromT takes the value first and the degrees of freedom second, whereas
            ' findTfromRight below takes the degrees of freedom first.
            dP = findRightFromT(System.Math.Abs(dT), iRData - 2)

            sTempString = sTempString & "    t = " & writeDD(dRS) & " * ((" & iRData & " - 2) / (1 - " & writeDD(dRS) & " ^ 2)) ^ 0.5" & vbCrLf
            sTempString = sTempString & "      = " & writeDD(dT) & vbCrLf & vbCrLf

            sTempString = sTempString & "    Degree of Freedom = " & iRData & " - 2 = " & iRData - 2 & vbCrLf & vbCrLf


            If iWhichOpt = 2 Then

                ' For a two-tailed test, half of alpha goes into each tail, as in the Z test.
                dCritical = findTfromRight(iRData - 2, dSigLevel / 2)

                sTempString = sTempString & "    Critical values: t(" & iRData - 2 & ", -" & sSigLevel / 2 & ") = -" & writeDD(dCritical) & vbCrLf
                sTempString = sTempString & "                     t(" & iRData - 2 & ", " & sSigLevel / 2 & ") = " & writeDD(dCritical) & vbCrLf & vbCrLf

                ' The one-tail area of |t| is doubled to give the two-tailed p-value.
                dP = dP * 2

                sTempString = sTempString & "    P(>|t|) = " & writeDD(dP) & vbCrLf & vbCrLf
                If dP < dSigLevel Then
                    sTempString = sTempString & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                    sTempString = sTempString & "    Rho is significantly different from zero." & vbCrLf
                Else
                    sTempString = sTempString & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                    sTempString = sTempString & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
                End If

            Else

                ' A one-tailed test uses the full alpha, with the side chosen by the sign of dRS.
                dCritical = findTfromRight(iRData - 2, dSigLevel)

                If dRS > 0 Then

                    sTempString = sTempString & "    Critical value: t(" & iRData - 2 & ", " & sSigLevel & ") = " & writeDD(dCritical) & vbCrLf & vbCrLf
                    sTempString = sTempString & "    P(>t) = " & writeDD(dP) & vbCrLf & vbCrLf

                    If dP < dSigLevel Then
                        sTempString = sTempString & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                        sTempString = sTempString & "    Rho is significantly greater than zero." & vbCrLf
                    Else
                        sTempString = sTempString & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                        sTempString = sTempString & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
                    End If

                Else

                    sTempString = sTempString & "    Critical value: t(" & iRData - 2 & ", -" & sSigLevel & ") = -" & writeDD(dCritical) & vbCrLf & vbCrLf
                    sTempString = sTempString & "    P(<t) = " & writeDD(dP) & vbCrLf & vbCrLf

                    If dP < dSigLevel Then
                        sTempString = sTempString & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                        sTempString = sTempString & "    Rho is significantly less than zero." & vbCrLf
                    Else
                        sTempString = sTempString & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                        sTempString = sTempString & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
                    End If

                End If

            End If

            sTempString = sTempString & vbCrLf
            sTempString = sTempString & vbCrLf

            sDocu = sDocu & sTempString

        End If

    End Sub

End Class
