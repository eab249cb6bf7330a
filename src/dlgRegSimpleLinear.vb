' Runs a simple linear regression of the second data column (Y) on the first (X) when OK is
' pressed, and appends every result as fixed-width text to the shared report string sDocu.
' OK_Button_Click first reads the dialog's axis bounds, confidence levels and option flags into
' fields and sets iBetaSu to 2. It then calls a fixed sequence of steps that build the matrices,
' coefficients and fitted values before the tests and intervals that read them. testCoefficients
' copies the two coefficients into dIntercept and dSlope, which the interval, graph and
' fitted-value methods use afterwards, so it must run before them. Each exit from OK_Button_Click
' calls writeTheResults, closes the dialog and focuses the report.
Option Explicit On


Public Class dlgRegSimpleLinear

    ''' <summary>
    ''' Copied from the two checkboxes by readValues and read later in OK_Button_Click to decide
    ''' whether the interval sections are written.
    ''' </summary>
    Dim bFindOne, bFindAll As Boolean
    ''' <summary>
    ''' Confidence levels are percentages kept inside (0, 100). The axis bounds are widened by
    ''' readValues so they always cover the data range.
    ''' </summary>
    Dim dSigOne, dXvalue, dSigAll, dMinX, dMaxX, dMinY, dMaxY As Double


#Region "Initialize"
    ''' <summary>
    ''' dIntercept and dSlope are set only by testCoefficients. findCIofOneYp, findCIofAllYp,
    ''' graphGraph and findYHat read them afterwards.
    ''' </summary>
    Dim dVar, dIntercept, dSlope As Double
    ''' <summary>
    ''' Toggled by CheckBoxGraphic and read only once OK is pressed.
    ''' </summary>
    Private bGraphicMode As Boolean
    Dim kBlack As New Pen(System.Drawing.Color.Black, 1)
    Dim kBlue As New Pen(System.Drawing.Color.Blue, 1)
    Dim kLightBlue As New Pen(System.Drawing.Color.LightBlue, 1)
    Dim kRed As New Pen(System.Drawing.Color.Red, 1)

    ''' <summary>
    ''' Used with dColor and dFormat for the title text that graphGraph draws.
    ''' </summary>
    Dim dFont As New Font("Courier New", 10)
    Dim dColor As New SolidBrush(Color.Black)

    Dim dBlack As New SolidBrush(Color.Black)

    Dim dFormat As New StringFormat
#End Region

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgRegSimpleLinear_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        With Me
            ' The offsets come from frmMain's width and height, not its screen position.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' The defaults are the data's X and Y extremes, so an untouched dialog plots exactly the
        ' data range.
        TextBoxMinX.Text = wDD(dMin(1))
        TextBoxMaxX.Text = wDD(dMax(1))
        TextBoxMinY.Text = wDD(dMin(2))
        TextBoxMaxY.Text = wDD(dMax(2))
        chkFindOne.Checked = False
        chkFindAll.Checked = False
        tboSigLevelOne.Text = 95
        ' The default X for the single prediction is the first observation's X.
        tboXvalue.Text = dData(1, 1)
        tboSigLevelAll.Text = 95
        CheckBoxGraphic.Checked = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = DialogResult.OK

        ' Must run first, because the flags, levels and bounds it fills are read by the later
        ' steps.
        Call readValues()
        ' Two coefficients, intercept and slope. This value sizes the arrays in copyDataForReg,
        ' findMeanOfDataForReg, makeVarName and testCoefficients, and bounds the loop in makeYp.
        iBetaSu = 2

        ' 1. copy data for REGRESSION ( make data set)
        copyDataForReg()

        ' 2. Find mean of copied data
        findMeanOfDataForReg()

        ' 3. Make variable(part of multiple regression function) NAME
        makeVarName()

        ' 4. Show XYX2Y2XY TABLE
        showXYX2Y2XYTable()

        ' 5. Make Title
        makeTitle()

        ' 6. matrix : set dimension
        setMatrixDimension()

        ' 7. matrix : Set initial matrix : X, XT, Y
        setMatrixInitialValues()

        ' 8. matrix : find XtX and show result
        findXtX()

        ' 9. matrix : find XtY and show result
        findXtY()

        ' 10. matrix : find inverse matrix of XtX
        ' "isExistInverse" is true if exist inverse matrix
        dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)

        ' With a singular XtX, for example when every X equals 3, the error is written and the
        ' dialog closes before any coefficient is computed.
        If Not isExistInverse = True Then
            sDocu = sDocu + "ERROR IN FINDING INVERSE MATRIX" & vbCrLf
            writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        ' 11. find Constants
        findBeta()

        ' 12. find expected Y ( values of Y from model Yp=A+BX    H=XA(XtX)-1XtY )
        makeYp()

        ' 13. Write Equation
        writeTitle()

        ' 14. find B0 and B1 : Bo = Ymean - B1*Xmean
        findB0B1()

        ' 15. write Linear Regression Equation : Yp = Xb or Yp = BX
        writeLinearRegEq()

        ' 16. Draw REGRESSION PLOT and LINE 
        drawRegPlotsAndLine()

        ' 17. show X Y Yp in table
        showDataAndYp()

        ' Exits before ANOVA, the coefficient tests, the intervals and the graphics, so the report
        ' for such data ends with the predicted-value table.
        If isPerfectRegression() = True Then
            sDocu = sDocu + "PERFECT REGRESSION!" & vbCrLf
            writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If


        ' 18. F-test : ANOVA
        testValidityOfModelWithANOVA()

        ' 19. t-test for coefficients
        testCoefficients()

        ' 20. show correlation : r r2 R2
        showCorrelationsXY()

        ' 21. Estimate a specific value of the response and find CI for Yp
        If bFindOne = True Then findCIofOneYp()

        ' Both interval sections can be written in the same report. Each uses its own confidence
        ' level.
        If bFindAll = True Then findCIofAllYp()

        ' 22. Show graphic result
        If bGraphicMode = True Then
            ' The graph form is shown before graphReady and the drawing calls that follow it.
            frmGraph.Show()

            graphReady()

            graphCommonWithMinMax(dMinX, dMaxX, dMinY, dMaxY)

            graphGraph()

            ' dYHat is filled here, just before graphResidual runs.
            findYHat()

            graphResidual()
        End If


        ' *.1 write the result : docu
        writeTheResults()


        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readValues()

        Try
            ' numCP is applied before Val parses the text. Any exception falls back to the data
            ' extremes.
            dMinX = Val(numCP(Me.TextBoxMinX.Text))
            dMaxX = Val(numCP(Me.TextBoxMaxX.Text))
            dMinY = Val(numCP(Me.TextBoxMinY.Text))
            dMaxY = Val(numCP(Me.TextBoxMaxY.Text))
        Catch ex As Exception
            dMinX = dMin(1)
            dMaxX = dMax(1)
            dMinY = dMin(2)
            dMaxY = dMax(2)
        End Try

        ' The bounds can only be widened. For example, if the data's minimum X is 3 and the user
        ' typed 5, dMinX becomes 3.
        If dMinX > dMin(1) Then dMinX = dMin(1)
        If dMaxX < dMax(1) Then dMaxX = dMax(1)
        If dMinY > dMin(2) Then dMinY = dMin(2)
        If dMaxY < dMax(2) Then dMaxY = dMax(2)

        If Me.chkFindOne.Checked = True Then
            bFindOne = True
        Else
            bFindOne = False
        End If

        If Me.chkFindAll.Checked = True Then
            bFindAll = True
        Else
            bFindAll = False
        End If


        Try
            dSigOne = Val(numCP(tboSigLevelOne.Text))
            dSigAll = Val(numCP(tboSigLevelAll.Text))
            dXvalue = Val(numCP(tboXvalue.Text))
        Catch
        End Try

        ' A level of 0, 100 or beyond is replaced by 95.
        If IsNumeric(dSigOne) Then
            If dSigOne <= 0 Or dSigOne >= 100 Then dSigOne = 95
        Else
            dSigOne = 95
        End If

        If IsNumeric(dSigAll) Then
            If dSigAll <= 0 Or dSigAll >= 100 Then dSigAll = 95
        Else
            dSigAll = 95
        End If

        If IsNumeric(dXvalue) Then
        Else
            dXvalue = dData(1, 1)
        End If
    End Sub

    Private Sub copyDataForReg()

        ' Index 0 of both dimensions is unused. Row 1 holds X and row 2 holds Y for observations 1
        ' to iLess.
        ReDim dDataForReg(iBetaSu, iLess)
        ReDim dMeanOfDataForReg(iBetaSu)

        For i As Integer = 1 To iLess
            dDataForReg(1, i) = dData(1, i)
            dDataForReg(2, i) = dData(2, i)
        Next i
    End Sub

    Private Sub findMeanOfDataForReg()
        Dim sum() As Double
        ReDim sum(iBetaSu)

        For i As Integer = 1 To iBetaSu
            sum(i) = 0
            For j As Integer = 1 To iLess
                sum(i) = sum(i) + dDataForReg(i, j)
            Next j

            ' With iLess = 0 the sum is 0 and the Double division gives NaN.
            dMeanOfDataForReg(i) = sum(i) / iLess
        Next i
    End Sub

    Private Sub makeVarName()
        ReDim sVariables(iBetaSu)

        ' Slot 0 is the model label. Slot 1 is left blank here and set to "Constant" in
        ' testCoefficients before the coefficient rows are printed.
        sVariables(0) = "Y = A + BX"
        sVariables(1) = ""
        sVariables(2) = "X"
    End Sub

    Private Sub makeTitle()
        sDocu = sDocu + "SIMPLE LINEAR REGRESSION" & vbCrLf & vbCrLf
    End Sub

    Private Sub makeRegPlots()
        drawScatterPlot(1, 2, "x", "y")
    End Sub

    Private Sub makeYp()

        For i As Integer = 1 To iLess
            ' Starts from the intercept dBeta(1,1) and adds dBeta(j,1) times dX(i,j) for j = 2 to
            ' iBetaSu. With iBetaSu = 2 this is b0 + b1 * dX(i,2).
            dYp(i, 1) = dBeta(1, 1)

            For j As Integer = 2 To iBetaSu
                dYp(i, 1) = dYp(i, 1) + dBeta(j, 1) * dX(i, j)
            Next j
        Next i

    End Sub

    Private Sub writeTitle()
        Dim sTitle As String = ""
        sTitle = sTitle + "  Simple Linear Regression Equation" & vbCrLf & vbCrLf
        sDocu = sDocu + sTitle
    End Sub

    Private Sub findB0B1()
        Dim sTitle As String
        Dim sum_square_x, sum_square_y, sum_mult As Double
        ' These locals shadow the class fields, so this method only writes text. The fields are
        ' set in testCoefficients.
        Dim dIntercept, dSlope As Double

        sTitle = ""
        sum_square_x = 0 : sum_square_y = 0 : sum_mult = 0

        ' Uses dData and dMean rather than the copied regression data. Only the Sxx and Sxy sums
        ' feed the printed result.
        For i As Integer = 1 To iLess
            sum_square_x += (dData(1, i) - dMean(1)) ^ 2
            sum_square_y += (dData(2, i) - dMean(2)) ^ 2
            sum_mult = sum_mult + (dData(1, i) - dMean(1)) * (dData(2, i) - dMean(2))
        Next i

        ' Example: X = 1,2,3 and Y = 2,4,6 give means 2 and 4, Sxx = 2 and Sxy = 4, so the slope
        ' is 2 and the intercept is 4 - 2*2 = 0. If all X are equal, Sxx is 0.
        dSlope = sum_mult / sum_square_x
        dIntercept = dMean(2) - dSlope * dMean(1)

        sTitle = sTitle + "    Slope(b1) = Sxy / Sxx" & vbCrLf
        sTitle = sTitle + "              = " & writeDD(sum_mult) & " / " & writeDD(sum_square_x) & " = " & writeDD(dSlope) & vbCrLf & vbCrLf
        sTitle = sTitle + "    Y-intercept(b0) = Ymean - b1 * Xmean" & vbCrLf
        sTitle = sTitle + "                    = " & writeDD(dMean(2)) & " - (" & writeDD(dSlope) & ")(" & writeDD(dMean(1)) & ") = " & writeDD(dIntercept) & vbCrLf & vbCrLf
        sDocu = sDocu + sTitle
    End Sub

    Private Sub writeLinearRegEq()
        Dim Temp As String

        Temp = "    Y = " & writeDD(dBeta(1, 1))
        ' The sign is printed separately and the slope's absolute value follows, so a slope of
        ' -1.5 reads as "- 1.5X".
        If dBeta(2, 1) >= 0 Then
            Temp = Temp & " + "
        Else
            Temp = Temp & " - "
        End If
        Temp = Temp & writeDD(Math.Abs(dBeta(2, 1))) & "X" & vbCrLf & vbCrLf

        Temp = Temp & "      X: " & sGroupName(1) & vbCrLf
        Temp = Temp & "      Y: " & sGroupName(2) & vbCrLf
        Temp = Temp & vbCrLf & vbCrLf

        sDocu = sDocu & Temp
    End Sub

    Private Sub drawRegPlotsAndLine()
        Dim dW, dH, dRangeX, dRangeY As Double
        Dim cRow, cCol, i, Row, yp1, n2, Col, yp, Element As Integer
        Dim sTitle, sTemp As String
        Dim dYp As Double

        ' The character plot has rows 0 to 24 and columns 0 to 60. Column 0 is the left edge at
        ' dMinX, and row 0 is the bottom at dMinY.
        cRow = 24 : cCol = 60
        Dim a(cRow, cCol) As Integer
        Dim s(cRow, cCol) As String

        ' Only the first min(iElement(1), iElement(2)) observations are plotted.
        Element = iElement(1)

        If iElement(2) < Element Then Element = iElement(2)


        For Row = 0 To cRow
            For Col = 0 To cCol
                a(Row, Col) = 0
            Next Col
        Next Row

        ' dH is the X width of one column and dW is the Y height of one row. For example, X from 0
        ' to 60 gives dH = 1.
        dRangeX = dMaxX - dMinX
        dH = dRangeX / cCol

        dRangeY = dMaxY - dMinY
        dW = dRangeY / cRow

        For i = 1 To Element
            yp1 = Int((dData(1, i) - dMinX) / dH)

            ' A zero Y range puts every point in row 0 instead of dividing by zero.
            yp = If(dW <> 0, Int((dData(2, i) - dMinY) / dW), 0)

            ' If either index overflows the grid, the point is moved to the top-right cell.
            If yp1 > cCol Or yp > cRow Then
                yp1 = cCol
                yp = cRow
            End If

            ' Cells count coincident points. Counts 1 to 9 print as the digit, and counts above 9
            ' print as "*".
            a(yp, yp1) = a(yp, yp1) + 1
        Next

        For Row = 0 To cRow
            For Col = 0 To cCol
                If a(Row, Col) = 0 Then
                    s(Row, Col) = " "
                Else
                    If a(Row, Col) > 9 Then
                        s(Row, Col) = "*"
                    Else
                        s(Row, Col) = CStr(a(Row, Col))
                    End If
                End If
            Next Col
        Next Row

        For Col = 0 To cCol
            ' The fitted Y at each column's left-edge X.
            dYp = dBeta(1, 1) + (dMinX + Col * dH) * dBeta(2, 1)
            ' The implicit Double-to-Integer conversion rounds n2 to the nearest row, whereas
            ' point rows are truncated by Int.
            n2 = If(dW <> 0, (dYp - dMinY) / dW, 0)

            If n2 >= 0 And n2 <= cRow Then
                ' A "-" is drawn only in empty cells, so data points stay visible where the line
                ' crosses them.
                If s(n2, Col) = " " Then s(n2, Col) = "-"
            End If
        Next Col

        sTitle = sTitle & "REGRESSION LINE" & vbCrLf & vbCrLf

        sTitle = sTitle & "     +--------------+--------------+--------------+--------------+ " + vbCrLf
        For Row = cRow To 0 Step -1
            ' Every sixth row (0, 6, 12, 18 and 24) gets a "+" tick and a Y label of dMinY + dW *
            ' Row. For example, with dMinY = 0 and dW = 1, row 12 is labelled 12.
            If Int(Row / 6) = Row / 6 Then
                sTitle = sTitle & "    +"
            Else
                sTitle = sTitle & "    |"
            End If

            For Col = 0 To cCol
                sTitle = sTitle & s(Row, Col)
            Next Col

            If Int(Row / 6) = Row / 6 Then
                sTemp = sTemp & "+ " & writeDFL(dMinY + dW * 6 * (Row / 6))
                sTitle = sTitle & sTemp & vbCrLf
                sTemp = ""
            Else
                sTitle = sTitle & "|" & vbCrLf
            End If
        Next Row
        sTitle = sTitle & "     +--------------+--------------+--------------+--------------+ " + vbCrLf
        sTitle = sTitle & "     "

        ' Five X labels, 15 characters apart, sit under the border's "+" marks at columns 0, 15,
        ' 30, 45 and 60.
        For Row = 0 To 4
            sTitle = sTitle & writeDAL(15, (dMinX + dH * 15 * Row))
        Next Row

        sTitle = sTitle & vbCrLf & vbCrLf & vbCrLf
        sDocu = sDocu + sTitle
    End Sub

    Private Sub showDataAndYp()
        Dim sRes As String
        Dim i As Integer

        sRes = ""
        sRes = sRes + "  PREDICTED VALUES" + vbCrLf + vbCrLf
        sRes = sRes + "      Obs" + writeStringRight(12, sGroupName(1)) + writeStringRight(12, sGroupName(2))
        sRes = sRes + "             Yp   " & vbCrLf
        sRes = sRes + "    ------------------------------------------------" & vbCrLf

        ' dX(i,2) and dY(i,1) come from the matrices set up earlier, and dYp(i,1) from makeYp.
        For i = 1 To iLess
            sRes = sRes + "     " + writeIntegerRight(4, i)
            sRes = sRes + writeStringRight(12, dX(i, 2).ToString)
            sRes = sRes + writeStringRight(12, dY(i, 1).ToString)
            sRes = sRes + writeDAR(16, dYp(i, 1)) + vbCrLf
        Next

        sRes = sRes + "    ------------------------------------------------" & vbCrLf

        ' The means are the ones from findMeanOfDataForReg, for X (row 1) and Y (row iBetaSu = 2).
        sRes = sRes + "     Mean" + writeDAR(12, dMeanOfDataForReg(1))
        sRes = sRes + writeDAR(12, dMeanOfDataForReg(iBetaSu))
        sRes = sRes + vbCrLf + vbCrLf

        sDocu = sDocu + sRes
    End Sub

    Private Sub testCoefficients()
        Dim sRes As String
        Dim i, df As Integer
        Dim dXD(), dSE(), dTV(), dPV() As Double
        Dim bSig As Boolean

        sRes = ""
        ' Residual degrees of freedom are n minus the two estimated coefficients.
        df = iLess - iBetaSu

        ReDim dXD(iBetaSu)
        ReDim dSE(iBetaSu)
        ReDim dTV(iBetaSu)
        ReDim dPV(iBetaSu)

        bSig = False
        ' MSE is read here, so the ANOVA step must run earlier in OK_Button_Click.
        dVar = MSE

        For i = 1 To iBetaSu
            ' The t-value is the coefficient divided by its SE, and the p-value doubles the right
            ' tail of |t|. For example, b = 2 with SE = 0.5 gives t = 4.
            dXD(i) = dBeta(i, 1)

            ' SE of Coef(Bi)
            dSE(i) = (dVar * dXtXinverse(i, i)) ^ 0.5

            ' TV : t-value
            dTV(i) = dXD(i) / dSE(i)

            ' PV
            dPV(i) = findRightFromT(Math.Abs(dTV(i)), df) * 2
        Next i

        sRes = sRes + "  TEST FOR THE COEFFICIENTS OF " + sVariables(0)
        sRes = sRes + vbCrLf & vbCrLf

        sVariables(1) = "Constant"
        sRes = sRes + "               |          Coef            SE         T   P(>|T|) " & vbCrLf
        sRes = sRes + "    -----------+-------------------------------------------------" & vbCrLf

        For i = 1 To iBetaSu
            sRes = sRes + writeStringRight(14, sVariables(i)) + " |"
            sRes = sRes + writeDAR(14, dXD(i))
            sRes = sRes + writeDAR(14, dSE(i))
            sRes = sRes + writeDAR(10, dTV(i))
            sRes = sRes + writeDoubleRight(10, iDeciP, dPV(i))

            ' A star marks a coefficient whose p-value is above 0.05, that is, one not significant
            ' at the 5% level.
            If dPV(i) > 0.05 Then
                sRes = sRes + " *"
                bSig = True
            Else
                sRes = sRes + "  "
            End If

            sRes = sRes + vbCrLf
        Next i

        sRes = sRes + vbCrLf
        If bSig = True Then sRes = sRes + "    *: P > 0.05" & vbCrLf

        sRes = sRes + vbCrLf
        sRes = sRes + vbCrLf
        sRes = sRes + "  95 PERCENT CONFIDENCE INTERVAL FOR COEFFICIENTS" + vbCrLf + vbCrLf

        ' The t critical value with a right tail of 0.025 gives the two-sided 95% interval,
        ' coefficient ± t * SE.
        Dim dXDH As Double = findTfromRight(iLess - iBetaSu, 0.025)

        For i = 1 To iBetaSu
            sRes = sRes + writeStringRight(12, sVariables(i)) + ": ("
            sRes = sRes + writeDD(dXD(i) - dXDH * dSE(i)) + ", "
            sRes = sRes + writeDD(dXD(i) + dXDH * dSE(i)) + ")" + vbCrLf
        Next i
        sRes = sRes + vbCrLf & vbCrLf
        sDocu = sDocu + sRes

        ' These fields feed the interval, graph and fitted-value methods that run after this one.
        dIntercept = dXD(1)
        dSlope = dXD(2)
    End Sub

    Private Sub findCIofOneYp()
        Dim dVar, dTH, dYp, dER, dUL, dLL As Double

        ' The tail area is (100 - level) / 200, so 95 gives 0.025 on each side.
        dTH = findTfromRight(iLess - 2, (100 - dSigOne) / 200)

        dYp = dIntercept + dXvalue * dSlope
        dVar = 0
        ' The standard error of the mean response is sqrt(MSE * (1/n + (x - xbar)^2 /
        ' dSumSqDev(1))). For example, with MSE = 4, n = 4 and x = xbar, it is sqrt(4 * 0.25) = 1.
        dVar = dVar + (dXvalue - dMean(1)) ^ 2
        dVar = dVar / dSumSqDev(1)
        dVar = dVar + (1 / iElement(1))
        dVar = dVar * MSE
        dVar = dVar ^ 0.5

        dER = dTH * dVar
        ' dUL holds Yp minus the margin and dLL holds Yp plus it, so the printed pair is (lower,
        ' upper).
        dUL = dYp - dER
        dLL = dYp + dER

        sDocu = sDocu & dSigOne & "% CONFIDENCE INTERVAL FOR Yp WHEN X = " & _
                writeDouble(iDeci, dXvalue) & vbCrLf
        sDocu = sDocu + vbCrLf

        sDocu = sDocu + "    " & writeDD(dYp) & " +- " & writeDD(dER)
        sDocu = sDocu + "  (" & writeDD(dUL) & " " & writeDD(dLL) & ")" & vbCrLf
        sDocu = sDocu + vbCrLf
        sDocu = sDocu + vbCrLf
    End Sub

    Private Sub findCIofAllYp()
        Dim dXp(,) As Double
        Dim dVar, dTH As Double
        Dim i, cRow As Integer

        cRow = 0
        dVar = 0
        dTH = findTfromRight(iLess - 2, (100 - dSigAll) / 200)

        ' CInt rounds the X extremes. For example, a minimum of 1.4 and a maximum of 5.6 give the
        ' integer X values 1 to 6, which is 6 rows.
        cRow = CInt(dMax(1)) - CInt(dMin(1)) + 1
        ReDim dXp(cRow, 5)

        dXp(1, 1) = CInt(dMin(1))

        For i = 2 To cRow
            dXp(i, 1) = dXp(i - 1, 1) + 1
        Next i

        ' Columns hold X, Yp, the margin, Yp minus the margin and Yp plus the margin, in that
        ' order, matching the (Lower Limit, Upper Limit) header.
        For i = 1 To cRow
            'Yp 
            dXp(i, 2) = dIntercept + dXp(i, 1) * dSlope

            'VAR
            dVar = 0
            ' Uses the same standard-error formula as findCIofOneYp, evaluated at each integer X.
            dVar = dVar + (dXp(i, 1) - dMean(1)) ^ 2
            dVar = dVar / dSumSqDev(1)
            dVar = dVar + (1 / iElement(1))
            dVar = dVar * MSE
            dVar = dVar ^ 0.5

            'ERR
            dXp(i, 3) = dTH * dVar

            'UL
            dXp(i, 4) = dXp(i, 2) - dXp(i, 3)

            'LL
            dXp(i, 5) = dXp(i, 2) + dXp(i, 3)
        Next i

        sDocu = sDocu & dSigAll & "% CONFIDENCE INTERVAL FOR Yp" + vbCrLf
        sDocu = sDocu + vbCrLf

        sDocu = sDocu & "     X     " & dSigAll & "% CI for Yp (Lower Limit, Upper Limit)" & vbCrLf
        sDocu = sDocu + vbCrLf

        For i = 1 To cRow
            sDocu = sDocu + writeDoubleRight(6, 0, dXp(i, 1)) + "    "
            sDocu = sDocu + writeDD(dXp(i, 2))
            sDocu = sDocu + " +- " + writeDD(dXp(i, 3))
            sDocu = sDocu + " (" + writeDD(dXp(i, 4)) + " "
            sDocu = sDocu + writeDD(dXp(i, 5)) + ")"
            sDocu = sDocu + vbCrLf
        Next

        sDocu = sDocu + vbCrLf
        sDocu = sDocu + vbCrLf
    End Sub

    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        ' Only the flag changes here. Nothing is drawn until OK is pressed.
        If CheckBoxGraphic.Checked = True Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If
    End Sub

    Private Sub graphGraph()
        ' x,y
        ' Line : yp= a + b * x

        g.DrawString("SIMPLE LINEAR REGRESSION", dFont, dColor, 40, 10, dFormat)

        Dim dbX, dbY, dW, dH, Ip As Double
        Dim ix, iy, xyRange, xStart, yStart As Integer
        Dim nx, ny, yRange As Integer

        ' The plot area is 360 by 360 pixels with its top-left corner at (80, 50). It is called
        ' after graphReady and graphCommonWithMinMax.
        xStart = 80 : yStart = 50
        xyRange = 360 : yRange = 360
        dW = dMaxX - dMinX
        dH = dMaxY - dMinY
        ' In this method dW is the X range and dH is the Y range, the opposite of
        ' drawRegPlotsAndLine. Ip splits the X range into 360 steps, so 361 samples are drawn.
        Ip = dW / 360

        For ix = 0 To xyRange
            dbX = dMinX + ix * Ip
            dbY = dIntercept + dSlope * dbX

            ' For example, with X from 0 to 10, step 180 gives x = 5 and nx = 180, which becomes
            ' pixel column 260.
            nx = ((dbX - dMinX) / dW) * xyRange
            ny = ((dbY - dMinY) / dH) * yRange

            ' Samples whose fitted Y falls outside the Y bounds are skipped, which clips the line
            ' to the plot area.
            If nx >= 0 And nx <= 360 Then
                If ny >= 0 And ny <= yRange Then
                    nx = nx + xStart
                    ' Screen Y grows downward, so the pixel row is flipped so that larger Y values
                    ' appear higher.
                    ny = yRange - ny + yStart
                    g.FillEllipse(Brushes.Blue, nx, ny, 2, 2)
                End If
            End If
        Next ix
    End Sub

    Private Sub findYHat()
        ' Find YHat
        ' 1. Find YHat
        Dim i As Integer

        ' Index 0 is unused, and observations fill indexes 1 to iLess.
        ReDim dYHat(iLess)

        For i = 1 To iLess
            ' The fitted value uses the coefficients stored by testCoefficients and the X values
            ' in dData.
            dYHat(i) = dIntercept + dSlope * dData(1, i)
        Next
    End Sub

End Class
