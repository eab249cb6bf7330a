''' <summary>
''' Fits a sigmoid Y = L + (K - L) / (1 + e^(A + BX)) with the lower limit L fixed at 0. It
''' transforms Y to LN(K / Y - 1), runs ordinary least squares on X, and appends the results as text
''' to the shared sDocu string. The OK handler first validates the input and reads the axis limits.
''' It then fixes K, either from TextBoxMax or by a bisection search, and drives the shared matrix
''' routines in a fixed order: copy, means, XtX, XtY, inverse, beta, Yp. Those routines exchange
''' results through shared arrays such as dDataForReg, dX, dBeta, dYp and dXtXinverse. An optional
''' window plot is drawn afterwards.
''' </summary>
Public Class dlgRegSimpleSigmoid
    ''' <summary>
    ''' dLower is set to 0 by both readValues and copyDataForReg, and dK holds the upper asymptote
    ''' used for the transform.
    ''' </summary>
    Dim dVar, dLower, dUpper, dK As Double
    Dim dMinX, dMaxX, dMinY, dMaxY, dSigMax As Double
    Dim bGraphicMode As Boolean
    Dim kBlack As New Pen(System.Drawing.Color.Black, 1)
    Dim kBlue As New Pen(System.Drawing.Color.Blue, 1)
    Dim kLightBlue As New Pen(System.Drawing.Color.LightBlue, 1)
    Dim kRed As New Pen(System.Drawing.Color.Red, 1)
    Dim dFont As New System.Drawing.Font("Courier New", 10)
    Dim dColor As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
    Dim dBlack As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
    Dim dFormat As New StringFormat
    Private Sub dlgRegSigmoid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dAddLimit As Double
        dAddLimit = (dMax(2) - dMin(2)) * 0.05
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
        ' The boxes start at the data ranges of group 1 (X) and group 2 (Y), and readValues later
        ' widens any narrower entry back out to these ranges.
        TextBoxMinX.Text = wDD(dMin(1))
        TextBoxMaxX.Text = wDD(dMax(1))
        TextBoxMinY.Text = wDD(dMin(2))
        TextBoxMaxY.Text = wDD(dMax(2))
        CheckBoxGraphic.Checked = False
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' The result is OK on every path, including the error messages below.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Try
            ' A Y at or below zero cannot be transformed, and an error here is treated the same way.
            If dMin(2) <= 0 Then GoTo L1
        Catch ex As Exception
            GoTo L1
        End Try
        Try
            ' An empty box, or text that cannot be compared as a number, falls through to the fit,
            ' which then searches for the maximum itself.
            If TextBoxMax.Text <> "" And TextBoxMax.Text <= dMax(2) Then GoTo L0
        Catch ex As Exception

        End Try
        ' Two coefficients are fitted, the intercept A and the slope B.
        iBetaSu = 2
        readValues()
        ' An entered maximum above the largest Y is used as given. For example, a box value of 50
        ' with a largest Y of 40 gives K = 50; otherwise K comes from the search, and dUpper is
        ' overwritten so the printed equation uses it.
        If dUpper > dMax(2) Then
            dSigMax = dUpper
        Else
            dSigMax = findMaxLimit()
            dUpper = dSigMax
        End If
        ' This must run again with the final K, because findMaxLimit leaves the shared arrays
        ' filled for its last trial value.
        copyDataForReg(dSigMax)
        findMeanOfDataForReg()
        makeVarName()
        makeTitle()
        setMatrixDimension()
        setMatrixInitialValues()
        findXtX()
        findXtY()

        dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)
        ' When isExistInverse is False after inversion, no coefficients are computed and only the
        ' error message is written.
        If isExistInverse = False Then GoTo L100

        findBeta()
        makeYp()
        writeSigmoidRegEq()
        makeRegEquation()
        drawRegPlotsAndSigmoid()
        showDataAndPredict()
        ' For a perfect fit, the ANOVA and coefficient tests are skipped.
        If isPerfectRegression() = True Then GoTo L2
        testValidityOfModelWithANOVA()
        testCoefficients()
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
        If bGraphicMode = True Then
            frmGraph.Show()
            graphReady()
            ' The window plot uses the axis limits from readValues, which always enclose every
            ' data point.
            graphCommonWithMinMax(dMinX, dMaxX, dMinY, dMaxY)
            graphGraph()
            ' dYHat is refilled from the final coefficients just before the residual plot.
            findYHat()
            graphResidual()
        End If
        Exit Sub
' Each labelled exit appends one message line, writes the document and closes the dialog.
L0:
        sDocu = sDocu & "THEORETICAL MAXIMUM (" & TextBoxMax.Text & ") MUST BE GREATER THAN THE MAXIMUM DATA ("
        sDocu = sDocu & dMax(2) & ") OF GROUP 2." & vbCrLf
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
        Exit Sub
L1:
        sDocu = sDocu & "MINIMUM VALUE (" & dMin(2) & ") MUST BE GREATER THAN ZERO." & vbCrLf
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
        Exit Sub
L2:
        sDocu = sDocu & "PERFECT REGRESSION!" & vbCrLf
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
        Exit Sub
L100:
        sDocu = sDocu & "ERROR IN FINDING INVERSE MATRIX" & vbCrLf
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub
    Private Sub readValues()
        Try
            ' If conversion throws, all four limits fall back to the data ranges together.
            dMinX = Val(numCP(TextBoxMinX.Text))
            dMaxX = Val(numCP(TextBoxMaxX.Text))
            dMinY = Val(numCP(TextBoxMinY.Text))
            dMaxY = Val(numCP(TextBoxMaxY.Text))
        Catch ex As Exception
            dMinX = dMin(1)
            dMaxX = dMax(1)
            dMinY = dMin(2)
            dMaxY = dMax(2)
        End Try
        ' An entered range can only widen the axes, never cut data off. For example, an entered
        ' minimum X of 5 with data starting at 2 becomes 2.
        If dMinX > dMin(1) Then dMinX = dMin(1)
        If dMaxX < dMax(1) Then dMaxX = dMax(1)
        If dMinY > dMin(2) Then dMinY = dMin(2)
        If dMaxY < dMax(2) Then dMaxY = dMax(2)

        dLower = 0
        Try
            ' If this throws, the search supplies the maximum instead.
            dUpper = Val(numCP(TextBoxMax.Text))
        Catch ex As Exception
            dUpper = findMaxLimit()
        End Try

        If CheckBoxGraphic.Checked = True Then bGraphicMode = True Else bGraphicMode = False


    End Sub
    Function findMaxLimit() As Double
        Dim dMax1, dMax2, dMaxNow1, dMaxNow2, dSumSq1, dSumSq2 As Double
        Dim iCount, iCount2 As Integer
        ' The search runs 25 halvings of the range from the largest Y to twice it. For example,
        ' with a largest Y of 10 it starts at 15 in [10, 20] and ends within 10 / 2^25 of the best value
        ' found.
        iCount2 = 24
        ' This starts from the largest data value, not the axis limit.
        dMax1 = dMax(2)
        dMax2 = dMax1 * 2
        dMaxNow1 = (dMax1 + dMax2) / 2
        ' The second probe sits 0.001 above the midpoint, so each pass compares the error on each
        ' side of it like a one-sided slope test.
        dMaxNow2 = dMaxNow1 + 0.001

        ' Iterations run from 0 to 24, which is 25 passes, and each pass halves the interval.
        For iCount = 0 To iCount2
            ' Make 1
            copyDataForReg(dMaxNow1)
            findMeanOfDataForReg()
            setMatrixDimension()
            setMatrixInitialValues()
            findXtX()
            findXtY()
            dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)
            findBeta()
            findYHat()
            makeYp()
            dSumSq1 = findSumSq(dMaxNow1)
            ' Make 2
            copyDataForReg(dMaxNow2)
            findMeanOfDataForReg()
            setMatrixDimension()
            setMatrixInitialValues()
            findXtX()
            findXtY()
            dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)
            findBeta()
            makeYp()
            dSumSq2 = findSumSq(dMaxNow2)
            ' If the error rises going up, the best K lies below the midpoint and the top bound
            ' drops; otherwise the bottom bound rises. For example, with errors of 3.2 at 15 and
            ' 3.3 at 15.001, the interval becomes [10, 15] and the next midpoint is 12.5.
            If dSumSq1 < dSumSq2 Then dMax2 = dMaxNow1 Else dMax1 = dMaxNow1
            dMaxNow1 = (dMax1 + dMax2) / 2
            dMaxNow2 = dMaxNow1 + 0.001
        Next
        ' The result is the midpoint of the final interval, and it always lies inside [largest Y,
        ' twice the largest Y].
        Return dMaxNow1
    End Function

    Private Sub copyDataForReg(ByVal dSigMax As Double)
        Dim iO, i As Integer
        Dim dMaxofY, dAddLimit As Double
        dAddLimit = (dMax(2) - dMin(2)) * 0.05

        ' ReDim clears both arrays on every call, so each trial K starts from fresh data.
        ReDim dDataForReg(iBetaSu, iLess)
        ReDim dMeanOfDataForReg(iBetaSu)
        For iO = 1 To iLess
            dDataForReg(1, iO) = dData(1, iO)
        Next iO
        dLower = 0
        ' A K of 0 falls back to 1.01 times the largest Y. For example, a largest Y of 40 gives
        ' 40.4.
        If dSigMax = 0 Then dK = dMax(2) * 1.01 Else dK = dSigMax
        ' The text plot in drawRegPlotsAndSigmoid reads the asymptote from here.
        dMaxofYInSigmoidReg = dK
        dMaxofY = 0
        For iO = 1 To iLess
            dDataForReg(1, iO) = dData(1, iO)
            ' Each Y must lie strictly between dLower and K for the logarithm to be finite. For
            ' example, Y = 10 with K = 20 gives LN(20 / 10 - 1) = LN(1) = 0.
            dDataForReg(2, iO) = Math.Log(dK / (dData(2, iO) - dLower) - 1)
        Next iO
    End Sub
    Private Sub findMeanOfDataForReg()
        Dim i, iO As Integer
        Dim dSum(), dNum As Double
        ReDim dSum(iBetaSu)
        ' Means are taken per column over all iLess observations: row 1 is X and row 2 is the
        ' transformed Y.
        For i = 1 To iBetaSu
            dSum(i) = 0
            For iO = 1 To iLess
                dSum(i) = dSum(i) + dDataForReg(i, iO)
            Next iO
            dMeanOfDataForReg(i) = dSum(i) / iLess
        Next i
    End Sub
    Private Sub makeVarName()
        ReDim sVariables(iBetaSu)
        ' Entry 0 becomes the heading of the coefficient test. Entry 1 is filled later with "Y"
        ' and then "Constant".
        sVariables(0) = "LN((M-m)/(Y-m) - 1) = A + BX"
        sVariables(1) = ""
        sVariables(2) = "X"
    End Sub
    Private Sub makeTitle()
        sDocu = sDocu & "SIMPLE SIGMOID REGRESSION" & vbCrLf & vbCrLf
    End Sub
    Private Sub makeRegPlots()
        drawScatterPlot(1, 2, "x", "y")
    End Sub
    Private Sub makeYp()
        Dim iO As Integer
        Dim dX1 As Double
        For iO = 1 To iLess
            ' Yp is the prediction on the transformed scale, A + B·X, taking X from column 2 of
            ' dX. It becomes a Y value only through K / (1 + e^Yp).
            dYp(iO, 1) = dBeta(1, 1)
            dYp(iO, 1) += dBeta(2, 1) * dX(iO, 2)
        Next iO
    End Sub
    Function findSumSq(ByVal dMax As Double) As Double
        Dim iO As Integer
        Dim dSumSq, dYHat As Double
        dSumSq = 0
        For iO = 1 To iLess
            ' Errors are measured on the original Y scale, not the log scale. For example, Yp = 0
            ' with K = 20 gives ŷ = 10, so an observed Y of 12 adds 4.
            dYHat = dMax / (1 + (Math.Exp(dYp(iO, 1))))
            dSumSq = dSumSq + (dData(2, iO) - dYHat) ^ 2
        Next iO
        Return dSumSq
    End Function

    Private Sub writeSigmoidRegEq()
        Dim sEq As String
        sEq = ""
        sVariables(1) = "Y"
        sVariables(2) = "X"
        sEq = sEq & "  Simple Signoid Regression Equation" & vbCrLf & vbCrLf
        ' Both the log-linear form and the solved form are written. The lower-limit term appears
        ' only when dLower is nonzero, which it is not after copyDataForReg.
        sEq = sEq & "    LN(" & writeDD(dUpper - dLower) & " / (" & sVariables(1)
        If dLower < 0 Then
            sEq = sEq & " + " & writeDD(Math.Abs(dLower))
        ElseIf dLower > 0 Then
            sEq = sEq & " - " & writeDD(dLower)
        Else
        End If
        sEq = sEq & ") - 1) = " & writeDD(dBeta(1, 1))
        ' The slope is printed as a magnitude with an explicit sign, so a negative B reads "-
        ' 0.5X" instead of "+ -0.5X".
        If dBeta(2, 1) >= 0 Then sEq = sEq & " + " Else sEq = sEq & " - "
        sEq = sEq & writeDD(Math.Abs(dBeta(2, 1))) & sVariables(2)
        sEq = sEq & "   or " & vbCrLf
        sEq = sEq & "    " & sVariables(1) & " = "
        If dLower = 0 Then
        Else
            sEq = sEq & writeDD(dLower) & " + "
        End If
        sEq = sEq & writeDD(dUpper - dLower)
        sEq = sEq & " / (1 + e ^ (" & writeDD(dBeta(1, 1))
        If dBeta(2, 1) >= 0 Then sEq = sEq & " + " Else sEq = sEq & " - "
        sEq = sEq & writeDD(Math.Abs(dBeta(2, 1))) & sVariables(2) & "))" & vbCrLf
        sEq = sEq & vbCrLf
        sEq = sEq & "      X: " & sGroupName(1) & vbCrLf
        sEq = sEq & "      Y: " & sGroupName(2) & vbCrLf
        sEq = sEq & vbCrLf & vbCrLf
        sDocu = sDocu & sEq
    End Sub
    Private Sub drawRegPlotsAndSigmoid()
        ' Any runtime error in this routine skips the partly built plot and appends only the
        ' failure message.
        On Error GoTo L0
        Dim seq As String
        Dim sPrint(,) As String
        Dim iCount(,) As Integer
        seq = ""
        Dim i, ii, iH, iW, iC, iR As Integer
        Dim dYL(), dScale1, dScale2 As Double
        Dim dMaxY2, dY1, dY2, dMaxofY, dYHat As Double
        iW = 60
        iH = 24
        ' The plot is a grid of 25 rows by 61 columns, and each cell counts how many data points
        ' fall into it.
        ReDim iCount(iH, iW)
        ReDim sPrint(iH, iW)
        ' Only as many points are plotted as the shorter of the two groups holds.
        ii = iElement(1)
        If iElement(2) < ii Then ii = iElement(2)
        For iR = 0 To iH
            For iC = 0 To iW
                iCount(iR, iC) = 0
            Next iC
        Next iR
        dMaxofY = dMaxY
        dScale1 = (dMaxX - dMinX) / iW
        dScale2 = (dMaxY - dMinY) / iH
        For i = 1 To ii
            ' Cells are found by flooring the offset from the axis minimum over the cell size. For
            ' example, an X range of 0 to 60 gives one unit per column, so X = 30 lands in column
            ' 30.
            iC = Int((dData(1, i) - dMinX) / dScale1)
            iR = Int((dData(2, i) - dMinY) / dScale2)
            ' A point beyond either edge is moved to the top-right corner cell.
            If iC > iW Or iR > iH Then
                iC = iW
                iR = iH
            End If
            iCount(iR, iC) = iCount(iR, iC) + 1
        Next i
        For iR = 0 To iH
            For iC = 0 To iW
                If iCount(iR, iC) = 0 Then
                    sPrint(iR, iC) = " "
                ElseIf iCount(iR, iC) > 9 Then
                    sPrint(iR, iC) = "*"
                Else
                    sPrint(iR, iC) = iCount(iR, iC)
                End If
            Next iC
        Next iR

        'MakeTheRegressionCurve
        Dim dK As Double
        Dim x1, x2 As Double
        dK = dMaxofYInSigmoidReg
        ' e^A times (e^B)^x equals e^(A + Bx), so the curve below is the fitted sigmoid.
        x1 = 2.718281828459045 ^ dBeta(1, 1)
        x2 = 2.718281828459045 ^ dBeta(2, 1)

        For iC = 0 To iW
            dYHat = dLower + (dK - dLower) / (1 + x1 * x2 ^ (dMinX + iC * dScale1))
            iR = Int((dYHat - dMinY) / dScale2)
            If iR >= 0 And iR <= iH Then
                ' The curve is drawn only into empty cells, so data counts are never overwritten.
                If sPrint(iR, iC) = " " Then sPrint(iR, iC) = "-"
            End If
        Next iC


        seq = seq & "SIGMOID REGRESSION CURVE " & vbCrLf & vbCrLf
        seq = seq & "     +--------------+--------------+--------------+--------------+ " & vbCrLf
        For iR = iH To 0 Step -1
            ' Every sixth row gets a "+" tick and a Y label, giving five labels over the 24 steps.
            If Int(iR / 6) = iR / 6 Then
                seq = seq & "    +"
            Else
                seq = seq & "    |"
            End If
            For iC = 0 To iW
                seq = seq & sPrint(iR, iC)
            Next iC

            If Int(iR / 6) = iR / 6 Then
                seq = seq & "+ " & writeDFL(dMinY + dScale2 * 6 * (iR / 6))
                seq = seq & vbCrLf
            Else
                seq = seq & "|" & vbCrLf
            End If

        Next iR
        seq = seq & "     +--------------+--------------+--------------+--------------+ " & vbCrLf
        seq = seq & "     "
        ' X labels fall every 15 columns, at the same positions as the "+" marks on the border.
        For iC = 0 To 4
            seq = seq & writeDAL(15, dMinX + dScale1 * 15 * iC)
        Next iC
        seq = seq & vbCrLf & vbCrLf & vbCrLf
        sDocu = sDocu & seq
        Exit Sub
L0:
        sDocu = sDocu & "CANNOT MAKE A REGRESSION CURVE"
    End Sub
    Private Sub showDataAndPredict()
        Dim i As Integer
        Dim seq As String
        seq = ""
        seq = seq & "  PREDICTED VALUES" & vbCrLf & vbCrLf
        seq = seq & "     Obs"
        For i = 2 To iBetaSu
            seq = seq & writeStringRight(12, sVariables(i))
        Next i
        seq = seq & writeStringRight(13, sVariables(1)) & writeStringRight(15, "Yp") & vbCrLf
        seq = seq & "    ----"
        For i = 1 To iBetaSu
            seq = seq & writeSymbol(12, "-")
        Next i
        seq = seq & writeSymbol(17, "-") & vbCrLf
        For i = 1 To iLess
            seq = seq & "    " & writeIntegerRight(4, i)
            seq = seq & writeStringRight(12, dData(1, i).ToString) & " "
            seq = seq & writeStringRight(12, dData(2, i).ToString)
            ' The predicted Y is the back-transformed Yp, dLower + (K - dLower) / (1 + e^Yp).
            seq = seq & writeDAR(16, dLower + (dUpper - dLower) / (1 + (Math.E ^ dYp(i, 1)))) & vbCrLf
        Next i
        seq = seq & "    ----"
        For i = 1 To iBetaSu
            seq = seq & writeSymbol(12, "-")
        Next i
        seq = seq & writeSymbol(17, "-") & vbCrLf
        seq = seq & "    Mean"
        seq = seq & writeDAR(12, dMean(1)) & " "
        seq = seq & writeDAR(12, dMean(2))
        seq = seq & vbCrLf & vbCrLf
        sDocu = sDocu & seq
    End Sub
    Private Sub testCoefficients()
        Dim seq As String
        Dim dTemp4 As Double
        Dim dRiyo(), dSE() As Double
        Dim dRiyoNormal(), tValuep() As Double
        Dim day, dTemp1, dTemp2 As Integer
        Dim bSign As Boolean
        seq = ""
        dTemp1 = iLess - iBetaSu
        ReDim dRiyo(iBetaSu)
        ReDim dSE(iBetaSu)
        ReDim dRiyoNormal(iBetaSu)
        ReDim tValuep(iBetaSu)
        bSign = False
        dVar = MSE
        For day = 1 To iBetaSu ' for each coef
            dRiyo(day) = dBeta(day, 1)
            ' The standard error of each coefficient is the square root of MSE times its diagonal
            ' entry in the inverse of XtX.
            dSE(day) = (dVar * dXtXinverse(day, day)) ^ 0.5
            dRiyoNormal(day) = dRiyo(day) / dSE(day)
            ' The two-sided p-value is twice the right tail of t with n - 2 degrees of freedom.
            ' For example, a coefficient of 1.2 with an SE of 0.4 gives t = 3.
            tValuep(day) = findRightFromT(Math.Abs(dRiyoNormal(day)), dTemp1) * 2
        Next
        seq = seq & "  TEST FOR THE COEFFICIENTS OF " & sVariables(0)
        seq = seq & vbCrLf & vbCrLf
        sVariables(1) = "Constant"
        seq = seq & "               |          Coef            SE         T   P(>|T|) " & vbCrLf
        seq = seq & "    -----------+-------------------------------------------------" & vbCrLf
        For day = 1 To iBetaSu
            seq = seq & writeStringRight(14, sVariables(day)) & " |"
            seq = seq & writeDAR(14, dRiyo(day))
            seq = seq & writeDAR(14, dSE(day))
            seq = seq & writeDAR(10, dRiyoNormal(day))
            seq = seq & writeDoubleRight(10, iDeciP, tValuep(day))
            ' A star marks any coefficient whose p-value is above 0.05, and the alpha note is
            ' printed only when at least one star appears.
            If tValuep(day) > 0.05 Then
                seq = seq & " *"
                bSign = True
            Else
                seq = seq & "  "
            End If
            seq = seq & vbCrLf
        Next day
        seq = seq & vbCrLf
        If bSign = True Then
            seq = seq & "    Alpha = 0.05 (*)" & vbCrLf
        End If
        seq = seq & vbCrLf
        seq = seq & vbCrLf
        seq = seq & "  95 PERCENT CONFIDENCE INTERVAL FOR COEFFICIENTS" & vbCrLf & vbCrLf
        ' The t value that leaves 2.5% in the right tail gives a two-sided 95% interval.
        dTemp4 = findTfromRight(iLess - iBetaSu, 0.025)
        For day = 1 To iBetaSu
            seq = seq & writeStringRight(12, sVariables(day)) & ": ("
            seq = seq & writeDD(dRiyo(day) - (dTemp4 * dSE(day))) & ", "
            seq = seq & writeDD(dRiyo(day) + (dTemp4 * dSE(day))) & ")" & vbCrLf
        Next day
        seq = seq & vbCrLf & vbCrLf
        sDocu = sDocu & seq
    End Sub
    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        ' readValues sets this flag again from the checkbox, so the state at OK time is the one
        ' that counts.
        If CheckBoxGraphic.Checked = True Then bGraphicMode = True Else bGraphicMode = False
    End Sub

    Private Sub graphGraph()
        g.DrawString("SIMPLE SIGMOID REGRESSION", dFont, dColor, 40, 10, dFormat)


        Dim dX, dY1, dY2, dD1, dD2, dW, dH As Double
        Dim i, iK, iW, iH, iX, iY1, iY2 As Integer

        iK = 80
        iW = 50
        iH = 360
        iY2 = 360

        dD1 = dMaxX - dMinX
        dD2 = dMaxY - dMinY

        ' The curve is sampled at 361 evenly spaced X values across the widened axis range.
        dW = dD1 / 360
        For i = 0 To 360
            dX = dMinX + i * dW
            dY1 = dLower + (dUpper - dLower) / (1 + (Math.E ^ (dBeta(1, 1) + dBeta(2, 1) * dX)))
            ' Both axes map onto 360 pixels. Offsets move the plot 80 pixels right and 50 pixels
            ' down, and Y is flipped so larger values sit higher. For example, the middle X maps
            ' to pixel 180 + 80 = 260.
            iX = (dX - dMinX) / dD1 * 360
            iY1 = (dY1 - dMinY) / dD2 * 360
            ' Samples whose Y falls outside the axis range are not drawn.
            If iX >= 0 And iX <= 360 Then
                If iY1 >= 0 And iY1 <= 360 Then
                    iX = iX + iK
                    iY1 = 360 - iY1 + iW
                    g.FillEllipse(Brushes.Blue, iX, iY1, 2, 2)
                End If
            End If
        Next i
    End Sub
    Private Sub findYHat()
        Dim dX As Double
        Dim i As Integer
        ReDim dYHat(iLess)
        For i = 1 To iLess
            dX = dData(1, i)
            ' The fitted Y for each observation uses the same formula as the plotted curve, with
            ' the final coefficients and dUpper.
            dYHat(i) = dLower + (dUpper - dLower) / (1 + (Math.E ^ (dBeta(1, 1) + dBeta(2, 1) * dX)))
        Next i
    End Sub
End Class
