''' <summary>
''' Runs Pearson correlation in one of two modes chosen by the radio buttons, adds the worked
''' results as text to sDocu, and passes that text to writeTheResults. The two-group mode pairs
''' groups 1 and 2 and works out r step by step. It also writes the regression line, the sums of
''' squares and one- and two-tailed t-tests. In that mode, findSxxSyySxy must run before
''' findCorrCoef and findRegEq, and showCoefDeterminant must set dDetCoef before
''' doTestForSignificance reads it. The all-groups mode fills dRTP with r, t and P for every ordered
''' pair, prints both matrices, and can draw them on frmGraph through the shared g and b.
''' </summary>
Public Class dlgPearsonCorr
    ''' <summary>
    ''' isTwo and isAll are always set as opposites by the load and radio handlers, so
    ''' OK_Button_Click only needs to test isTwo.
    ''' </summary>
    Dim isTwo As Boolean, isAll As Boolean
    ''' <summary>
    ''' The Single copy is what gets printed, so the text shows short values such as 0.05. The
    ''' Double copy is used in the comparisons and critical-value lookups.
    ''' </summary>
    Dim sSigLevel As Single, dSigLevel As Double

    ''' <summary>
    ''' Corrected sums of squares and cross-products. The two-group path sets them once, and findRs
    ''' overwrites them for each pair.
    ''' </summary>
    Dim Sxx As Double, Syy As Double, Sxy As Double
    Dim XYhap As Double
    Dim X2hap As Double, Y2hap As Double
    Dim dCorrCoef As Double, dDetCoef As Double, dSlope As Double, dYintercept As Double

    Dim iRow As Integer, iCol As Integer, dSSE As Double, dSE As Double, dxOne As Double, dyOne As Double

    Dim dDataTemp As Double()
    Dim dRTP(,,) As Double

    'Preparation for Graphic
    Dim bGraphicMode As Boolean

    Dim kBlack As Pen = New Pen(Color.Black, 1)   ' black pen
    Dim kBlue As Pen = New Pen(Color.Blue, 1)    ' blue pen
    Dim kRed As Pen = New Pen(Color.Red, 1)   ' red pen
    Dim kPink As Pen = New Pen(Color.Pink, 1)   ' pink pen
    Dim kGreen As Pen = New Pen(Color.Green, 1)  ' green pen
    Dim dFont As Font = New Font("Courier New", 10) ' Font
    Dim dBlack As SolidBrush = New SolidBrush(Color.Black)
    Dim dBlue As SolidBrush = New SolidBrush(Color.Blue)
    Dim dRed As SolidBrush = New SolidBrush(Color.Red)
    Dim dPink As SolidBrush = New SolidBrush(Color.Pink)
    Dim dGreen As SolidBrush = New SolidBrush(Color.Green)
    Dim dFormat As StringFormat = New StringFormat() ' format

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    ''' <summary>
    ''' Centering uses frmMain's width and height only, not its Top/Left. The dialog is placed
    ''' relative to the screen origin, sized against the main form.
    ''' </summary>
    Private Sub dlgPearsonCorr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        'ComboBox for Sig. Level
        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

        ' The dialog opens in two-group mode with 5% selected. The graphic option is disabled
        ' because graphs exist only for the all-groups matrix.
        Me.RadioButtonTwo.Checked = True
        isTwo = True : isAll = False

        Me.CheckBoxGraphic.Checked = False
        Me.CheckBoxGraphic.Enabled = False
    End Sub

    ''' <summary>
    ''' Both radio handlers fire on every switch and set the same flags the same way, so the result
    ''' does not depend on which one fires last.
    ''' </summary>
    Private Sub RadioButtonTwo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonTwo.CheckedChanged
        If RadioButtonTwo.Checked = True Then
            isTwo = True : isAll = False
            Me.CheckBoxGraphic.Enabled = False
        Else
            isTwo = False : isAll = True
            Me.CheckBoxGraphic.Enabled = True
        End If
    End Sub

    Private Sub RadioButtonAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAll.CheckedChanged
        If RadioButtonAll.Checked = True Then
            isAll = True : isTwo = False
            Me.CheckBoxGraphic.Enabled = True
        Else
            isAll = False : isTwo = True
            Me.CheckBoxGraphic.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' bGraphicMode may stay True while the box is disabled, but OK_Button_Click reads it only in
    ''' the all-groups branch.
    ''' </summary>
    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        If Me.CheckBoxGraphic.Checked = True Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If
    End Sub

    ''' <summary>
    ''' The two-group branch closes the dialog inside runPearsonCorrelationTwo. The all-groups
    ''' branch closes it inside runPearsonCorrelationAll, before any drawing starts.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK    ' OK

        Call readSigLevel()    ' Read value for Significance Level

        If isTwo = True Then
            Call runPearsonCorrelationTwo()
        Else
            Call runPearsonCorrelationAll()

            'Display Graphic Matrix
            If bGraphicMode = True Then
                ' frmGraph is shown first so its PictureBox exists. graphReady must then create g
                ' and b before either matrix is drawn.
                frmGraph.Show()
                Call graphReady()
                Call graphRvalues()
                Call graphRandPvalues()
            End If
        End If
    End Sub

    Private Sub readSigLevel()
        ' The combo text is converted by changePercent2Decimal, with 0.05 passed as the second
        ' argument.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        dSigLevel = sSigLevel
    End Sub

    Private Sub runPearsonCorrelationTwo()
        ' Both groups must have the same number of values because they are paired by index. On a
        ' mismatch the message goes to the results and the dialog stays open.
        If iElement(1) <> iElement(2) Then
            sDocu = sDocu & "  Number of elements of two groups must be the same!!!" & vbNewLine
            sDocu = sDocu & "  " & iElement(1) & " is not equal to " & iElement(2) & vbNewLine
            Call writeTheResults()
            Exit Sub
        End If

        'Fill zeros
        Call fillZeros()
        Call writeTitle()

        'Find XYhap, X2hap, and Y2hap
        Call findX2Y2XYHap()   ' Find all values for table
        Call findSxxSyySxy()   ' Find Sxx Syy Sxy

        ' A zero Sxx or Syy means every value in that group is equal. Stopping here avoids
        ' dividing by zero in r and in the slope.
        If Sxx = 0 Then
            sDocu = sDocu & "  Group 1 must have at least one different data!!!" & vbNewLine
            Call writeTheResults()
            Exit Sub
        End If
        If Syy = 0 Then
            sDocu = sDocu & "  Group 2 must have at least one different data!!!" & vbNewLine
            Call writeTheResults()
            Exit Sub
        End If

        ' The order matters here. findCorrCoef needs Sxy, Sxx and Syy, and the text writers that
        ' follow read dCorrCoef, dSlope and dYintercept. showCoefDeterminant is the method that
        ' stores dDetCoef, and the t-test uses it.
        Call findCorrCoef()    ' Find correlation coefficient
        Call findRegEq()       ' Find Y-intercept and Slope (Simple regression line equation)

        Call makeXYX2Y2XYTable()   ' Make a table for Sum X Y XY X2 Y2 
        Call writeSxxSyySxy()      ' Write Sxx, Syy, and Sxy
        Call howCanFindCorrCoef()  ' Find correlation coefficient
        Call showCoefDeterminant() ' Write the coefficient of determination
        Call writeComment1()       ' Write comment

        'Find SSE, SSR, and SST
        Call findSSTSSRSSE()
        Call writeSSTSSRSSE()   ' Write the results (SSE, SSR, SST)
        Call writeComment2()    ' Write comment
        Call writeCoefDetermination()  ' coef_determination = SSR / SST
        Call doTestForSignificance() ' Do test for significance (t-test)

        Call writeTheResults()   ' Show the results (sDocu)
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub writeTitle()
        Dim s As String = "PEARSON LINEAR CORRELATION" & vbNewLine
        s = s & vbNewLine

        sDocu = sDocu & s
    End Sub

    Private Sub howCanFindCorrCoef()
        Dim s As String = ""
        s = s & "  CORRELATION COEFFICIENT" & vbNewLine & vbNewLine
        s = s & "    r = " & writeDouble(iDeci, Sxy) & " / (" & writeDouble(iDeci, Sxx) _
                & " * " & writeDouble(iDeci, Syy) & ")^0.5 " & vbNewLine
        s = s & "      = " & writeDouble(iDeciP, dCorrCoef)
        s = s & vbNewLine & vbNewLine & vbNewLine

        sDocu = sDocu & s
    End Sub

    Private Sub fillZeros()
        Sxx = 0 : Syy = 0 : Sxy = 0
        XYhap = 0
        X2hap = 0 : Y2hap = 0
        dCorrCoef = 0 : dSlope = 0 : dYintercept = 0

        'Variables for Regression Line
        iRow = 0 : iCol = 0 : dSSE = 0 : dSE = 0 : dxOne = 0 : dyOne = 0

        ' dDataTemp is sized 0..iLess, and only indexes 1..iLess are cleared.
        ReDim dDataTemp(iLess)
        For i = 1 To iLess
            dDataTemp(i) = 0
        Next i
    End Sub

    ''' <summary>
    ''' Sums the XY, X² and Y² terms over the paired values, indexed from 1. Only XYhap feeds into
    ''' Sxy. X2hap and Y2hap appear only in the table's Sum row.
    ''' </summary>
    Private Sub findX2Y2XYHap()
        Dim x2, y2, xy As Double

        XYhap = 0
        X2hap = 0 : Y2hap = 0

        For i = 1 To iElement(1)      ' iElement(1) = iElement(2)
            xy = dData(1, i) * dData(2, i)
            XYhap = XYhap + xy                  ' Accumulate X Y

            x2 = dData(1, i) ^ 2
            X2hap = X2hap + x2                  ' Accumulate X2

            y2 = dData(2, i) ^ 2
            Y2hap = Y2hap + y2                  ' Accumulate Y2
        Next i
    End Sub

    Private Sub makeXYX2Y2XYTable()

        Dim s As String = ""
        Dim i, iWidth2 As Integer
        Dim x2, y2, xy As Double

        ' Products and squares can have about twice as many integer digits as the raw values, so
        ' these columns are wider. For example, iIntLength 3 and iDeci 2 give a width of 13.
        iWidth2 = iIntLength * 2 + iDeci + 5       ' For XY, X2, Y2
        s = s & "  TABLE" & vbNewLine & vbNewLine
        s = s & "     " & writeStringRight(iTotLength, "X") & writeStringRight(iTotLength, "Y") & writeStringRight(iWidth2, "XY")
        s = s & writeStringRight(iWidth2, "X^2") & writeStringRight(iWidth2, "Y^2") & vbNewLine
        s = s & "  ---" & writeSymbol(iTotLength, "-") & writeSymbol(iTotLength, "-") & writeSymbol(iWidth2, "-")
        s = s & writeSymbol(iWidth2, "-") & writeSymbol(iWidth2, "-") & vbNewLine
        ' Each row's XY, X² and Y² are computed again here rather than stored. Their column totals
        ' are the XYhap, X2hap and Y2hap found earlier.
        For i = 1 To iElement(1)      ' iElement(1) = iElement(2)
            s = s & "     " & writeDAR(iTotLength, dData(1, i)) & writeDAR(iTotLength, dData(2, i))

            xy = dData(1, i) * dData(2, i)
            x2 = dData(1, i) ^ 2
            y2 = dData(2, i) ^ 2

            s = s & writeDAR(iWidth2, xy) & writeDAR(iWidth2, x2) & writeDAR(iWidth2, y2)
            s = s & vbNewLine
        Next i
        s = s & "  ---" & writeSymbol(iTotLength, "-") & writeSymbol(iTotLength, "-") & writeSymbol(iWidth2, "-")
        s = s & writeSymbol(iWidth2, "-") & writeSymbol(iWidth2, "-") & vbNewLine

        s = s & "  Sum" & writeDAR(iTotLength, dSum(1)) & writeDAR(iTotLength, dSum(2)) & writeDAR(iWidth2, XYhap)
        s = s & writeDAR(iWidth2, X2hap) & writeDAR(iWidth2, Y2hap) & vbNewLine
        s = s & vbNewLine & vbNewLine

        sDocu = sDocu & s    ' Main document
    End Sub

    ''' <summary>
    ''' Worked example with X = 1,2,3 and Y = 2,4,5. Sxx = 14 − 6²/3 = 2. Syy = 45 − 11²/3 ≈ 4.667.
    ''' Sxy = 25 − 6·11/3 = 3.
    ''' </summary>
    Private Sub findSxxSyySxy()
        Sxx = dSqSum(1) - (dSum(1) ^ 2 / iElement(1))
        Syy = dSqSum(2) - (dSum(2) ^ 2 / iElement(2))
        Sxy = XYhap - (dSum(1) * dSum(2) / iElement(1))
    End Sub

    Private Sub writeSxxSyySxy()
        Dim s As String = ""

        s = s & "    S(xx) = " & writeDD(dSqSum(1)) & " - (" & writeDD(dSum(1)) & ")^2 / " _
                & iElement(1) & " = " & writeDD(Sxx) & vbNewLine

        s = s & "    S(yy) = " & writeDD(dSqSum(2)) & " - (" & writeDD(dSum(2)) & ")^2 / " _
                & iElement(2) & " = " & writeDD(Syy) & vbNewLine

        s = s & "    S(xy) = " & writeDD(XYhap) & " - (" & writeDD(dSum(1)) & " * " & writeDD(dSum(2)) _
                & ") / " & iElement(1) & " = " & writeDD(Sxy) & vbNewLine

        s = s & vbNewLine & vbNewLine

        sDocu = sDocu & s
    End Sub

    Private Sub findCorrCoef()
        ' With the example, r = 3 / √(2 · 4.667) ≈ 0.982. The caller has already stopped when Sxx
        ' or Syy is zero, so the root is positive.
        dCorrCoef = Sxy / ((Sxx * Syy) ^ 0.5)
    End Sub

    Private Sub findRegEq()
        ' Least-squares slope and intercept, using iLess as the count. With iLess = 3 the example
        ' gives a slope of (75 − 66)/(42 − 36) = 1.5 and an intercept of (11 − 9)/3 ≈ 0.667.
        dSlope = ((iLess * XYhap) - (dSum(1) * dSum(2))) / ((iLess * dSqSum(1)) - (dSum(1) ^ 2))
        dYintercept = (dSum(2) - (dSlope * dSum(1))) / iLess
    End Sub

    Private Sub showCoefDeterminant()
        Dim s As String = ""

        ' dDetCoef is stored in a field rather than a local because doTestForSignificance reads it
        ' later to choose its t formula.
        dDetCoef = dCorrCoef ^ 2
        s = s & "  COEFFICIENT OF DETERMINATION" & vbNewLine & vbNewLine
        s = s & "    r^2 = (" & writeDD(dCorrCoef) & ")^2 = " & writeDD(dDetCoef) & vbNewLine & vbNewLine

        sDocu = sDocu & s
    End Sub

    Private Sub writeComment1()
        Dim s As String = ""

        s = s & "    Or" & vbNewLine & vbNewLine
        s = s & "    From Regression Equation: Yp = " & writeDD(dYintercept)
        ' The sign is split off so that a negative slope prints as "a - bX" instead of "a + -bX".
        ' For example, a slope of −1.5 prints as "- 1.5X".
        If dSlope < 0 Then
            s = s & " - "
        Else
            s = s & " + "
        End If
        s = s & writeDD(Math.Abs(dSlope)) & "X" & vbNewLine & vbNewLine

        sDocu = sDocu & s
    End Sub

    ''' <summary>
    ''' The predicted Y for each X comes from the fitted line, and the three sums use dMean(2) as
    ''' the Y mean. In the example the predictions are about 2.167, 3.667 and 5.167, giving SST ≈
    ''' 4.667, SSR = 4.5 and SSE ≈ 0.167.
    ''' </summary>
    Private Sub findSSTSSRSSE()
        Dim dYpredict() As Double

        ReDim dYpredict(iLess)
        For i = 1 To iLess
            dYpredict(i) = dYintercept + dSlope * dData(1, i)
        Next i

        SST = 0 : SSR = 0 : SSE = 0
        For i = 1 To iLess
            SST = SST + ((dData(2, i) - dMean(2)) ^ 2)
            SSR = SSR + ((dYpredict(i) - dMean(2)) ^ 2)
            SSE = SSE + ((dData(2, i) - dYpredict(i)) ^ 2)
        Next i
    End Sub

    Private Sub writeSSTSSRSSE()
        Dim s As String = ""

        'General Formula
        s = s & "    SST = Sum (Yi - Ymean)^2 = " & writeDD(SST) & vbNewLine
        s = s & "    SSR = Sum (Yp - Ymean)^2 = " & writeDD(SSR) & vbNewLine
        s = s & "    SSE = Sum (Yi - Yp)^2 = " & writeDD(SSE) & vbNewLine & vbNewLine
        s = s & "      (SST = SSR + SSE must be true.)" & vbNewLine & vbNewLine

        sDocu = sDocu & s
    End Sub

    Private Sub writeComment2()
        Dim s As String = ""
        Dim sstAlt, ssrAlt, sseAlt As Double

        ' Shortcut forms that avoid the predictions. In the example, SSR = 3²/2 = 4.5 and SSE =
        ' 4.667 − 4.5 ≈ 0.167, which match the sums from findSSTSSRSSE.
        sstAlt = Syy
        ssrAlt = (Sxy ^ 2) / Sxx
        sseAlt = Syy - ((Sxy ^ 2) / Sxx)

        'Another Formula
        s = s & "    SST, SSR, and SSE can be computed as follows:" & vbNewLine & vbNewLine
        s = s & "    SST = Syy = " & writeDD(sstAlt) & vbNewLine
        s = s & "    SSR = Sxy^2 / Sxx = " & writeDD(Sxy) & "^2 / " & writeDD(Sxx) & " = " & writeDD(ssrAlt) & vbNewLine
        s = s & "    SSE = Syy - Sxy^2 / Sxx = " & writeDD(Syy) & " - " & writeDD(Sxy) & "^2 / " & writeDD(Sxx) & " = " _
                & writeDD(sseAlt) & vbNewLine & vbNewLine

        sDocu = sDocu & s
    End Sub

    Private Sub writeCoefDetermination()
        Dim s As String = ""
        Dim coef_determination As Double

        ' With the example, 4.5 / 4.667 ≈ 0.964, which equals r² from showCoefDeterminant.
        coef_determination = SSR / SST
        'Another Formula
        s = s & "    r^2 = SSR / SST = " & writeDD(coef_determination) & vbNewLine & vbNewLine & vbNewLine

        sDocu = sDocu & s
    End Sub

    Private Sub testLinearity()
        Dim s As String = ""
        Dim dErrorDF, dRegDF, dTotDF As Integer
        Dim PValue As Double
        Dim i As Integer, dYpredict As Double
        Dim SSyy As Double, ssrr As Double, regSS As Double
        Dim MSR, MSE, F As Double

        'Find SST, SSE, and SSR
        SSyy = 0 : ssrr = 0
        For i = 1 To iElement(1)
            SSyy = SSyy + ((dData(2, i) - dMean(2)) ^ 2)

            dYpredict = dYintercept + dSlope * dData(1, i)
            ssrr = ssrr + ((dData(2, i) - dYpredict) ^ 2)
        Next i
        regSS = SSyy - ssrr

        dRegDF = 1                                 ' 1    (df)
        dErrorDF = iElement(1) - 2                 ' n-2  (df)
        dTotDF = dRegDF + dErrorDF
        MSR = regSS / dRegDF                       ' SSR / 1
        MSE = ssrr / dErrorDF                      ' SSE / (n-2)

        F = MSR / MSE
        PValue = findRightFromF(F, dRegDF, dErrorDF)     ' Find right value

        s = s & " A TEST FOR LINEARITY" & vbNewLine & vbNewLine
        s = s & "   Source     |              SS   DF              MS           F       P " & vbNewLine
        s = s & "  ------------+----------------------------------------------------------" & vbNewLine
        s = s & "   Regression |" & writeDAR(16, regSS) & writeIntegerRight(5, dRegDF) _
                    & writeDAR(16, MSR) & writeDAR(12, F) & writeDoubleRight(8, iDeciP, PValue) & vbNewLine
        s = s & "   Error      |" & writeDAR(16, ssrr) & writeIntegerRight(5, dErrorDF) _
                    & writeDAR(16, MSE) & vbNewLine
        s = s & "   Total      |" & writeDAR(16, SSyy) & writeIntegerRight(5, dTotDF) & vbNewLine
        s = s & vbNewLine

        sDocu = sDocu & s

    End Sub

    Private Sub doTestForSignificance()
        Dim s As String = ""
        Dim t, tValue As Double

        'Step One: Calculate the t-value from r
        If dDetCoef > 0 Then        '<= this is for r2>0  => correlation coefficient is a valid value.
            t = dCorrCoef * ((iLess - 2) / (1 - dDetCoef)) ^ 0.5
        Else                        '<= this is for r2=0
            t = dCorrCoef * (100)
        End If

        'Step Two: Find the right-tail probability of the absolute t, in which df = n - 2
        tValue = findRightFromT(Math.Abs(t), iLess - 2)

        'Step Three: Compare the probability with the significance level, and if it is smaller then Reject the null hypothesis
        s = s & "TEST FOR THE SIGNIFICANCE OF THE CORRELATION COEFFICIENT" & vbNewLine & vbNewLine
        s = s & "  One-Tailed" & vbNewLine & vbNewLine
        s = s & "    Ho: Two variables are not related, or" & vbNewLine
        s = s & "        Popoulation correlation coefficient is zero (rho = 0)." & vbNewLine
        ' The one-tailed alternative follows the sign of the sample r. A zero r falls into the
        ' negative branch.
        If dCorrCoef > 0 Then s = s & "    Ha: Two variables are positively related (rho > 0)." & vbNewLine _
                       Else s = s & "    Ha: Two variables are negatively related (rho < 0)." & vbNewLine
        s = s & "        (Significance Level = " & sSigLevel & ")" & vbNewLine & vbNewLine
        s = s & "    Critical Value: t(" & iLess - 2 & ", "
        If dCorrCoef > 0 Then
            s = s & sSigLevel & ") = " & writeDD(findTfromRight(iLess - 2, dSigLevel)) _
                & vbNewLine & vbNewLine
        Else
            ' For a negative r, the lower-tail critical value is printed as the negated upper-tail
            ' value. At 5% it is labelled t(df, 0.95) and shows −t(df, 0.05).
            s = s & 1 - sSigLevel & ") = " & writeDD(findTfromRight(iLess - 2, dSigLevel) * -1) _
                  & vbNewLine & vbNewLine
        End If
        s = s & "    Test Statistic" & vbNewLine
        s = s & "    T = r((n - 2)/(1 - r^2)) ^ 0.5 " & vbNewLine
        s = s & "      = " & writeDD(dCorrCoef) & "((" & iLess & " - 2)/(1 - "
        If dCorrCoef > 0 Then
            s = s & writeDD(dCorrCoef) & "^2)) ^ 0.5 " & vbNewLine
        Else
            s = s & "(" & writeDD(dCorrCoef) & ")^2)) ^ 0.5 " & vbNewLine
        End If
        s = s & "      = " & writeDD(t) & vbNewLine & vbNewLine
        If dCorrCoef > 0 Then
            s = s & "    P(> T) = " & writeDD(tValue) & vbNewLine
        Else
            s = s & "    P(< T) = " & writeDD(tValue) & vbNewLine
        End If
        s = s & vbNewLine
        ' The null hypothesis is rejected only when the probability is strictly below the chosen
        ' level. A tie counts as fail to reject.
        If tValue < dSigLevel Then       ' Compare two values
            s = s & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbNewLine
            If dCorrCoef > 0 Then s = s & "    Two variables are positively related." & vbNewLine _
                                Else s = s & "    Two variables are negatively related." & vbNewLine
        Else
            s = s & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbNewLine
            s = s & "    There is not enough evidence to support the alternative hypothesis." & vbNewLine
        End If
        s = s & vbNewLine
        s = s & vbNewLine

        'For Two-Tailed
        s = s & "  Two-Tailed" & vbNewLine & vbNewLine
        s = s & "    Ho: Two variables are not related, or" & vbNewLine
        s = s & "        Popoulation correlation coefficient is zero (rho = 0)." & vbNewLine
        s = s & "    Ha: Two variables are related (rho != 0)" & vbNewLine
        s = s & "        (Significance Level = " & sSigLevel & ")" & vbNewLine & vbNewLine
        ' The two-tailed critical value splits the level between the tails, so 5% looks up the
        ' 0.025 right-tail point.
        s = s & "    Critical Value: t(" & iLess - 2 & ", " & sSigLevel / 2 & ") = "
        s = s & writeDD(findTfromRight(iLess - 2, dSigLevel / 2)) & vbNewLine & vbNewLine
        s = s & "    Test Statistic" & vbNewLine
        s = s & "    T = r((n - 2)/(1 - r^2)) ^ 0.5 " & vbNewLine
        s = s & "      = " & writeDD(dCorrCoef) & "((" & iLess & " - 2)/(1 - "
        If dCorrCoef > 0 Then
            s = s & writeDD(dCorrCoef) & "^2)) ^ 0.5 " & vbNewLine
        Else
            s = s & "(" & writeDD(dCorrCoef) & ")^2)) ^ 0.5 " & vbNewLine
        End If
        s = s & "      = " & writeDD(t) & vbNewLine & vbNewLine
        ' The two-tailed P is twice the one-tailed P of |t|. In findPs, the all-groups path
        ' computes its P the same way.
        tValue = 2 * tValue
        s = s & "    P(>|T|) = " & writeDD(tValue) & vbNewLine & vbNewLine
        If tValue < dSigLevel Then       ' Compare two values
            s = s & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbNewLine
            s = s & "    Two variables are related." & vbNewLine
        Else
            s = s & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbNewLine
            s = s & "    There is not enough evidence to support the alternative hypothesis." & vbNewLine
        End If

        s = s & vbNewLine
        s = s & vbNewLine

        sDocu = sDocu & s
    End Sub

    ''' <summary>
    ''' Every ordered pair except the diagonal is processed, so each pair of groups is written twice
    ''' (i vs j and j vs i). This fills both triangles of dRTP.
    ''' </summary>
    Private Sub runPearsonCorrelationAll()
        Dim i, j As Integer, boAll As Boolean
        ' All groups must have as many values as group 1, because findRs pairs values by index up
        ' to iLess.
        boAll = areAllSameElements()
        If boAll = False Then
            sDocu = sDocu & "  Number of elements of each group must be the same!!!" & vbNewLine
            Call writeTheResults()
            Exit Sub
        End If

        'Array Setting
        Call doArraySetting()

        'Find Rs, Ts, and Ps
        For i = 1 To iGroupSu
            For j = 1 To iGroupSu
                If i = j Then
                Else
                    Call sayTitle(i, j)
                    Call findRs(i, j)
                    Call findTs(i, j)
                    Call findPs(i, j)
                End If
            Next j
        Next i

        'Adjust Value
        Call adjustValues()

        'Document: say r-matrix
        Call sayAllRs()
        Call sayAllRTPs()

        Call writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    ''' <summary>
    ''' Compares each group's count with group 1's and stops at the first difference. With a single
    ''' group the loop does not run and the result is True.
    ''' </summary>
    Function areAllSameElements()
        Dim i As Integer, boSame As Boolean

        boSame = True
        For i = 2 To iGroupSu
            If iElement(1) <> iElement(i) Then boSame = False : Exit For
        Next i
        areAllSameElements = boSame
    End Function

    Private Sub doArraySetting()
        Dim i, j, k As Integer
        ' The array covers indexes 0..iGroupSu and 0..3, and only 1-based slots are used. Slot 1
        ' holds r, slot 2 holds t and slot 3 holds the two-tailed P.
        ReDim dRTP(iGroupSu, iGroupSu, 3)
        For i = 1 To iGroupSu
            For j = 1 To iGroupSu
                For k = 1 To 3
                    dRTP(i, j, k) = 0
                Next k
            Next j
        Next i
    End Sub

    Private Sub sayTitle(ByVal i As Integer, ByVal j As Integer)
        Dim s As String = ""

        s = s & "PEARSON CORRELATION (GROUP " & i & " VS. GROUP " & j & ")" & vbNewLine
        s = s & vbNewLine
        sDocu = sDocu & s
    End Sub

    ''' <summary>
    ''' Builds the sums straight from columns i and j of dData over iLess values, independently of
    ''' the two-group path. It stores r in slot 1 and overwrites the shared Sxx, Syy and Sxy fields.
    ''' s12 and s21 are the plain sums of group i and group j.
    ''' </summary>
    Private Sub findRs(ByVal i As Integer, ByVal j As Integer)
        Dim k As Integer
        Dim s12, s11, s21, s22, s12That As Double

        s12 = 0 : s11 = 0 : s21 = 0 : s22 = 0 : s12That = 0
        For k = 1 To iLess
            s12 = s12 + dData(i, k)
            s11 = s11 + dData(i, k) ^ 2
            s21 = s21 + dData(j, k)
            s22 = s22 + dData(j, k) ^ 2
            s12That = s12That + (dData(i, k) * dData(j, k))
        Next k
        Sxx = s11 - s12 ^ 2 / iLess
        Syy = s22 - s21 ^ 2 / iLess
        Sxy = s12That - (s12 * s21 / iLess)

        dRTP(i, j, 1) = Sxy / System.Math.Sqrt(Sxx * Syy)

        Dim s As String = ""
        s = s & "  Sxx = " & writeDD(s11) & " - " & writeDD(s12) & " ^ 2 / " & iLess & " = " & writeDD(Sxx) & vbNewLine
        s = s & "  Syy = " & writeDD(s22) & " - " & writeDD(s21) & " ^ 2 / " & iLess & " = " & writeDD(Syy) & vbNewLine
        s = s & "  Sxy = " & writeDD(s12That) & " - " & writeDD(s12) & " * " _
                & writeDD(s21) & " / " & iLess & " = " & writeDD(Sxy) & vbNewLine
        s = s & vbNewLine
        s = s & "  r = " & writeDD(Sxy) & " / (" & writeDD(Sxx) & " * " & writeDD(Syy) & ") ^ 0.5 = " & writeDD(dRTP(i, j, 1)) & vbNewLine
        sDocu = sDocu & s
    End Sub

    Private Sub findTs(ByVal i As Integer, ByVal j As Integer)
        Dim s As String = ""
        Dim r As Double

        r = dRTP(i, j, 1)
        ' The t statistic from r with df = iLess − 2. It is stored in slot 2, where findPs reads
        ' it.
        dRTP(i, j, 2) = r * System.Math.Sqrt((iLess - 2) / (1 - r ^ 2))

        s = s & "  T = " & writeDD(r) & " * ((" & iLess & " - 2) / (1 - " & writeDD(r) & " ^ 2)) ^ 0.5 = " _
                & writeDD(dRTP(i, j, 2)) & vbNewLine
        sDocu = sDocu & s
    End Sub

    Private Sub findPs(ByVal i As Integer, ByVal j As Integer)
        Dim s As String = ""
        Dim t As Double

        t = dRTP(i, j, 2)
        ' The two-tailed P uses |t|, so it is the same for (i,j) and (j,i).
        dRTP(i, j, 3) = 2 * findRightFromT(Math.Abs(t), iLess - 2)

        s = s & "  P(>|T|) = " & writeDD(dRTP(i, j, 3)) & vbNewLine
        s = s & vbNewLine
        s = s & vbNewLine
        sDocu = sDocu & s
    End Sub

    Private Sub adjustValues()
        Dim i As Integer

        For i = 1 To iGroupSu
            ' Diagonal cells are set by hand: r = 1, P = 0, and t = 10 as a marker value. The
            ' matrices print only r and P.
            dRTP(i, i, 1) = 1
            dRTP(i, i, 2) = 10      ' Illegal value which is used for the table
            dRTP(i, i, 3) = 0
        Next i
    End Sub

    Private Sub sayAllRs()
        Dim i, j As Integer, s As String = ""
        s = s & "THE CORRELATION MATRIX (r)" & vbNewLine & vbNewLine
        s = s & "       |"
        For i = 1 To iGroupSu
            s = s & "      X" & i
        Next i
        s = s & vbNewLine
        s = s & "  -----+"
        For i = 1 To iGroupSu
            s = s & "--------"
        Next i
        s = s & "-" & vbNewLine
        For i = 1 To iGroupSu
            s = s & "    X" & i & " |"
            For j = 1 To iGroupSu
                s = s & writeDoubleRight(8, 4, dRTP(i, j, 1))
            Next j
            s = s & vbNewLine
        Next i
        s = s & vbNewLine & vbNewLine

        sDocu = sDocu & s
    End Sub

    ''' <summary>
    ''' Each group takes three text lines: its r values, its P values below them, and an empty
    ''' separator line.
    ''' </summary>
    Private Sub sayAllRTPs()
        Dim i, j As Integer, s As String = ""
        s = s & "THE CORRELATION MATRIX (r and P)" & vbNewLine & vbNewLine
        s = s & "       |"
        For i = 1 To iGroupSu
            s = s & "      X" & i
        Next i
        s = s & vbNewLine
        s = s & "  -----+"
        For i = 1 To iGroupSu
            s = s & "--------"
        Next i
        s = s & "-" & vbNewLine
        For i = 1 To iGroupSu
            s = s & "    X" & i & " |"       ' First row
            For j = 1 To iGroupSu
                s = s & writeDoubleRight(8, 4, dRTP(i, j, 1))
            Next j
            s = s & vbNewLine
            s = s & "       |"               ' Second row
            For j = 1 To iGroupSu
                s = s & writeDoubleRight(8, 4, dRTP(i, j, 3))
            Next j
            s = s & vbNewLine
            s = s & "       |" & vbNewLine   ' Third row
        Next i
        s = s & vbNewLine & vbNewLine

        sDocu = sDocu & s
    End Sub

    ''' <summary>
    ''' The bitmap spans the primary screen's width and is 1000 pixels high. The previous g and b
    ''' are disposed first so that repeated runs do not keep old drawing surfaces. Both graph
    ''' methods draw through g.
    ''' </summary>
    Private Sub graphReady()
        'Ready for Graph
        frmGraph.PictureBox1.Width = Screen.PrimaryScreen.Bounds.Width   ' Find window width
        frmGraph.PictureBox1.Height = 1000                               ' Find window height
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(frmGraph.PictureBox1.Width, frmGraph.PictureBox1.Height) ' allocate virtual memory for drawing
        g = Graphics.FromImage(b)                               ' get drawing area
        frmGraph.PictureBox1.Image = b                          ' tell PictureBox to display bitmap b
        g.Clear(Color.White)
    End Sub

    Private Sub graphRvalues()
        Dim i, j As Integer, xL, yL As Integer
        Dim xVUnit, yHUnit, xShift, yShift As Integer

        xShift = 40      ' Start x point
        yShift = 40      ' Start y point
        ' Column j's header is drawn at x = 40 + 80j, and its values start 30 pixels further left
        ' to leave room for right-aligned 8-character text.
        xVUnit = 80      ' x vertical unit => 11 unit for 7 variables
        yHUnit = 18      ' y horizontal unit => 19 units for 7 variables and others

        'Title
        g.DrawString("CORRELATION MATRIX (r)", dFont, dBlack, xShift, yShift - 20, dFormat)

        'First Variable
        For i = 1 To iGroupSu
            xL = xShift + i * xVUnit
            yL = yShift
            g.DrawString("X" + CStr(i), dFont, dBlack, xL, yL, dFormat)
        Next i

        'First Line
        xL = xShift : yL = yL + yHUnit
        g.DrawLine(Pens.Black, xL, yL, xL + iGroupSu * xVUnit + 40, yL)

        'Second to .... 
        For i = 1 To iGroupSu
            'First Variable
            xL = xShift : yL = yShift + (i * yHUnit) + 10
            g.DrawString("X" + CStr(i), dFont, dBlack, xL + 20, yL, dFormat)
            For j = 1 To iGroupSu
                xL = xL + xVUnit
                If i <> j Then
                    ' Values are coloured by strength. An |r| of at least 0.7 is red (so −0.75 is
                    ' red), at least 0.4 is blue, and anything lower is black. The diagonal is
                    ' always black.
                    If System.Math.Abs(dRTP(i, j, 1)) >= 0.7 Then
                        g.DrawString(writeDoubleRight(8, 4, dRTP(i, j, 1)), dFont, dRed, xL - 30, yL, dFormat)
                    ElseIf System.Math.Abs(dRTP(i, j, 1)) >= 0.4 Then
                        g.DrawString(writeDoubleRight(8, 4, dRTP(i, j, 1)), dFont, dBlue, xL - 30, yL, dFormat)
                    Else
                        g.DrawString(writeDoubleRight(8, 4, dRTP(i, j, 1)), dFont, dBlack, xL - 30, yL, dFormat)
                    End If
                Else
                    g.DrawString(writeDoubleRight(8, 4, dRTP(i, j, 1)), dFont, dBlack, xL - 30, yL, dFormat)
                End If
            Next j
        Next i

        'F Line
        g.DrawLine(Pens.Black, xShift + 50, yShift, xShift + 50, yL + yHUnit)

    End Sub

    Private Sub graphRandPvalues()
        Dim i, j As Integer, xL, yL As Integer
        Dim xVUnit, yHUnit, xShift, yShift As Integer

        xVUnit = 80      ' x vertical unit => 11 unit for 7 variables
        yHUnit = 18      ' y horizontal unit => 19 units for 7 variables and others
        xShift = 40      ' Start x point
        ' This places the second matrix below the first. Each group is one row-height, and 100
        ' pixels are added as a gap. With 4 groups, the matrix starts at y = 40 + 72 + 100 = 212.
        yShift = 40 + (iGroupSu * yHUnit) + 100      ' Start y point

        'Title
        g.DrawString("CORRELATION MATRIX (r and P)", dFont, dBlack, xShift, yShift - 20, dFormat)

        'First Variable
        For i = 1 To iGroupSu
            xL = xShift + i * xVUnit
            yL = yShift
            g.DrawString("X" + CStr(i), dFont, dBlack, xL, yL, dFormat)
        Next i

        'First Line
        xL = xShift : yL = yL + yHUnit
        g.DrawLine(Pens.Black, xL, yL, xL + iGroupSu * xVUnit + 40, yL)

        'Second to .... 
        For i = 1 To iGroupSu
            'First Variable
            xL = xShift : yL = yShift + (i * 3 * yHUnit) - (2 * yHUnit) + 10
            g.DrawString("X" + CStr(i), dFont, dBlack, xL + 20, yL, dFormat)
            For j = 1 To iGroupSu
                xL = xL + xVUnit
                If i <> j Then
                    ' P values below a fixed cutoff of 0.05 are drawn in red, whatever level was
                    ' chosen in the combo box. The r value above them stays black.
                    If Math.Abs(dRTP(i, j, 3)) < 0.05 Then
                        g.DrawString(writeDoubleRight(8, 4, dRTP(i, j, 1)), dFont, dBlack, xL - 30, yL, dFormat)
                        g.DrawString(writeDoubleRight(8, 4, dRTP(i, j, 3)), dFont, dRed, xL - 30, yL + yHUnit, dFormat)
                    Else
                        g.DrawString(writeDoubleRight(8, 4, dRTP(i, j, 1)), dFont, dBlack, xL - 30, yL, dFormat)
                        g.DrawString(writeDoubleRight(8, 4, dRTP(i, j, 3)), dFont, dBlack, xL - 30, yL + yHUnit, dFormat)
                    End If
                Else
                    g.DrawString(writeDoubleRight(8, 4, dRTP(i, j, 1)), dFont, dBlack, xL - 30, yL, dFormat)
                    g.DrawString(writeDoubleRight(8, 4, dRTP(i, j, 3)), dFont, dBlack, xL - 30, yL + yHUnit, dFormat)
                End If
            Next j
        Next i
        'F Line
        g.DrawLine(Pens.Black, xShift + 50, yShift, xShift + 50, yL + (yHUnit * 2))

    End Sub
End Class
