''' <summary>
''' Fits the rational model 1/(Y - m) = A + BX by running an ordinary two-parameter regression of
''' 1/(Y - m) on X, where m is a user-chosen lower shift kept below every Y. Load fills the
''' axis-limit boxes from the data range and sets m to zero. The OK handler then reads the limits,
''' transforms the data, builds and inverts X'X, and finds the coefficients. After that it appends
''' to sDocu, in order, the equation in three forms, a text plot, a table of predictions, the ANOVA
''' and the coefficient tests. It can also draw the fitted curve and residuals. Fitted values stay
''' on the transformed scale and are turned back into Y as m + 1/fit.
''' </summary>
Public Class dlgRegSimpleRational

    ''' <summary>
    ''' Holds the mean squared error during testCoefficients for the coefficient standard errors.
    ''' </summary>
    Dim dVar As Double

    ''' <summary>
    ''' The shift m in 1/(Y - m); every back-transformation adds it to the reciprocal of a fitted
    ''' value.
    ''' </summary>
    Dim dLower As Double
    ''' <summary>
    ''' The fitted A and B on the transformed scale, set at the end of testCoefficients and read by
    ''' graphGraph, findYHat and find95CIofSingleYp.
    ''' </summary>
    Dim dIntercept, dSlope As Double
    ''' <summary>
    ''' Axis limits for the text plot and the graph; readValues widens them so they always span the
    ''' data range.
    ''' </summary>
    Dim dMinX, dMaxX, dMinY, dMaxY As Double

    Dim bGraphicMode As Boolean

    Dim kBlack As Pen = New Pen(Color.Black, 1)
    Dim kBlue As Pen = New Pen(Color.Blue, 1)
    Dim kLightBlue As Pen = New Pen(Color.LightBlue, 1)
    Dim kRed As Pen = New Pen(Color.Red, 1)
    ''' <summary>
    ''' Font, brush and format used by graphGraph for the graph title.
    ''' </summary>
    Dim dFont As Font = New Font("Courier New", 10)
    Dim dColor As SolidBrush = New SolidBrush(Color.Black)
    Dim dBlack As SolidBrush = New SolidBrush(Color.Black)
    Dim dFormat As StringFormat = New StringFormat()

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgRegRational_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'To make the dialog in the middle.
        With Me
            ' The position is computed from frmMain's width and height only.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        TextBoxMinX.Text = wDD(dMin(1))
        TextBoxMaxX.Text = wDD(dMax(1))
        TextBoxMinY.Text = wDD(dMin(2))
        TextBoxMaxY.Text = wDD(dMax(2))

        ' Builds and inverts a 3x3 matrix from raw data sums; its coefficients stay local to
        ' findRegEq.
        findRegEq()

        ' Starts with no shift; copyDataForReg moves m below the smallest Y if the entered value
        ' is not already below it.
        dLower = 0
        TextBoxLower.Text = wDD(dLower)

        CheckBoxGraphic.Checked = False

    End Sub
    ''' <summary>
    ''' Uses sums over all iLess rows of dData and solves a three-coefficient normal-equation system
    ''' by multiplying the inverse by a right-hand vector of sums.
    ''' </summary>
    Private Sub findRegEq()
        Dim i As Integer
        Dim a, b, c As Double
        Dim XtX(3, 3), XtXInverse(3, 3) As Double

        Dim x, x2, xy, y, y2, x2y, xy2 As Double
        x = 0 : x2 = 0 : xy = 0 : y = 0 : y2 = 0 : x2y = 0 : xy2 = 0

        ' As written, x collects the sum of squared X, x2 the sum of squared Y, y the sum of X and
        ' y2 the sum of Y.
        For i = 1 To iLess
            x += dData(1, i) ^ 2
            x2 += dData(2, i) ^ 2
            xy += dData(1, i) * dData(2, i)
            y += dData(1, i)
            y2 += dData(2, i)
            x2y += (dData(1, i) ^ 2) * dData(2, i)
            xy2 += dData(1, i) * (dData(2, i) ^ 2)
        Next

        ' Symmetric matrix whose last diagonal entry is the observation count, as the intercept
        ' column of a design matrix gives.
        XtX(1, 1) = x : XtX(1, 2) = xy : XtX(1, 3) = y
        XtX(2, 1) = xy : XtX(2, 2) = x2 : XtX(2, 3) = y2
        XtX(3, 1) = y : XtX(3, 2) = y2 : XtX(3, 3) = iLess

        XtXInverse = returnInverseMatrix(3, XtX)

        ' Each coefficient is one row of the inverse dotted with the vector (x2y, xy2, xy).
        a = XtXInverse(1, 1) * x2y + XtXInverse(1, 2) * xy2 + XtXInverse(1, 3) * xy
        b = XtXInverse(2, 1) * x2y + XtXInverse(2, 2) * xy2 + XtXInverse(2, 3) * xy
        c = XtXInverse(3, 1) * x2y + XtXInverse(3, 2) * xy2 + XtXInverse(3, 3) * xy


    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        ' Two parameters, constant and X; copyDataForReg and the matrix steps size their arrays
        ' from this value, so it is set first.
        iBetaSu = 2

        'required tasks
        readValues()
        ' Transforms the response before the means and matrices are built from dDataForReg.
        copyDataForReg()
        findMeanOfDataForReg()
        makeVarName()
        makeTitle()

        setMatrixDimension()
        setMatrixInitialValues()

        findXtX()
        findXtY()
        ' The 2x2 inverse is reused later by testCoefficients for the standard errors.
        dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)

        ' When inversion fails, only the error line and what is already in sDocu are written, and
        ' the dialog closes.
        If Not isExistInverse Then

            sDocu &= "ERROR IN FINDING INVERSE MATRIX" & vbCrLf
            writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub

        End If

        ' Coefficients on the transformed scale; makeYp and the plots depend on them.
        findBeta()
        makeYp()
        writeRationalRegEq()
        drawRegPlotsAndCurve()
        showDataAndYp()
        ' A perfect fit ends the report before ANOVA, so the coefficient tests and the graph are
        ' skipped.
        If isPerfectRegression() Then
            sDocu &= "PERFECT REGRESSION!" & vbCrLf
            writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If
        ' testCoefficients runs after this and reads MSE.
        testValidityOfModelWithANOVA()
        testCoefficients()

        ' findYHat uses dIntercept and dSlope, which testCoefficients sets, so this block must
        ' follow it.
        If bGraphicMode = True Then
            frmGraph.Show()
            graphReady()
            graphCommonWithMinMax(dMinX, dMaxX, dMinY, dMaxY)
            graphGraph()
            findYHat()
            graphResidual()
        End If
        writeTheResults()

        Me.Close()
        frmDocu.richText.Focus()

    End Sub
    Private Sub readValues()

        Try
            ' numCP runs on each box before Val; if any conversion throws, all four limits fall
            ' back to the data range.
            dMinX = Val(numCP(TextBoxMinX.Text))
            dMaxX = Val(numCP(TextBoxMaxX.Text))
            dMinY = Val(numCP(TextBoxMinY.Text))
            dMaxY = Val(numCP(TextBoxMaxY.Text))
        Catch ex As Exception
            dMinX = dMin(1) : dMaxX = dMax(1)
            dMinY = dMin(2) : dMaxY = dMax(2)
        End Try

        ' Limits may only be widened, never narrowed: a typed minimum X of 5 with data minimum 3
        ' becomes 3.
        If dMinX > dMin(1) Then dMinX = dMin(1)
        If dMaxX < dMax(1) Then dMaxX = dMax(1)
        If dMinY > dMin(2) Then dMinY = dMin(2)
        If dMaxY < dMax(2) Then dMaxY = dMax(2)

        ' Reads the checkbox again in case the flag was not synced by the change event.
        If CheckBoxGraphic.Checked Then bGraphicMode = True Else bGraphicMode = False

    End Sub
    ''' <summary>
    ''' Row 1 of dDataForReg keeps X and row 2 holds the transformed response 1/(Y - m).
    ''' </summary>
    Private Sub copyDataForReg()
        dDataForReg = New Double(iBetaSu, iLess) {}
        dMeanOfDataForReg = New Double(iBetaSu) {}

        dLower = Val(numCP(TextBoxLower.Text))
        ' Keeps Y - m positive for every point: with Y from 10 to 30 and m entered as 12, m
        ' becomes 10 - 20 * 0.05 = 9.
        If dLower >= dMin(2) Then
            dLower = dMin(2) - (dMax(2) - dMin(2)) * 0.05
        End If

        For i = 1 To iLess
            dDataForReg(1, i) = dData(1, i)
            dDataForReg(2, i) = 1 / (dData(2, i) - dLower)
        Next
    End Sub

    ''' <summary>
    ''' Averages each of the iBetaSu rows of dDataForReg over the iLess observations.
    ''' </summary>
    Private Sub findMeanOfDataForReg()
        Dim i, j As Integer
        Dim dSum(iBetaSu) As Double


        For i = 1 To iBetaSu
            dSum(i) = 0
            For j = 1 To iLess
                dSum(i) += dDataForReg(i, j)
            Next

            dMeanOfDataForReg(i) = dSum(i) / iLess
        Next

    End Sub

    ''' <summary>
    ''' Slot 0 is the model label used as the coefficient-test title; slot 1 becomes "Constant" in
    ''' testCoefficients.
    ''' </summary>
    Private Sub makeVarName()
        ReDim sVariables(iBetaSu)
        sVariables(0) = "1/(Y-m) = A + BX"
        sVariables(1) = ""
        sVariables(2) = "X"
    End Sub

    Private Sub makeTitle()
        sDocu &= "SIMPLE RATIONAL REGRESSION" & vbCrLf & vbCrLf
    End Sub

    ''' <summary>
    ''' Draws the scatter of data columns 1 and 2 labelled X and Y.
    ''' </summary>
    Private Sub makeRegPlots()
        drawScatterPlot(1, 2, "X", "Y")
    End Sub
    ''' <summary>
    ''' Evaluates the linear predictor for every observation, giving fitted 1/(Y - m); callers
    ''' recover Y as dLower + 1/dYp.
    ''' </summary>
    Private Sub makeYp()
        Dim i, j As Integer

        For i = 1 To iLess
            dYp(i, 1) = dBeta(1, 1)
            For j = 2 To iBetaSu
                dYp(i, 1) += dBeta(j, 1) * dX(i, j)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Writes the fit three ways: 1/(Y - m) = A + BX, Y = m + 1/(A + BX), and one fraction in X.
    ''' </summary>
    Private Sub writeRationalRegEq()
        Dim sExp As String = ""
        Dim dAS, dPT, dIS As Double

        sVariables(2) = "X"

        sExp &= "  Simple Rational Regression Equation" & vbCrLf & vbCrLf
        sExp &= "    1 / (Y"
        ' Shows m with the sign flipped inside the bracket and omits it when zero.
        If dLower < 0 Then
            sExp &= " + " & writeDD(Math.Abs(dLower))
        ElseIf dLower > 0 Then
            sExp &= " - " & writeDD(dLower)
        End If
        sExp &= ") = " & writeDD(dBeta(1, 1))
        If dBeta(2, 1) >= 0 Then
            sExp &= " + "
        Else
            sExp &= " - "
        End If
        sExp &= writeDD(Math.Abs(dBeta(2, 1))) & sVariables(2)
        sExp &= "  or " & vbCrLf

        sExp &= "    Y = "
        ' In the second form m is left out when zero; otherwise it is printed with its own sign.
        If dLower = 0 Then
        Else
            sExp &= writeDD(dLower) & " + "
        End If
        sExp &= "1 / (" & writeDD(dBeta(1, 1))
        If dBeta(2, 1) >= 0 Then
            sExp &= " + "
        Else
            sExp &= " - "
        End If
        sExp &= writeDD(Math.Abs(dBeta(2, 1))) & sVariables(2) & ")"
        sExp &= "  or " & vbCrLf

        ' Multiplying through by A + BX and dividing by B gives Y = (mX + (mA + 1)/B) / (X + A/B);
        ' for m = 2, A = 1, B = 0.5 that is (2X + 6) / (X + 2), and both forms give 3 at X = 0.
        dAS = dLower : dPT = (dLower * dBeta(1, 1) + 1) / dBeta(2, 1)
        dIS = dBeta(1, 1) / dBeta(2, 1)

        sExp &= "    Y = (" & writeDD(dAS) & "X"
        If dPT >= 0 Then
            sExp &= " + "
        Else
            sExp &= " - "
        End If
        sExp &= writeDD(Math.Abs(dPT)) & ") / (X"

        If dIS >= 0 Then
            sExp &= " + "
        Else
            sExp &= " - "
        End If
        sExp &= writeDD(Math.Abs(dIS)) & ")" & vbCrLf & vbCrLf

        sExp &= "      X: " & sGroupName(1) & vbCrLf
        sExp &= "      Y: " & sGroupName(2) & vbCrLf
        sExp &= vbCrLf
        sExp &= vbCrLf

        sDocu &= sExp

    End Sub
    ''' <summary>
    ''' Draws a 25-row by 61-column character plot: each cell counts the points falling in it, and
    ''' the fitted curve is marked with dashes in empty cells.
    ''' </summary>
    Private Sub drawRegPlotsAndCurve()
        Dim sPlot As String
        Dim dXinterval, dScaleX, dScaleY, dYinterval As Double
        Dim i, j, k, iCol As Integer
        Dim iXlocation, iYlocation As Integer
        Dim iPt As Integer

        sPlot = ""

        k = 24 'row
        iCol = 60 'col
        Dim iDataGroup(k, iCol) As Integer
        Dim sDataGroup(k, iCol) As String

        ' Only the first iPt points are plotted, the smaller of the two column counts.
        iPt = iElement(1)
        If iElement(2) < iPt Then iPt = iElement(2)

        For i = 0 To k
            For j = 0 To iCol
                iDataGroup(i, j) = 0
            Next
        Next

        dXinterval = dMaxX - dMinX
        dScaleX = dXinterval / iCol
        dScaleY = (dMaxY - dMinY) / k

        For i = 1 To iPt
            ' Int truncates, so a point at dMaxX lands in column 60 and one at dMinX in column 0;
            ' a zero Y range puts every point in row 0.
            iXlocation = Int((dData(1, i) - dMinX) / dScaleX)
            iYlocation = If(dScaleY > 0, Int((dData(2, i) - dMinY) / dScaleY), 0)

            ' A point outside either bound is moved to the top-right cell instead of leaving the
            ' array.
            If iXlocation > iCol Or iYlocation > k Then
                iXlocation = iCol : iYlocation = k
            End If

            iDataGroup(iYlocation, iXlocation) += 1
        Next

        ' Counts print as a digit, over nine as "*", and empty cells as a space.
        For i = 0 To k
            For j = 0 To iCol
                If iDataGroup(i, j) = 0 Then
                    sDataGroup(i, j) = " "
                ElseIf iDataGroup(i, j) > 9 Then
                    sDataGroup(i, j) = "*"
                Else
                    sDataGroup(i, j) = CStr(iDataGroup(i, j))
                End If

            Next
        Next

        ' Samples the back-transformed curve at each column's left edge X.
        For i = 0 To iCol
            dYinterval = dLower + 1 / (dBeta(1, 1) _
                                       + (dMinX + (i * dScaleX)) * dBeta(2, 1))

            ' Assigning to an Integer rounds to the nearest row instead of truncating as the data
            ' binning does.
            iYlocation = If(dScaleY > 0, (dYinterval - dMinY) / dScaleY, 0)

            ' Rows outside the grid are skipped, and cells that already show data keep their
            ' count.
            If iYlocation >= 0 And iYlocation <= k Then
                If sDataGroup(iYlocation, i) = " " Then sDataGroup(iYlocation, i) = "-"
            End If
        Next


        sPlot &= "REGRESSION CURVE " & vbCrLf & vbCrLf
        sPlot &= "     +--------------+--------------+" _
               & "--------------+--------------+ " & vbCrLf
        ' Prints top row first; rows 0, 6, 12, 18 and 24 carry "+" ticks and a Y label, which for
        ' row 12 is dMinY + 12 * dScaleY.
        For i = k To 0 Step -1
            If (Int(i / 6)) = (i / 6) Then
                sPlot &= "    +"
            Else
                sPlot &= "    |"
            End If

            For j = 0 To iCol
                sPlot &= sDataGroup(i, j)
            Next

            If (Int(i / 6)) = (i / 6) Then
                sPlot &= "+ " & writeDFL(dMinY + dScaleY * 6 * (i / 6)) & vbCrLf
            Else
                sPlot &= "|" & vbCrLf
            End If

        Next

        sPlot &= "     +--------------+--------------+" _
               & "--------------+--------------+ " & vbCrLf

        sPlot &= "     "
        ' Five X labels 15 columns apart match the border ticks; for X from 0 to 60 they read 0,
        ' 15, 30, 45, 60.
        For i = 0 To 4
            sPlot &= writeDAL(15, dMinX + dScaleX * 15 * i)
        Next

        sPlot &= vbCrLf & vbCrLf & vbCrLf

        sDocu &= sPlot

    End Sub
    ''' <summary>
    ''' Lists each observation with its back-transformed prediction; the mean row gives the means of
    ''' the untransformed X and Y.
    ''' </summary>
    Private Sub showDataAndYp()
        Dim i As Integer
        Dim sPrintData As String = ""

        sPrintData &= "  PREDICTED VALUES" & vbCrLf & vbCrLf
        sPrintData &= "      Obs" & writeStringRight(12, sGroupName(1)) _
                     & writeStringRight(12, sGroupName(2))
        sPrintData &= "             Yp   " & vbCrLf

        sPrintData &= "    ------------------------------------------------" & vbCrLf

        For i = 1 To iLess
            sPrintData &= "     " & writeIntegerRight(4, i)
            sPrintData &= writeStringRight(12, dData(1, i).ToString)
            sPrintData &= writeStringRight(12, dData(2, i).ToString)
            ' dYp holds 1/(Y - m), so the prediction is m plus its reciprocal.
            sPrintData &= writeDAR(16, dLower + 1 / dYp(i, 1)) & vbCrLf
        Next

        sPrintData &= "    ------------------------------------------------" & vbCrLf
        sPrintData &= "     Mean"
        sPrintData &= writeDAR(12, dMean(1))
        sPrintData &= writeDAR(12, dMean(2))

        sPrintData &= vbCrLf & vbCrLf
        sDocu &= sPrintData
    End Sub

    ''' <summary>
    ''' Tests the transformed-scale coefficients with n - 2 degrees of freedom, then writes 95%
    ''' confidence intervals.
    ''' </summary>
    Private Sub testCoefficients()
        'A is dIntercept, B is dSlope.
        Dim i, iDf As Integer

        Dim sTest As String = ""


        iDf = iLess - iBetaSu
        Dim dConstant(iBetaSu) As Double
        Dim dSE(iBetaSu), dT(iBetaSu), dP(iBetaSu) As Double

        Dim bp05 As Boolean = False

        dVar = MSE

        For i = 1 To iBetaSu
            dConstant(i) = dBeta(i, 1)
            ' Standard error is the square root of MSE times the matching diagonal entry of the
            ' inverse X'X.
            dSE(i) = (dVar * dXtXinverse(i, i)) ^ 0.5
            dT(i) = dConstant(i) / dSE(i)
            ' Two-sided p-value from doubling the right tail beyond |T|.
            dP(i) = findRightFromT(Math.Abs(dT(i)), iDf) * 2
        Next

        sTest &= "  TEST FOR THE COEFFICIENTS OF " & sVariables(0)
        sTest &= vbCrLf & vbCrLf

        sVariables(1) = "Constant"
        sTest &= "              |          Coef            SE         T   P(>|T|) " & vbCrLf
        sTest &= "    ----------+-------------------------------------------------" & vbCrLf
        For i = 1 To iBetaSu
            sTest &= "   "
            sTest &= writeStringRight(10, sVariables(i)) & " |"
            sTest &= writeDAR(14, dConstant(i))
            sTest &= writeDAR(14, dSE(i))
            sTest &= writeDAR(10, dT(i))
            sTest &= writeDoubleRight(10, iDeciP, dP(i))

            ' Marks coefficients whose p-value exceeds 0.05; the footnote is added only if at
            ' least one is marked.
            If dP(i) > 0.05 Then
                sTest &= " *"
                bp05 = True
            Else
                sTest &= "  "
            End If

            sTest &= vbCrLf
        Next
        sTest &= vbCrLf
        If bp05 Then sTest &= "    *: P > 0.05" & vbCrLf

        sTest &= vbCrLf
        sTest &= vbCrLf

        sTest &= "  95 PERCENT CONFIDENCE INTERVAL FOR COEFFICIENTS" & vbCrLf & vbCrLf
        Dim dTConst As Double

        ' Critical T for 2.5% in the upper tail, giving the interval coefficient plus or minus
        ' that value times SE.
        dTConst = findTfromRight(iLess - iBetaSu, 0.025)

        For i = 1 To iBetaSu
            sTest &= writeStringRight(12, sVariables(i)) & ": ("
            sTest &= writeDD(dConstant(i) - dTConst * dSE(i)) & ", "
            sTest &= writeDD(dConstant(i) + dTConst * dSE(i)) & ")" & vbCrLf
        Next
        sTest &= vbCrLf & vbCrLf


        sDocu &= sTest

        ' Later curve drawing and fitted values read these copies.
        dIntercept = dConstant(1) : dSlope = dConstant(2) ' a1 = intercept & a2 slope

    End Sub

    ''' <summary>
    ''' Builds a row per integer X from CInt(dMin(1)) to CInt(dMax(1)), so X from 1.4 to 5.6 gives
    ''' rows 1 to 6; columns hold X, fit, half-width, lower and upper on the transformed scale.
    ''' </summary>
    Private Sub find95CIofSingleYp()
        Dim i, iRows As Integer

        Dim dSE, dT As Double
        Dim A(,) As Object

        dT = findTfromRight(iLess - 2, 0.025)

        iRows = CInt(dMax(1)) - CInt(dMin(1)) + 1

        ReDim A(iRows, 5)

        A(1, 1) = CInt(dMin(1))

        For i = 2 To iRows
            A(i, 1) = A(i - 1, 1) + 1
        Next
        dSE = 0

        For i = 1 To iRows
            ' Fitted 1/(Y - m) at this integer X.
            A(i, 2) = dIntercept + A(i, 1) * dSlope

            dSE += (A(i, 1) - dMean(1)) ^ 2
            dSE /= dSumSqDev(1)
            dSE += 1 / iElement(1)
            dSE *= MSE
            dSE = dSE ^ 0.5

            ' The half-width is the critical T times dSE, and the transformed bounds lie that far
            ' either side of the fit.
            A(i, 3) = dT * dSE
            A(i, 4) = A(i, 2) - A(i, 3)
            A(i, 5) = A(i, 2) + A(i, 3)
        Next

        sDocu &= "  95% CONFIDENCE INTERVAL FOR Yp" & vbCrLf
        sDocu &= vbCrLf
        sDocu &= "     X        Yp         (Lower limit, Upper limit)" & vbCrLf
        sDocu &= vbCrLf

        For i = 1 To iRows
            sDocu &= writeDoubleRight(6, 0, A(i, 1))
            ' Back-transforms the fitted value to the Y scale.
            sDocu &= writeDAR(12, dLower + 1 / A(i, 2))
            sDocu &= "       ("
            ' For positive values 1/u falls as u rises, so the lower Y limit comes from the upper
            ' transformed bound, column 5, and the upper Y limit from column 4.
            sDocu &= writeDouble(iDeci, dLower + 1 / A(i, 5)) & ", "
            sDocu &= writeDouble(iDeci, dLower + 1 / A(i, 4)) & ")"
            sDocu &= vbCrLf
        Next

    End Sub

    ''' <summary>
    ''' Keeps bGraphicMode in step with the checkbox.
    ''' </summary>
    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        If CheckBoxGraphic.Checked Then bGraphicMode = True Else bGraphicMode = False
    End Sub

    ''' <summary>
    ''' Plots the fitted curve as 361 dots on a 360-pixel square whose origin sits 80 pixels from
    ''' the left and 50 from the top.
    ''' </summary>
    Private Sub graphGraph()
        g.DrawString("SIMPLE RATIONAL REGRESSION", dFont, dColor, 40, 10, dFormat)
        Dim dXinterval, dYinterval, dScaleX, dXLocation, dYLocation As Double
        Dim iborderLeft, iBorderUp As Integer
        Dim iPlotSize As Integer
        Dim gLeft, gUp As Integer
        '------drawing starts----
        '----frame----
        iborderLeft = 80 : iBorderUp = 50 : iPlotSize = 360

        gUp = 360


        dXinterval = dMaxX - dMinX  'real data
        dYinterval = dMaxY - dMinY


        ' One sample per pixel column, so X steps by a 1/360 share of the range.
        dScaleX = dXinterval / 360

        For i = 0 To 360
            dXLocation = dMinX + (i * dScaleX)
            dYLocation = dLower + 1 / (dIntercept + dSlope * dXLocation)

            ' Maps X and Y to 0..360; samples outside the axis limits are not drawn.
            gLeft = Math.Round((dXLocation - dMinX) / dXinterval * 360)
            gUp = Math.Round((dYLocation - dMinY) / dYinterval * 360)
            If gLeft >= 0 And gLeft <= 360 Then
                If gUp >= 0 And gUp <= 360 Then
                    gLeft += iborderLeft
                    ' Flips Y for screen coordinates: dMinY lands at pixel 410 and dMaxY at 50;
                    ' the dot is 3x3 centred on the point.
                    gUp = 360 - gUp + iBorderUp
                    g.FillEllipse(Brushes.Blue, gLeft - 1, gUp - 1, 3, 3)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Back-transforms the fit for each observation into dYHat, which graphResidual uses next.
    ''' </summary>
    Private Sub findYHat()
        Dim dX As Double
        Dim i, j As Integer

        j = iLess

        ReDim dYHat(j)

        For i = 1 To j
            dX = dData(1, i)
            dYHat(i) = dLower + 1 / (dIntercept + dSlope * dX)
        Next

    End Sub
End Class
