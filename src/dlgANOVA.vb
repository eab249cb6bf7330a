''' <summary>
''' Runs a one-way analysis of variance on group data held in shared arrays (iGroupSu, iElement,
''' dData, dSum, dMean) and appends a worked report to the shared text sDocu. OK_Button_Click drives
''' a fixed sequence: read the significance level, compute sums of squares and F, print the work and
''' table, then, only on rejection, run the Scheffe, LSD and Tukey pairwise tests, each followed by
''' a grouping list built from the bDifferent matrix that test filled. Class fields carry results
''' between steps, so call order matters. Optionally, normal curves and mean bars are drawn onto a
''' bitmap in frmGraph.
''' </summary>
Public Class dlgANOVA
    ' global variables
    Dim dOverallSum, dOverallMean As Double
    Dim iTotEle As Integer

    ''' <summary>
    ''' sSigLevel is the significance level as a fraction, set by readSigLevel; every test and
    ''' verdict compares p-values against it.
    ''' </summary>
    Dim sSigLevel, sPercent As Single
    Dim dPercent As Double

    ' variables for final decision
    Dim SSTR, SSE, SST As Double
    Dim MSTR, MSE As Double
    ''' <summary>
    ''' Observed F statistic, MSTR / MSE, filled by findFvalue.
    ''' </summary>
    Dim dF As Double
    ''' <summary>
    ''' Overall ANOVA p-value; runANOVA computes it, and sayComments then reads it for the verdict
    ''' text.
    ''' </summary>
    Dim dP As Double

    ''' <summary>
    ''' Starts False on load and is only ever set True by runANOVA; it decides whether the post hoc
    ''' tests run.
    ''' </summary>
    Dim isReject As Boolean

    ' ANOVA Table
    Dim iDFTR, iDFE, iDFT As Integer

    ' Use for post hoc tests
    Dim bDifferent(,) As Boolean    ' if different between mean i and j

    ' variable for graphic
    Dim bGraphicMode As Boolean

    ''' <summary>
    ''' Pens and brushes shared by the drawing routines; dFont and dFormat are used for all graph
    ''' text.
    ''' </summary>
    Dim kBlack As New System.Drawing.Pen(Color.Black, 1)
    Dim kBlue As New System.Drawing.Pen(Color.Blue, 1)
    Dim kRed As New System.Drawing.Pen(Color.Red, 1)
    Dim kPink As New System.Drawing.Pen(Color.Pink, 1)
    Dim kGreen As New System.Drawing.Pen(Color.Green, 1)
    Dim dFont As New Font("Courier New", 10)
    Dim dBlack As New System.Drawing.SolidBrush(Color.Black)
    Dim dBlue As New System.Drawing.SolidBrush(Color.Blue)
    Dim dRed As New System.Drawing.SolidBrush(Color.Red)
    Dim dPink As New System.Drawing.SolidBrush(Color.Pink)
    Dim dGreen As New System.Drawing.SolidBrush(Color.Green)
    Dim dFormat As New System.Drawing.StringFormat
    ''' <summary>
    ''' Horizontal scale shared by both graphs: graphZcurves sets dLeft, dRight and dCha (= dRight -
    ''' dLeft), and graphBarCharts reuses them, so it must run after graphZcurves.
    ''' </summary>
    Dim dLeft, dRight, dCha As Double

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        ' Clearing sDocu discards any report text accumulated before the dialog was cancelled.
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgANOVA_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Runs on any disposal, including after OK or Cancel, so the other forms are reactivated
        ' however the dialog ends.
        activateOtherForms()
    End Sub

    Private Sub dlgANOVA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain

        ' find center form
        With Me
            ' Centres the dialog inside the main MDI window, e.g. a 600-high main form and
            ' 200-high dialog gives Top = 200.
            .Top = CInt((frmMain.Height - .Height) / 2)
            .Left = CInt((frmMain.Width - .Width) / 2)
        End With

        ' combo box
        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            ' Default level is 5%; readSigLevel also falls back to 0.05 when the text cannot be
            ' converted.
            .Text = "5%"
        End With

        isReject = False
        CheckBoxGraphic.Checked = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        activateOtherForms()

        drawDotPlotInBox(3)
        drawBoxWhiskersInBox(3)

        showDataTable1D()

        ' output
        showBasicTable()
        ' readSigLevel must run before sayHypothesis and every test, since they all print or
        ' compare sSigLevel.
        readSigLevel()
        showTitle()
        sayHypothesis()
        ' findFvalue fills the sums of squares, degrees of freedom, MSE and F that showWork,
        ' runANOVA and all post hoc tests read.
        findFvalue()
        showWork()
        ' runANOVA sets isReject, so it must precede the If below.
        runANOVA()
        sayComments()

        ' graphic
        drawAllCI(sPercent)

        If isReject Then
            ' doScheffeTest must come first because it is the only step that ReDims bDifferent;
            ' the LSD and Tukey tests overwrite that same matrix, and each sayGrouping reads
            ' whatever the test just before it stored.
            doScheffeTest()
            sayGrouping()

            doLeastSquareDifferenceTest()
            sayGrouping()

            doTukeyHSDTest()
            sayGrouping()
        End If

        ' All report text is assembled in sDocu before this point; graphing happens after the
        ' dialog closes.
        writeTheResults()

        Me.Close()
        frmDocu.richText.Focus()

        If bGraphicMode Then
            frmGraph.Show()
            ' graphReady creates the bitmap and g that the two drawing calls use, and graphZcurves
            ' sets the scale graphBarCharts needs.
            graphReady()
            graphZcurves()
            graphBarCharts()
        End If
    End Sub

    Private Sub readSigLevel()
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)

        ' Confidence percentage for the intervals, e.g. sSigLevel 0.05 gives 100 - 5 = 95.
        sPercent = 100 - sSigLevel * 100
        dPercent = CDbl(sPercent)
    End Sub

    Private Sub showTitle()
        Dim s As String = ""

        s += "ONE-WAY ANALYSIS OF VARIANCE (ANOVA)" + vbCrLf + vbCrLf

        sDocu += s
    End Sub

    Private Sub sayHypothesis()
        Dim s As String = ""

        s += "  Ho: All population means are equal." + vbCrLf
        s += "  Ha: At least one mean is different." + vbCrLf
        s += "      (significance level = " + wSS(sSigLevel) + ")" + vbCrLf

        s += vbCrLf + vbCrLf

        sDocu += s
    End Sub

    Private Sub findFvalue()
        Dim i, j As Integer

        ' find overall mean
        dOverallSum = 0
        iTotEle = 0
        ' Groups are indexed from 1 to iGroupSu; the grand mean is total sum over total count,
        ' e.g. sums 20, 30, 40 over 12 values give 90 / 12 = 7.5.
        For i = 1 To iGroupSu
            dOverallSum += dSum(i)
            iTotEle += iElement(i)
        Next
        dOverallMean = dOverallSum / iTotEle

        ' find SSTR, SSE and SST
        SSTR = 0
        SSE = 0
        SST = 0
        For i = 1 To iGroupSu
            ' Between-group sum weights each group's squared deviation by its size; SSE adds
            ' within-group squares and SST squares about the grand mean, so SST = SSTR + SSE up to
            ' rounding.
            SSTR += iElement(i) * (dMean(i) - dOverallMean) ^ 2
            For j = 1 To iElement(i)
                SSE += ((dData(i, j) - dMean(i)) ^ 2)
                SST += (dData(i, j) - dOverallMean) ^ 2
            Next
        Next

        ' Example: 3 groups of 4 values give DFTR = 2, DFE = 9, DFT = 11.
        iDFTR = iGroupSu - 1
        iDFE = iTotEle - iGroupSu
        iDFT = iTotEle - 1

        ' find F=MSTR/MSE
        MSTR = SSTR / iDFTR
        MSE = SSE / iDFE
        dF = MSTR / MSE
    End Sub

    Private Sub showWork()
        Dim s As String = ""
        Dim i As Integer

        For i = 1 To iGroupSu
            s += "  Mean " + CStr(i) + " = " + writeDD(dSum(i)) + " / " + CStr(iElement(i)) + " = "
            s += writeDD(dMean(i)) + vbCrLf
        Next

        s += "  Total Mean = " + writeDD(dOverallSum) + " / " + CStr(iTotEle) + " = "
        s += writeDD(dOverallMean) + vbCrLf + vbCrLf

        ' Only the first and last terms of each sum are written out, with "..." standing for the
        ' rest; the totals are the full values from findFvalue.
        s += "  SSTR = " + CStr(iElement(1)) + " * (" + writeDD(dMean(1)) + " - "
        s += writeDD(dOverallMean) + ")^2 + ... + " + CStr(iElement(iGroupSu)) + " * ("
        s += writeDD(dMean(iGroupSu)) + " - " + writeDD(dOverallMean) + ")^2 = "
        s += writeDD(SSTR) + vbCrLf

        s += "  SSE  = (" + writeDD(dData(1, 1)) + " - " + writeDD(dMean(1)) + ")^2 + ... + ("
        s += writeDD(dData(iGroupSu, iElement(iGroupSu))) + " - "
        s += writeDD(dMean(iGroupSu)) + ")^2 = " + writeDD(SSE) + vbCrLf
        s += "  SST  = (" + writeDD(dData(1, 1)) + " - " + writeDD(dOverallMean) + ")^2 + ... + ("
        s += writeDD(dData(iGroupSu, iElement(iGroupSu))) + " - " + writeDD(dOverallMean) + ")^2 = " + writeDD(SST) + vbCrLf + vbCrLf

        s += "  DFTR = " + CStr(iGroupSu) + " - 1 = " + CStr(iDFTR) + vbCrLf
        s += "  DFE  = " + CStr(iTotEle) + " - " + CStr(iGroupSu) + " = " + CStr(iDFE) + vbCrLf
        s += "  DFT  = " + CStr(iTotEle) + " - 1 = " + CStr(iDFT) + vbCrLf + vbCrLf

        s += "  MSTR = " + writeDD(SSTR) + " / " + CStr(iDFTR) + " = " + writeDD(MSTR) + vbCrLf
        s += "  MSE  = " + writeDD(SSE) + " / " + CStr(iDFE) + " = " + writeDD(MSE) + vbCrLf + vbCrLf
        s += "  F    = " + writeDD(MSTR) + " / " + writeDD(MSE) + " = "
        s += writeDD(dF) + vbCrLf

        ' Returned value is printed as the probability of exceeding F with (DFTR, DFE) degrees of
        ' freedom.
        dP = findRightFromF(dF, iDFTR, iDFE)
        s += "  P(>F) = " & writeDD(dP) & vbCrLf + vbCrLf

        Dim tSig As Double = sSigLevel
        ' Critical F at the chosen level, for display only; the decision itself is made from the
        ' p-value in runANOVA.
        Dim tt As Double = findFfromRight(tSig, iDFTR, iDFE)
        s += "  Critical value: F(" + writeDD(tSig) + ", " + CStr(iDFTR) + ", " + CStr(iDFE) + ") = " + writeDD(tt) + vbCrLf + vbCrLf

        s += vbCrLf
        sDocu += s
    End Sub

    Private Sub runANOVA()
        Dim s As String = ""

        dP = findRightFromF(dF, iDFTR, iDFE)

        ' Reject when the p-value is below the level; a p-value exactly equal to it does not
        ' reject.
        If dP < sSigLevel Then
            isReject = True
        End If

        s += "  Source     " + writeStringRight(16, "SS") + "    DF" + writeStringRight(16, "MS") + writeStringRight(10, "F") + writeStringRight(10, "P(>F)") + vbCrLf
        s += "  -----------" + writeSymbol(16, "-") + "------" + writeSymbol(16, "-") + writeSymbol(10, "-") + writeSymbol(10, "-") + vbCrLf

        s += "  Between TR " + writeDAR(16, SSTR) + writeIntegerRight(6, iDFTR) + writeDAR(16, MSTR) + writeDAR(10, dF)
        ' Very small p-values are shown as a bound; the decimal mark follows isDecimalComma so it
        ' matches the user's number format.
        If dP < 0.0001 Then
            If isDecimalComma Then
                s += writeStringRight(10, "<,0001") + vbCrLf
            Else
                s += writeStringRight(10, "<.0001") + vbCrLf
            End If
        Else
            s += writeDoubleRight(10, iDeciP, dP) + vbCrLf
        End If

        ' Within row leaves the F and p columns blank, since F is only defined for the between
        ' row.
        s += "  Within  TR " + writeDAR(16, SSE) + writeIntegerRight(6, iDFE) + writeDAR(16, MSE) + "   " + vbCrLf

        s += "  -----------" + writeSymbol(16, "-") + "------" + writeSymbol(16, "-") + writeSymbol(10, "-") + writeSymbol(10, "-") + vbCrLf

        s += "  Total      " + writeDAR(16, SST) + writeIntegerRight(6, iDFT) + vbCrLf

        s += vbCrLf + vbCrLf
        sDocu += s
    End Sub

    Private Sub sayComments()
        If dP < sSigLevel Then
            sDocu += "    Reject the null hypothesis at the " + wSS(sSigLevel) + " significance level." + vbCrLf
            sDocu += "    At least one mean is different." + vbCrLf
        Else
            sDocu += "    Fail to reject the null hypothesis at the " + wSS(sSigLevel) + " significance level." + vbCrLf
            sDocu += "    There is not enough evidence to support the alternative hypothesis." + vbCrLf
        End If

        sDocu += vbCrLf
        sDocu += vbCrLf
    End Sub

    Private Sub doScheffeTest()
        Dim s As String = ""
        Dim dF1, dSig As Double
        Dim dF2, dP2 As Double
        Dim i, j As Integer

        ' set store array
        ReDim bDifferent(iGroupSu, iGroupSu)

        ' output critical values
        dSig = sSigLevel
        ' Scheffe uses the same critical F as the overall test, with (k - 1, N - k) degrees of
        ' freedom.
        dF1 = findFfromRight(dSig, iDFTR, iDFE)

        ' title
        s += vbCrLf
        s += "SCHEFFE TEST (Post Hoc Comparisons among Pairs of Means)" + vbCrLf + vbCrLf
        s += "    Significance level = " + wSS(sSigLevel) + vbCrLf
        s += "    Critical value: F = " + writeDouble(iDeci, dF1) + vbCrLf
        s += vbCrLf

        ' head
        s += "   G - G" + writeStringRight(12, "Mean Diff") + writeStringRight(iTotLength, "F")
        s += writeStringRight(iTotLength, "P(>F)") + "    Comments " + vbCrLf
        s += "  ------" + writeSymbol(12, "-") + writeSymbol(iTotLength, "-") + writeSymbol(iTotLength, "-")
        s += writeSymbol(20, "-") + vbCrLf

        ' body
        Dim iEnd As Integer = iGroupSu
        Dim iEnd2 As Integer = iEnd - 1
        ' Every ordered pair is tested, so both (i, j) and (j, i) appear; this fills both halves
        ' of bDifferent, which sayGrouping reads in either order.
        For i = 1 To iEnd
            For j = 1 To iEnd
                If i = j Then
                    Continue For
                End If

                ' Scheffe statistic: squared mean difference over (k - 1) * MSE * (1/ni + 1/nj).
                ' Example: means 10 and 14, k = 3, MSE = 2, n = 4 each gives 16 / (2 * 2 * 0.5) =
                ' 8.
                dF2 = (dMean(i) - dMean(j)) ^ 2 / ((iGroupSu - 1) * MSE * (1 / iElement(i) + 1 / iElement(j)))
                s += "  " + writeIntegerRight(2, i) + " -" + writeIntegerRight(2, j)
                s += writeDAR(12, dMean(i) - dMean(j)) + writeDAR(iTotLength, dF2)

                dP2 = findRightFromF(dF2, iDFTR, iDFE)
                If dP2 < 0.0001 Then
                    s += writeStringRight(iTotLength, "<.0001")
                Else
                    s += writeDoubleRight(iTotLength, iDeciP, dP2)
                End If

                If dP2 < sSigLevel Then
                    bDifferent(i, j) = True
                    ' Comment text states the direction of the difference only for significant
                    ' pairs.
                    If dMean(i) > dMean(j) Then
                        s += "    Mean " + CStr(i) + " > Mean " + CStr(j)
                    Else
                        s += "    Mean " + CStr(i) + " < Mean " + CStr(j)
                    End If
                Else
                    ' Explicit False overwrites any earlier result at this cell; the diagonal is
                    ' never set and stays False, which sayGrouping depends on.
                    bDifferent(i, j) = False
                End If

                s += vbCrLf
            Next

            ' Blank line separates the block of comparisons for each first group, except after the
            ' last block.
            If i < iEnd Then
                s += vbCrLf
            End If
        Next

        s += "  ------" + writeSymbol(12, "-") + writeSymbol(iTotLength, "-") + writeSymbol(iTotLength, "-")
        s += writeSymbol(20, "-") + vbCrLf
        s += "    G: Group" + vbCrLf
        s += "    Mean Diff: Difference between two group means" + vbCrLf
        s += vbCrLf + vbCrLf
        sDocu += s
    End Sub

    Private Sub doLeastSquareDifferenceTest()
        Dim s As String = ""
        Dim dDF As Integer
        Dim dF1, dT1, dSig As Double
        Dim dT2, dP2 As Double
        Dim i, j As Integer

        ' output critical values
        dDF = iTotEle - iGroupSu
        dSig = sSigLevel
        ' Two-sided critical t, so half the level goes in each tail, e.g. 0.05 looks up the right
        ' tail at 0.025.
        dF1 = findTfromRight(dDF, dSig / 2)

        ' title
        s += vbCrLf
        s += "LEAST SQUARE DIFFERENCE (LSD) TEST (Post Hoc Comparisons among Pairs of Means)" + vbCrLf + vbCrLf
        s += "    Significance level = " + wSS(sSigLevel) + vbCrLf
        s += "    Critical value: t = +-" + writeDouble(iDeci, dF1) + vbCrLf
        s += vbCrLf

        ' head
        s += "   G - G" + writeStringRight(12, "Mean Diff") + writeStringRight(iTotLength, "t")
        s += writeStringRight(iTotLength, "P(>|t|)") + "    Comments " + vbCrLf
        s += "  -------" + writeSymbol(12, "-") + writeSymbol(iTotLength, "-") + writeSymbol(iTotLength, "-")
        s += writeSymbol(20, "-") + vbCrLf

        ' body
        For i = 1 To iGroupSu
            For j = 1 To iGroupSu
                If i = j Then
                    Continue For
                End If

                ' Standard error of the difference uses the pooled MSE. Example: MSE = 2, ni = nj
                ' = 4 gives sqrt(2 * 0.5) = 1, so means 10 and 14 give t = -4.
                dT1 = Math.Sqrt(MSE * (1 / iElement(i) + 1 / iElement(j)))
                dT2 = (dMean(i) - dMean(j)) / dT1
                ' Two-sided p-value: the right tail beyond |t| is doubled, so the sign of t does
                ' not affect significance.
                dP2 = 2.0# * findRightFromT(Math.Abs(dT2), dDF)
                s += "  " + writeIntegerRight(2, i) + " -" + writeIntegerRight(2, j)

                s += writeDAR(12, dMean(i) - dMean(j))
                s += writeDAR(iTotLength, dT2)

                If dP2 < 0.0001 Then
                    s += writeStringRight(iTotLength, "<.0001")
                Else
                    s += writeDoubleRight(iTotLength, iDeciP, dP2)
                End If

                If dP2 < sSigLevel Then
                    bDifferent(i, j) = True
                    s += "    Significant "
                Else
                    bDifferent(i, j) = False
                End If

                s += vbCrLf
            Next

            If i < iGroupSu Then
                s += vbCrLf
            End If
        Next

        s += "  -------" + writeSymbol(12, "-") + writeSymbol(iTotLength, "-") + writeSymbol(iTotLength, "-")
        s += writeSymbol(20, "-") + vbCrLf
        s += "    G: Group" + vbCrLf
        s += "    Mean Diff: Difference between two group means" + vbCrLf
        s += vbCrLf + vbCrLf
        sDocu += s
    End Sub

    Private Sub doTukeyHSDTest()
        Dim s As String
        Dim dMeanDiff, dQ, HSD, dSig, dMSE, dN, dP, dTemp As Double
        Dim i, j, dDF, dNum As Integer

        ' iTotalElement is a shared total count, separate from iTotEle computed in findFvalue.
        dDF = iTotalElement - iGroupSu
        dNum = iGroupSu
        dSig = sSigLevel
        dMSE = MSE
        ' dQ first holds the critical studentized range for k groups and N - k degrees of freedom;
        ' the loop later reuses it for each pair's observed statistic.
        dQ = findQfromP(dSig, dDF, dNum)

        ' harmonic average sample size
        s = ""
        dTemp = 0
        For i = 1 To iGroupSu
            dTemp += 1.0# / iElement(i)
        Next
        ' Harmonic mean of the group sizes, so unequal groups share one HSD. Example: sizes 2, 4,
        ' 4 give 1/2 + 1/4 + 1/4 = 1, hence dN = 3 / 1 = 3.
        dN = iGroupSu / dTemp

        ' computed minimum significant difference = HSD
        HSD = dQ * Math.Pow(dMSE / dN, 0.5)

        ' title
        s += "TUKEY STUDENTIZED RANGE (HSD) TEST (Post Hoc Comparisons among Pairs of Means)" + vbCrLf + vbCrLf
        s += "    Significance level = " + wSS(sSigLevel) + vbCrLf
        s += "    DF Error = " & CStr(dDF) & vbCrLf
        s += "    Critical value: Q = " & writeDouble(iDeci, dQ) + vbCrLf
        s += "    HSD = " & writeDouble(iDeci, HSD) + vbCrLf
        s += vbCrLf

        ' head
        s += "   G - G" + writeStringRight(12, "Mean Diff") + writeStringRight(iTotLength, "Q")
        s += writeStringRight(iTotLength, "P(>q)") + "    Comments " + vbCrLf
        s += "  -------" + writeSymbol(12, "-") + writeSymbol(iTotLength, "-") + writeSymbol(iTotLength, "-")
        s += writeSymbol(20, "-") + vbCrLf

        ' body
        For i = 1 To iGroupSu
            For j = 1 To iGroupSu
                If i = j Then
                    Continue For
                End If

                ' Absolute difference makes q non-negative; the signed difference is still printed
                ' in the Mean Diff column.
                dMeanDiff = Math.Abs(dMean(i) - dMean(j))
                ' q'i,j = q * (MSE / N)^0.5 = MeanDiff / (MSE/N)^0.5
                dQ = dMeanDiff / Math.Pow(dMSE / dN, 0.5)
                ' This local dP hides the class field, so the overall ANOVA p-value is left
                ' unchanged.
                dP = 1.0# - prtrng(dQ, dDF, dNum)

                s += "  " + writeIntegerRight(2, i) + " -" + writeIntegerRight(2, j)
                s += writeDAR(12, dMean(i) - dMean(j)) + writeDAR(iTotLength, dQ)

                If dP < 0.0001 Then
                    s += writeStringRight(iTotLength, "<.0001")
                Else
                    s += writeDoubleRight(iTotLength, iDeciP, dP)
                End If

                If dP < sSigLevel Then
                    bDifferent(i, j) = True
                    s += "    Significant"
                Else
                    bDifferent(i, j) = False
                End If

                s += vbCrLf
            Next

            If i < iGroupSu Then
                s += vbCrLf
            End If
        Next

        s += "  -------" + writeSymbol(12, "-") + writeSymbol(iTotLength, "-") + writeSymbol(iTotLength, "-")
        s += writeSymbol(20, "-") + vbCrLf
        s += "    G: Group" + vbCrLf
        s += "    Mean Diff: Difference between two group means" + vbCrLf
        s += vbCrLf + vbCrLf
        sDocu += s
    End Sub

    ' Out put a list of possible grouping
    Private Sub sayGrouping()
        Dim s As String = ""
        Dim dTemp As Double
        Dim dSortedMean() As Double
        Dim i, j, k As Integer
        ' iSortedGroup, dSortedMean and sMulticomID are kept in step: every swap moves the mean,
        ' its original group number and its name together.
        Dim iSortedGroup(iGroupSu) As Integer
        Dim iTemp As Integer
        Dim sMulticomID(iGroupSu) As String
        Dim sTemp As String
        Dim sLastID, sGroupList As String

        ' possible grouping after paired comparison
        s = ""

        ' sort it in ascending order
        For i = 1 To iGroupSu
            iSortedGroup(i) = i
        Next

        ' for all sample i
        ReDim dSortedMean(iGroupSu)
        For i = 1 To iGroupSu
            dSortedMean(i) = dMean(i)
            sMulticomID(i) = sGroupName(i)
        Next

        ' check all i, j
        For i = 1 To iGroupSu - 1
            For j = i + 1 To iGroupSu
                ' if group i mean > group j mean, exchange
                If dSortedMean(i) > dSortedMean(j) Then
                    dTemp = dSortedMean(i)
                    dSortedMean(i) = dSortedMean(j)
                    dSortedMean(j) = dTemp

                    iTemp = iSortedGroup(i)
                    iSortedGroup(i) = iSortedGroup(j)
                    iSortedGroup(j) = iTemp

                    sTemp = sMulticomID(i)
                    sMulticomID(i) = sMulticomID(j)
                    sMulticomID(j) = sTemp
                End If
            Next
        Next

        ' start to find out list of possible grouping
        ' add head
        s += "  POSSIBLE GROUPING (Numbers represent the groups.)" + vbCrLf

        ' find non-significant grouping
        sLastID = ""
        sGroupList = ""
        For i = 1 To iGroupSu
            ' For each sorted position i, scans from the highest-mean end back toward i and stops
            ' at the farthest group j not significantly different from i; since bDifferent(x, x)
            ' is never set, j = i always matches, so every i yields a list.
            For j = iGroupSu To i Step -1
                ' only print it if the mean is not significantly different
                If Not bDifferent(iSortedGroup(i), iSortedGroup(j)) Then
                    For k = i To j
                        sGroupList += CStr(iSortedGroup(k)) + " "
                    Next

                    ' if the last ID is part of current ID, then ignore it
                    If (" " + sLastID).Contains(" " + sGroupList) Then
                        ' do nothing
                    Else
                        s += "   ( " + sGroupList + ")" + vbCrLf
                        sLastID = sGroupList
                    End If

                    sGroupList = ""
                    Exit For
                End If
            Next
        Next

        s += vbCrLf

        ' if group name is not used
        If Not bGroupName Then
            s += vbCrLf + vbCrLf
            sDocu += s
            Exit Sub
        End If

        ' if group name is used
        s += "   Or " + vbCrLf
        s += vbCrLf

        ' find non-significant grouping
        sLastID = ""
        sGroupList = ""
        For i = 1 To iGroupSu
            For j = iGroupSu To i Step -1
                ' only print it if the mean is not significantly different
                If Not bDifferent(iSortedGroup(i), iSortedGroup(j)) Then
                    For k = i To j
                        ' Same run search as above, but listing names from sMulticomID, which were
                        ' sorted along with the means.
                        sGroupList += sMulticomID(k) + " "
                    Next

                    ' if the last ID is part of current ID, then ignore it
                    If (" " + sLastID).Contains(" " + sGroupList) Then
                        ' do nothing
                    Else
                        s += "   ( " + sGroupList + ")" + vbCrLf
                        sLastID = sGroupList
                    End If

                    sGroupList = ""
                    Exit For
                End If
            Next
        Next

        ' add foot
        s += vbCrLf
        s += vbCrLf
        sDocu += s
    End Sub

    '*************************************************************************************
    '                                  graphic
    '*************************************************************************************
    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        ' Only records the choice; drawing happens after OK when bGraphicMode is True.
        If CheckBoxGraphic.Checked Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If
    End Sub

    Private Sub graphReady()
        '------------------------------------ set title and graph space ---------------------------------------
        With frmGraph
            ' Canvas spans the primary screen width and a fixed 1000 pixels tall.
            .PictureBox1.Width = Screen.PrimaryScreen.Bounds.Width
            .PictureBox1.Height = 1000

            ' Any previous Graphics and Bitmap are disposed before being replaced, so repeated
            ' runs do not keep the old ones alive.
            If g IsNot Nothing Then g.Dispose()
            If b IsNot Nothing Then b.Dispose()
            b = New Bitmap(.PictureBox1.Width, .PictureBox1.Height)
            g = Graphics.FromImage(b)
            .PictureBox1.Image = b
            g.Clear(Color.White)
        End With
    End Sub

    Private Sub graphZcurves()
        Dim i, j As Integer
        Dim X, Y As Integer     ' Pixel of computer screen
        ' title
        Dim x0, y0 As Integer     ' original point
        Dim width As Integer    ' width of z curves
        Dim dMaximum, dTemp As Double
        Dim dWhole, dStep As Double
        Dim dZ As Double

        '------------------------------------------
        ' title
        x0 = 40
        y0 = 40
        g.DrawString("SAMPLING DISTRIBUTION OF THE MEAN", dFont, dBlack, x0, y0 - 20, dFormat)

        width = 80

        ' length of curves in pixels
        Dim length As Integer = 360

        ' store the SD of all curves
        Dim dSD(0 To iGroupSu) As Double
        ' dSD uses index 0 as unused padding so groups keep their 1-based numbers.
        For i = 1 To iGroupSu
            dSD(i) = dSampleSD(i)
        Next

        ' start with the left and right of the first curve
        dLeft = dMean(1) - 3 * dSD(1)
        dRight = dMean(1) + 3 * dSD(1)

        ' Find the overall range
        For i = 2 To iGroupSu
            If (dMean(i) - 3 * dSD(i)) < dLeft Then
                dLeft = dMean(i) - 3 * dSD(i)
            End If

            If (dMean(i) + 3 * dSD(i)) > dRight Then
                dRight = dMean(i) + 3 * dSD(i)
            End If
        Next

        ' draw base line of curves
        g.DrawLine(kBlack, x0 - 10, y0 + width, x0 + length + 10, y0 + width)

        ' print scale
        dCha = dRight - dLeft
        ' Five ticks at quarters of the range. Example: dLeft 0 and dCha 20 put labels 0, 5, 10,
        ' 15, 20 at x = 40, 130, 220, 310, 400.
        For j = 0 To 4
            X = CInt(x0 + j * length / 4)
            Y = CInt(y0 + width)
            g.DrawLine(kBlack, X, Y - 3, X, Y + 3)
            dWhole = dLeft + j / 4 * dCha
            g.DrawString(wD(dWhole, iDeci), dFont, dBlack, X - 5, Y + 10, dFormat)
        Next

        ' find the proportion of each curve
        dMaximum = 0.0#
        For i = 1 To iGroupSu
            ' find the maximum of all curves
            dTemp = 1 / (dSD(i) * Math.Sqrt(2 * Math.PI))

            If dTemp > dMaximum Then
                dMaximum = dTemp
            End If
        Next

        ' find the proportion of each curve
        Dim dProp As Double
        ' Scaling makes the tallest peak exactly 80 pixels, and one pixel step along x covers dCha
        ' / 360 data units.
        dProp = width / dMaximum
        dStep = dCha / length

        ' start drawing all curves
        For i = 1 To iGroupSu
            For j = 0 To length
                ' find actual value and z score
                dWhole = dLeft + j * dStep
                ' Normal density evaluated at dWhole for group i, then scaled to pixels below.
                dZ = (dWhole - dMean(i)) ^ 2 * (-1) / (2 * dSD(i) ^ 2)
                dZ = Math.E ^ dZ
                dZ = dZ / (dSD(i) * Math.Sqrt(2 * Math.PI))

                ' draw it
                X = CInt(x0 + j)
                Y = y0 + width - CInt(dZ * dProp)

                ' Y must greater than y0 so that the flat part will not over draw
                If dZ * dProp > 1 Then
                    ' Groups 2 to 5 get their own colours; group 1 and any group beyond 5 are
                    ' drawn in black.
                    If i = 2 Then
                        g.FillEllipse(Brushes.Blue, X, Y, 2, 2)
                    ElseIf i = 3 Then
                        g.FillEllipse(Brushes.Red, X, Y, 2, 2)
                    ElseIf i = 4 Then
                        g.FillEllipse(Brushes.Green, X, Y, 2, 2)
                    ElseIf i = 5 Then
                        g.FillEllipse(Brushes.Chocolate, X, Y, 2, 2)
                    Else
                        g.FillEllipse(Brushes.Black, X, Y, 2, 2)
                    End If
                End If

            Next
        Next
    End Sub

    Private Sub graphBarCharts()
        Dim i As Integer        ' for group
        Dim pos1, pos2 As Integer

        Dim x1, x2, y3, y4 As Integer   ' for confidence interval
        Dim x0 = 40
        Dim y0 = 150
        Dim length = 360        ' length of the bar chart
        Dim height = iGroupSu * 30

        ' Draw a rectangle as a container
        g.DrawRectangle(kBlack, x0, y0, length, height)

        For i = 1 To iGroupSu
            ' find mean position
            pos1 = CInt((dMean(i) - dLeft) / dCha * length)

            ' find SD of the bar
            pos2 = CInt(dSampleSD(i) / dCha * length)

            ' draw bar
            g.FillRectangle(Brushes.BurlyWood, x0, y0 + 30 * (i - 1) + 5, pos1, 20)

            ' find range of the SD
            g.DrawRectangle(kBlack, x0, y0 + 30 * (i - 1) + 5, pos1, 20)
            x1 = x0 + pos1 - pos2
            x2 = x0 + pos1 + pos2
            y4 = y0 + 30 * (i - 1) + 15         ' center of the SD range
            g.DrawLine(kBlue, x1, y4, x2, y4)
            g.DrawLine(kBlue, x1, y4 - 5, x1, y4 + 5)
            g.DrawLine(kBlue, x2, y4 - 5, x2, y4 + 5)

            ' put string name
            y3 = x0 + length + 10
            g.DrawString(sGroupName(i), dFont, dBlack, y3, y4 - 7, dFormat)
        Next
    End Sub
End Class
