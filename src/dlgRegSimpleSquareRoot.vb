''' <summary>
''' Fits the model (Y - m)^2 = A + B·X to the two-column data held in shared module state and
''' appends a text report to sDocu, where m is an offset kept below the smallest Y. The OK handler
''' fixes iBetaSu at 2 and runs a fixed pipeline: read the bounds, build the transformed data, solve
''' the normal equations through the inverse of X'X, then write the equation, a character plot, the
''' predicted values and the coefficient tests. It stops early if the inverse fails or the fit is
''' perfect. The optional graph runs after the coefficient tests, because it reads dIntercept and
''' dSlope, which are set only at the end of testCoefficients.
''' </summary>
Public Class dlgRegSimpleSquareRoot
    Private dVar, dLower, dMinX, dMaxX, dMinY, dMaxY As Double
    Private dIntercept, dSlope As Double
    Private bGraphicMode As Boolean
    Private kBlack As New Pen(Color.Black, 1)
    Private kBlue As New Pen(Color.Blue, 1)
    Private kLightBlue As New Pen(Color.LightBlue, 1)
    Private kRed As New Pen(Color.Red, 1)
    Private dFont As New Font("Courier New", 10)
    Private dColor As New SolidBrush(Color.Black)
    Private dBlack As New SolidBrush(Color.Black)
    Private dFormat As New StringFormat
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub dlgRegSquareRoot_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'FIND PRESENT MAX AND PRESENT MIN
        Dim dSpace As Double = (dMax(2) - dMin(2)) * 0.05

        With Me
            ' Centres the dialog over the main form; the integer properties take the rounded
            ' halves of the size differences.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' The bound boxes start at the data's own extremes; readValues later widens anything typed
        ' here back out to cover every point.
        TextBoxMinX.Text = wDD(dMin(1))
        TextBoxMaxX.Text = wDD(dMax(1))
        TextBoxMinY.Text = wDD(dMin(2))
        TextBoxMaxY.Text = wDD(dMax(2))

        findRegEq()


        ' An offset of 0 is the default; copyDataForReg replaces it whenever it is not below the
        ' smallest Y.
        dLower = 0
        TextBoxLower.Text = wDD(dLower)

        CheckBoxGraphic.Checked = False


    End Sub


    Private Sub findRegEq()
        Dim A, B, C As Double
        Dim k As Integer

        Dim dX2Sum As Double = 0
        Dim dXSum As Double = 0
        Dim dYSum As Double = 0
        Dim dXYSum As Double = 0
        Dim dX2YSum As Double = 0
        Dim dY2Sum As Double = 0
        Dim dY3Sum As Double = 0

        For k = 1 To iLess
            dX2Sum += dData(1, k) ^ 2
            dY2Sum += dData(2, k) ^ 2

            dXYSum += dData(1, k) * dData(2, k)
            dXSum += dData(1, k)
            dYSum += dData(2, k)
            dX2YSum += dData(1, k) * dData(2, k) ^ 2
            dY3Sum += dData(2, k) ^ 3

        Next k
        Dim dM(3, 3) As Double
        Dim dMI(3, 3) As Double

        dM(1, 1) = dX2Sum
        dM(1, 2) = dXYSum
        dM(1, 3) = dXSum
        dM(2, 1) = dXYSum
        dM(2, 2) = dY2Sum
        dM(2, 3) = dYSum
        dM(3, 1) = dXSum
        dM(3, 2) = dYSum
        dM(3, 3) = iLess
        dMI = returnInverseMatrix(3, dM)

        A = dMI(1, 1) * dX2YSum + dMI(1, 2) * dY3Sum + dMI(1, 3) * dY2Sum
        B = dMI(2, 1) * dX2YSum + dMI(2, 2) * dY3Sum + dMI(2, 3) * dY2Sum
        C = dMI(3, 1) * dX2YSum + dMI(3, 2) * dY3Sum + dMI(3, 3) * dY2Sum

    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK


        ' Two coefficients: the constant and the slope on X.
        iBetaSu = 2
        'get the bounds
        readValues()
        copyDataForReg()
        findMeanOfDataForReg()
        makeVarName()
        makeTitle()

        setMatrixDimension()
        setMatrixInitialValues()

        findXtX()
        findXtY()

        dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)
        ' On a singular X'X the report gets only the error line and no coefficients are computed.
        If isExistInverse = False Then
            'docu -> error in finding inverse matrix
            sDocu = sDocu + "ERROR IN FINDING INVERSE MATRIX" + vbCrLf
            writeTheResults()

            Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        findBeta()
        makeYp()
        writeRationalRegEq()
        drawRegPlotsAndCurve()
        showDataAndYp()

        ' A perfect fit ends the report here, so the ANOVA, the coefficient tests and the graph
        ' are skipped.
        If isPerfectRegression() = True Then
            'docu -> no table, CI for beta are given
            sDocu = sDocu + "PERFECT REGRESSION!" + vbCrLf
            writeTheResults()
            Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If


        testValidityOfModelWithANOVA()
        testCoefficients()
        ' graphGraph and findYHat need dIntercept and dSlope, which testCoefficients has just set.
        If bGraphicMode = True Then
            frmGraph.Show()
            graphReady()
            graphCommonWithMinMax(dMinX, dMaxX, dMinY, dMaxY)
            graphGraph()
            findYHat()
            graphResidual()
        End If

        writeTheResults()

        Close()
        frmDocu.richText.Focus()

    End Sub
    Private Sub readValues()
        Try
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
        ' User bounds can only widen the range, never cut off data: with X data from 3 to 9, a
        ' typed MinX of 5 is reset to 3. This also keeps the plot indices in drawRegPlotsAndCurve
        ' from going negative.
        If dMinX > dMin(1) Then dMinX = dMin(1)
        If dMaxX < dMax(1) Then dMaxX = dMax(1)
        If dMinY > dMin(2) Then dMinY = dMin(2)
        If dMaxY < dMax(2) Then dMaxY = dMax(2)
        If CheckBoxGraphic.Checked = True Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If


    End Sub
    Private Sub copyDataForReg()
        Dim j As Integer
        ReDim dDataForReg(iBetaSu, iLess)
        ReDim dMeanOfDataForReg(iBetaSu)
        ' The offset must lie strictly below every Y so that Y - m stays positive; otherwise it is
        ' set 5% of the Y range under the minimum. With Y from 10 to 30, a typed 12 becomes 10 - 1
        ' = 9, while a typed 0 is kept.
        dLower = Val(numCP(TextBoxLower.Text))
        If dLower >= dMin(2) Then
            dLower = dMin(2) - (dMax(2) - dMin(2)) * 0.05
        End If

        For j = 1 To iLess
            dDataForReg(1, j) = dData(1, j)
            ' The response is transformed to (Y - m)^2, so the linear fit is made on that scale.
            dDataForReg(2, j) = (dData(2, j) - dLower) ^ 2
        Next j

    End Sub
    Private Sub findMeanOfDataForReg()
        Dim j, i As Integer
        Dim dSumof(iBetaSu) As Double

        For j = 1 To iBetaSu
            dSumof(j) = 0
            For i = 1 To iLess
                dSumof(j) += dDataForReg(j, i)
            Next i
            ' The mean of each column of the transformed data.
            dMeanOfDataForReg(j) = dSumof(j) / iLess
        Next j

    End Sub
    Private Sub makeVarName()
        ReDim sVariables(iBetaSu)
        ' Index 0 holds the model label used in the test heading; index 1 is filled with
        ' "Constant" in testCoefficients.
        sVariables(0) = "(Y - m)^2 = A + BX"
        sVariables(1) = ""
        sVariables(2) = "X"
    End Sub
    Private Sub makeTitle()
        sDocu = sDocu + "SIMPLE SQUARE ROOT REGRESSION" + vbCrLf + vbCrLf
    End Sub
    Private Sub makeRegPlots()
        drawScatterPlot(1, 2, "X", "Y")
    End Sub
    Private Sub makeYp()
        Dim j, i As Integer

        ' Predictions stay on the (Y - m)^2 scale: beta1 plus each later coefficient times column
        ' i of dX for that row. showDataAndYp and the plot convert them back to Y.
        For j = 1 To iLess
            dYp(j, 1) = dBeta(1, 1)
            For i = 2 To iBetaSu
                dYp(j, 1) += dBeta(i, 1) * dX(j, i)
            Next i
        Next j
    End Sub
    Private Sub writeRationalRegEq()
        Dim stemp, skip As String
        stemp = ""
        skip = "Y"
        sVariables(2) = "X"


        stemp += "  Simple Square Root Regression Equation" + vbCrLf + vbCrLf
        stemp += "    (" + skip

        ' The offset is written as a sign inside the square: m = -2 prints "(Y + 2) ^ 2", and m =
        ' 0 prints a bare Y.
        If dLower < 0 Then
            stemp += " + " + writeDD(Math.Abs(dLower))
        ElseIf dLower > 0 Then
            stemp += " - " + writeDD(dLower)
        Else

        End If

        stemp += ") ^ 2 = " + writeDD(dBeta(1, 1))
        If dBeta(2, 1) >= 0 Then stemp += " + " Else stemp += " - "
        stemp += writeDD(Math.Abs(dBeta(2, 1))) + sVariables(2)
        stemp += "  or " + vbCrLf
        stemp += "    " + skip + " = "

        ' The second line gives the solved form Y = m + (A + BX)^0.5, leaving out the m term when
        ' it is zero.
        If dLower = 0 Then

        Else
            stemp += writeDD(dLower) + " + "
        End If
        stemp += "(" + writeDD(dBeta(1, 1))
        If dBeta(2, 1) >= 0 Then stemp += " + " Else stemp += " - "
        stemp += writeDD(Math.Abs(dBeta(2, 1))) + sVariables(2) + ") ^ 0.5" + vbCrLf + vbCrLf

        stemp += "      X: " + sGroupName(1) + vbCrLf
        stemp += "      Y: " + sGroupName(2) + vbCrLf

        stemp += vbCrLf + vbCrLf


        sDocu = sDocu + stemp

    End Sub

    Private Sub drawRegPlotsAndCurve()
        Dim stemp As String = ""
        Dim dSpaceOfX, dSpaceOfY, X, Y As Double

        Dim iR, iC, i, k As Integer
        Dim iRows As Integer = 24
        Dim iColumns As Integer = 60
        ' A 25-row by 61-column grid of point counts; row 0 is the bottom line and column 0 is
        ' MinX.
        Dim Count(iRows, iColumns) As Integer

        Dim Diagram(iRows, iColumns) As String


        ' Only as many points are plotted as the shorter of the two columns holds.
        i = iElement(1)

        If iElement(2) < i Then i = iElement(2)

        For iR = 0 To iRows
            For iC = 0 To iColumns
                Count(iR, iC) = 0
            Next iC
        Next iR


        X = dMaxX - dMinX
        dSpaceOfX = X / iColumns

        Dim dSpaceOfYp As Double = dMaxY - dMinY
        dSpaceOfY = dSpaceOfYp / iRows


        For k = 1 To i


            ' Points are placed in cells by truncation. With Y from 0 to 24, each row spans 1
            ' unit, so Y = 12.7 falls in row 12. When the Y range is zero, every point goes to row
            ' 0.
            iC = Int((dData(1, k) - dMinX) / dSpaceOfX)
            iR = If(dSpaceOfY > 0, Int((dData(2, k) - dMinY) / dSpaceOfY), 0)

            ' A point past either edge, such as one sitting exactly on MaxX, is moved to the
            ' top-right corner cell.
            If iC > iColumns Or iR > iRows Then
                iC = iColumns
                iR = iRows
            End If

            Count(iR, iC) += 1

        Next k

        For iR = 0 To iRows
            For iC = 0 To iColumns
                ' A cell shows its count as a single digit, or "*" for more than nine points.
                If Count(iR, iC) = 0 Then
                    Diagram(iR, iC) = " "
                ElseIf Count(iR, iC) > 9 Then
                    Diagram(iR, iC) = "*"
                Else
                    Diagram(iR, iC) = Count(iR, iC)
                End If
            Next iC
        Next iR

        Dim Yp As Double

        For iC = 0 To iColumns
            ' The fitted curve is evaluated at each column's left edge and taken back to the Y
            ' scale. A negative fitted square gives m minus the root of its size, so the curve
            ' continues below m instead of failing.
            Yp = dBeta(1, 1) + (dMinX + iC * dSpaceOfX) * dBeta(2, 1)
            If Yp > 0 Then
                Y = dLower + Yp ^ 0.5

            Else
                Y = dLower - Math.Abs(Yp) ^ 0.5
            End If
            iR = If(dSpaceOfY > 0, CInt((Y - dMinY) / dSpaceOfY), 0)
            If iR >= 0 And iR <= iRows Then
                ' The curve is drawn only in blank cells, so data counts are never hidden.
                If Diagram(iR, iC) = " " Then Diagram(iR, iC) = "-"

            End If

        Next iC

        stemp += "REGRESSION CURVE " + vbCrLf + vbCrLf

        stemp += "     +--------------+--------------+--------------+--------------+ " + vbCrLf
        For iR = iRows To 0 Step -1
            ' Every sixth row is a tick row; its label is the Y value at that row, so rows 0, 6,
            ' 12, 18 and 24 are labelled.
            If Int(iR / 6) = iR / 6 Then stemp += "    +" Else stemp += "    |"
            For iC = 0 To iColumns
                stemp += Diagram(iR, iC)
            Next iC
            If Int(iR / 6) = iR / 6 Then
                stemp += "+ " + writeDFL(dMinY + dSpaceOfY * 6 * (iR / 6)) + vbCrLf

            Else
                stemp += "|" + vbCrLf
            End If
        Next iR

        stemp += "     +--------------+--------------+--------------+--------------+ " + vbCrLf
        stemp += "     "
        ' Five X labels, one every 15 columns, at columns 0, 15, 30, 45 and 60, each 15 characters
        ' wide to match the border's tick spacing.
        For iC = 0 To 4
            stemp += writeDAL(15, dMinX + dSpaceOfX * 15 * iC)
        Next iC
        stemp += vbCrLf + vbCrLf + vbCrLf

        sDocu = sDocu + stemp

    End Sub
    Private Sub showDataAndYp()
        Dim k As Integer
        Dim stemp As String = ""

        stemp += "  PREDICTED VALUES" + vbCrLf + vbCrLf
        stemp += "      Obs" + writeStringRight(12, sGroupName(1)) + writeStringRight(12, sGroupName(2))
        stemp += "             Yp   " + vbCrLf
        stemp += "    ------------------------------------------------" + vbCrLf
        Dim dX As Double

        For k = 1 To iLess
            stemp += "     " + writeIntegerRight(4, k)

            stemp += writeStringRight(12, dData(1, k).ToString)
            stemp += writeStringRight(12, dData(2, k).ToString)

            dX = dYp(k, 1)
            ' Each prediction is turned back to the Y scale as m + sqrt(Yp). For example, Yp = 9
            ' with m = 2 gives 5, and a negative Yp gives m minus the root of its size.
            If dX > 0 Then
                dX = dX ^ 0.5
            Else
                dX = -1 * Math.Abs(dX) ^ 0.5
            End If
            stemp += writeDAR(16, dLower + dX) + vbCrLf

        Next k
        stemp += "    ------------------------------------------------" + vbCrLf
        stemp += "     Mean"
        stemp += writeDAR(12, dMean(1))
        stemp += writeDAR(12, dMean(2))
        stemp += vbCrLf + vbCrLf

        sDocu = sDocu + stemp

    End Sub
    Private Sub testCoefficients()
        Dim dConfidence As Double
        Dim dGroup(), dSe(), dt(), dp() As Double
        Dim iDegree, j As Integer
        Dim stemp As String = ""
        ' The residual degrees of freedom are n - 2.
        iDegree = iLess - iBetaSu
        ReDim dGroup(iBetaSu), dSe(iBetaSu), dt(iBetaSu), dp(iBetaSu)
        Dim bIsSig As Boolean = False

        dVar = MSE

        For j = 1 To iBetaSu
            dGroup(j) = dBeta(j, 1)
            ' The standard error is sqrt(MSE · [(X'X)^-1]jj), t = coefficient / SE, and p is twice
            ' the right tail of |t|. For example, a coefficient of 4 with SE 2 gives t = 2.
            dSe(j) = (dVar * dXtXinverse(j, j)) ^ 0.5
            dt(j) = dGroup(j) / dSe(j)
            dp(j) = findRightFromT(Math.Abs(dt(j)), iDegree) * 2
        Next j

        stemp += "  TEST FOR THE COEFFICIENTS OF " + sVariables(0)
        stemp += vbCrLf + vbCrLf

        sVariables(1) = "Constant"

        stemp += "              |          Coef            SE         T   P(>|T|) " + vbCrLf
        stemp += "    ----------+-------------------------------------------------" + vbCrLf

        For j = 1 To iBetaSu
            stemp += writeStringRight(13, sVariables(j)) + " |"
            stemp += writeDAR(14, dGroup(j))
            stemp += writeDAR(14, dSe(j))
            stemp += writeDAR(10, dt(j))
            stemp += writeDoubleRight(10, iDeciP, dp(j))
            ' Rows whose two-sided p is above 0.05 are marked with "*", and the footnote is added
            ' only if some row was marked.
            If dp(j) > 0.05 Then
                stemp += " *"
                bIsSig = True
            Else
                stemp += "  "
            End If

            stemp += vbCrLf
        Next j

        stemp += vbCrLf
        If bIsSig = True Then stemp += "    Alpha = 0.05 (*)" + vbCrLf
        stemp += vbCrLf
        stemp += vbCrLf

        stemp += "  95 PERCENT CONFIDENCE INTERVAL FOR COEFFICIENTS" + vbCrLf + vbCrLf

        ' The interval is coefficient ± t(0.025, n - 2) · SE.
        dConfidence = findTfromRight(iLess - iBetaSu, 0.025)

        For j = 1 To iBetaSu
            stemp += writeStringRight(12, sVariables(j)) + ": ("
            stemp += writeDD(dGroup(j) - dConfidence * dSe(j)) + ", "
            stemp += writeDD(dGroup(j) + dConfidence * dSe(j)) + ")" + vbCrLf
        Next j

        stemp += vbCrLf + vbCrLf
        sDocu = sDocu + stemp


        ' These two values are read later by graphGraph and findYHat.
        dIntercept = dGroup(1)
        dSlope = dGroup(2)

    End Sub
    Private Sub find95CIofSingleYp()
        Dim XError, CriticalValue As Double
        Dim Table(,) As Object
        Dim Xp As Integer = 0
        Dim i As Integer

        CriticalValue = findTfromRight(iLess - 2, 0.025)


        ' One row per integer X from CInt(min) to CInt(max). X data from 2.4 to 7.6 rounds to 2
        ' and 8, which gives 7 rows for X = 2 through 8.
        Xp = CInt(dMax(1)) - CInt(dMin(1)) + 1

        ReDim Table(Xp, 5)

        Table(1, 1) = CInt(dMin(1))
        For i = 2 To Xp
            Table(i, 1) = Table(i - 1, 1) + 1
        Next i

        XError = 0

        For i = 1 To Xp
            Table(i, 2) = dIntercept + Table(i, 1) * dSlope

            XError += (Table(i, 1) - dMean(1)) ^ 2

            XError = XError / dSumSqDev(1)


            XError = XError + 1 / iElement(1)

            XError = XError * MSE

            XError = XError ^ 0.5


            'find interval
            Table(i, 3) = CriticalValue * XError

            Table(i, 4) = Table(i, 2) - Table(i, 3)

            Table(i, 5) = Table(i, 2) + Table(i, 3)


        Next i


        sDocu += " 95% CONFIDENCE INTERVAL FOR Yp" + vbCrLf
        sDocu += vbCrLf
        sDocu += "     X        Yp         (Lower limit, Upper limit)" + vbCrLf
        sDocu += vbCrLf

        For i = 1 To Xp
            sDocu += writeDoubleRight(6, 0, Table(i, 1))
            sDocu += writeDAR(12, dLower + 1 / Table(i, 2))
            sDocu += "       ("
            sDocu += writeDouble(iDeci, dLower + 1 / Table(i, 5)) + ", "
            sDocu += writeDouble(iDeci, dLower + 1 / Table(i, 4)) + ")"
            sDocu += vbCrLf
        Next i

    End Sub
    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        If CheckBoxGraphic.Checked = True Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If

    End Sub
    Private Sub graphGraph()
        g.DrawString("SIMPLE SQUARE ROOT REGRESSION", dFont, dColor, 40, 10, dFormat)
        Dim Yp As Double
        Dim dSpaceX, dStepX, X, dSpaceY, Y As Double
        Dim iScreenX, iScreenY, iRM As Integer
        Dim iLeft As Integer = 80
        Dim iLow As Integer = 50
        Dim iTop As Integer = 360
        Dim iRight As Integer = 360
        dSpaceX = dMaxX - dMinX
        dSpaceY = dMaxY - dMinY


        ' The curve is sampled at 361 evenly spaced X values across the bounds, one for each
        ' horizontal pixel of the 360-pixel plot.
        dStepX = dSpaceX / 360

        For iRM = 0 To 360
            X = dMinX + iRM * dStepX

            ' Where A + BX is negative the root is undefined, so the sample is given an off-plot Y
            ' of -100 and the range check below skips it.
            If dIntercept + dSlope * X < 0 Then
                iScreenY = -100
            Else
                Yp = dIntercept + dSlope * X
                Y = dLower + Yp ^ 0.5
                iScreenY = ((Y - dMinY) / dSpaceY) * 360
            End If

            iScreenX = ((X - dMinX) / dSpaceX) * 360

            If iScreenX >= 0 And iScreenX <= 360 Then
                If iScreenY >= 0 And iScreenY <= 360 Then
                    iScreenX = iScreenX + iLeft     'longitude
                    ' Screen Y grows downward, so the value is flipped within the 360-pixel square
                    ' and moved down by the top margin. A mid-range Y at 180 is drawn at 360 - 180
                    ' + 50 = 230.
                    iScreenY = 360 - iScreenY + iLow 'latitude , from bottom to top
                    g.FillEllipse(Brushes.Blue, iScreenX, iScreenY, 2, 2)

                End If
            End If

        Next iRM


    End Sub
    Private Sub findYHat()
        Dim X, Y As Double
        Dim iRow As Integer
        Dim MaxRow As Integer = iLess

        ReDim dYHat(MaxRow)


        For iRow = 1 To MaxRow

            X = dData(1, iRow)

            ' The fitted value is on the squared scale; a negative value is clamped to 0, so that
            ' point's fitted Y is just m.
            Y = dIntercept + dSlope * X

            If Y < 0 Then Y = 0
            dYHat(iRow) = dLower + Y ^ 0.5


        Next iRow

    End Sub

End Class
