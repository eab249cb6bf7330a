Public Class dlgRegSimpleCubeRoot
    Dim dVar, dMid, dIntercept, dSlope As Double
    Dim dMinX, dMaxX, dMinY, dMaxY As Double
    Dim bGraphicMode As Boolean

    Dim kBlack As New Pen(Color.Black, 1)
    Dim kBlue As New Pen(Color.Blue, 1)
    Dim kLightBlue As New Pen(Color.LightBlue, 1)
    Dim kRed As New Pen(Color.Red, 1)
    Dim dFont As New Font("Courier New", 10)
    Dim dColor As New SolidBrush(Color.Black)
    Dim dBlack As New SolidBrush(Color.Black)
    Dim dFormat As New StringFormat

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgRegSimpleCubeRoot_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' This position uses only frmMain's size, not its location, and overrides the
            ' designer's CenterParent.
            .Top = CInt((frmMain.Height - .Height) / 2)
            .Left = CInt((frmMain.Width - .Width) / 2)
        End With

        Me.TextBoxMinX.Text = wDD(dMin(1))
        Me.TextBoxMaxX.Text = wDD(dMax(1))
        Me.TextBoxMinY.Text = wDD(dMin(2))
        Me.TextBoxMaxY.Text = wDD(dMax(2))

        Me.CheckBoxGraphic.Checked = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        Call readValues()              'To read values from dialog box

        ' This must be set before copyDataForReg and the matrix setup, which all ReDim their
        ' arrays with iBetaSu.
        iBetaSu = 2                   'Number of parameter of my simple linear regression
        Call copyDataForReg()         'To get the data for calculation

        Call findMeanOfDataForReg()
        Call makeVarName()            'Make variable name
        Call makeTitle()              'Make title of regression
        Call setMatrixDimension()     'To get the dimension of matrix
        Call setMatrixInitialValues() 'To set the initial values of matrices

        Call findXtX()        'To get transpose of X times X

        Call findXtY()          'To find transpose of X times Y
        dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)

        'If the regression fails
        If isExistInverse = False Then
            ' The report then holds only the title and this message, because nothing after the
            ' inverse has run.
            sDocu = sDocu + "ERROR IN FINDING INVERSE MATRIX" + vbCrLf
            Call writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        Call findBeta()         'To find the vector of beta
        Call makeYp()                   'To find the predicted Y based on model

        Call writeCubeRootRegEq()
        Call drawRegPlotsAndCurve()
        Call showDataAndYp()            'To show data and Yp

        'Perfect regression
        If isPerfectRegression() = True Then
            ' The equation, text plot and predicted values are already in the report. Only the
            ' ANOVA and coefficient tests are skipped.
            sDocu = sDocu + "PERFECT REGRESSION!" + vbCrLf
            Call writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        'ANOVA table
        Call testValidityOfModelWithANOVA()
        ' testCoefficients reads MSE and sets dIntercept and dSlope, so it stays after the ANOVA
        ' call.
        Call testCoefficients()         'To find CI for coefficients

        'Plot in graphic mode
        If bGraphicMode = True Then
            frmGraph.Show()
            'To prepare the graph
            Call graphReady()
            'To draw  axes
            Call graphCommonWithMinMax(dMinX, dMaxX, dMinY, dMaxY)
            'To write on the screen and plot on the graph
            Call graphGraph()
            ' This fills dYHat on the original Y scale before the residual plot reads it.
            Call findYHat()             ' To find Y hat
            Call graphResidual()        'To plot residual VS Y hat
        End If

        Call writeTheResults()         'To write results on the screen
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readValues()
        Try
            ' Val gives 0 for empty text and stops at the first character it cannot read. The
            ' range check below then replaces 0 only if 0 lies inside the data range.
            dMinX = Val(numCP(Me.TextBoxMinX.Text))
            dMaxX = Val(numCP(Me.TextBoxMaxX.Text))
            dMinY = Val(numCP(Me.TextBoxMinY.Text))
            dMaxY = Val(numCP(Me.TextBoxMaxY.Text))

        Catch ex As Exception
            'This happens when you don't type anything in text boxes
            dMinX = dMin(1)
            dMaxX = dMax(1)
            dMinY = dMin(2)
            dMaxY = dMax(2)
        End Try


        'If the numbers of user input are out of the range of data, correct it!
        If dMinX > dMin(1) Then dMinX = dMin(1)
        ' With the line above, typed limits can only widen the range to cover the data, never cut
        ' it, so every point falls inside the plot.
        If dMaxX < dMax(1) Then dMaxX = dMax(1)
        If dMinY > dMin(2) Then dMinY = dMin(2)
        If dMaxY < dMax(2) Then dMaxY = dMax(2)

        If Me.CheckBoxGraphic.Checked = True Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If
    End Sub

    Private Sub copyDataForReg()
        'To get the data for simple linear regression

        'Find the mid Y
        dMid = (dMax(2) + dMin(2)) / 2

        ReDim dDataForReg(iBetaSu, iLess)
        ReDim dMeanOfDataForReg(iBetaSu)

        For i = 1 To iLess
            dDataForReg(1, i) = dData(1, i)
            ' Y is centred on the midpoint of its data range and cubed, so an ordinary linear fit
            ' of (Y - m)^3 on X gives the cube root model. For Y from 2 to 10, m = 6 and Y = 8
            ' becomes 8, while Y = 3 becomes -27.
            dDataForReg(2, i) = (dData(2, i) - dMid) ^ 3
        Next
    End Sub

    Private Sub findMeanOfDataForReg()
        Dim dSum(iBetaSu) As Double

        For j = 1 To iBetaSu
            dSum(j) = 0
            For i = 1 To iLess
                dSum(j) = dSum(j) + dDataForReg(j, i)
            Next
            ' If iLess is 0, this Double division gives NaN rather than an error.
            dMeanOfDataForReg(j) = dSum(j) / iLess
        Next j
    End Sub

    Private Sub makeVarName()
        ReDim sVariables(iBetaSu)
        sVariables(0) = "(Y - m)^3 = A + BX"
        sVariables(1) = ""
        sVariables(2) = "X"
    End Sub

    Private Sub makeTitle()
        sDocu = sDocu + "SIMPLE CUBE ROOT REGRESSION" + vbCrLf + vbCrLf
    End Sub

    Private Sub makeRegPlots()
        drawScatterPlot(1, 2, "x", "y")
    End Sub

    Private Sub makeYp()
        'This should not have to be called for nonlinear regressions like this.

        For i = 1 To iLess
            ' Yp = A + B*X on the transformed scale, not Y itself.
            dYp(i, 1) = dBeta(1, 1)
            For j = 2 To iBetaSu
                dYp(i, 1) = dYp(i, 1) + dBeta(j, 1) * dX(i, j)
            Next j
        Next i
    End Sub

    Private Sub writeCubeRootRegEq()
        Dim sCubeRootRegEq As String = ""
        Dim sY As String = ""

        sY = "Y"                'Variable name (BUT you won't see this in this subroutine)
        sVariables(2) = "X"

        sCubeRootRegEq = sCubeRootRegEq + "  Simple Cube Root Regression Equation" + vbCrLf + vbCrLf
        sCubeRootRegEq = sCubeRootRegEq + "    " & "(" + sY

        ' For m = 6 this writes "(Y - 6)", for m = -2 "(Y + 2)", and for m = 0 "(Y)".
        If dMid < 0 Then
            sCubeRootRegEq = sCubeRootRegEq + " + " + writeDD(Math.Abs(dMid))
        ElseIf dMid > 0 Then
            sCubeRootRegEq = sCubeRootRegEq + " - " + writeDD(dMid)
        Else
            'Do nothing!
        End If

        sCubeRootRegEq = sCubeRootRegEq + ")^3 = " + writeDD(dBeta(1, 1))

        If dBeta(2, 1) >= 0 Then
            sCubeRootRegEq = sCubeRootRegEq + " + "
        Else
            sCubeRootRegEq = sCubeRootRegEq + " - "
        End If

        sCubeRootRegEq = sCubeRootRegEq + writeDD(Math.Abs(dBeta(2, 1))) + sVariables(2)
        sCubeRootRegEq = sCubeRootRegEq + "  or " + vbCrLf

        ' Now solve for Y

        sCubeRootRegEq = sCubeRootRegEq + "    " + sY + " = " + writeDD(dMid) + " + (" + writeDD(dBeta(1, 1))

        If dBeta(2, 1) >= 0 Then
            sCubeRootRegEq = sCubeRootRegEq + " + "
        Else
            sCubeRootRegEq = sCubeRootRegEq + " - "
        End If

        sCubeRootRegEq = sCubeRootRegEq + writeDD(Math.Abs(dBeta(2, 1))) + sVariables(2) + ") ^ (1/3)" + vbCrLf + vbCrLf

        sCubeRootRegEq = sCubeRootRegEq + "      X: " + sGroupName(1) + vbCrLf
        sCubeRootRegEq = sCubeRootRegEq + "      Y: " + sGroupName(2) + vbCrLf

        sCubeRootRegEq = sCubeRootRegEq + vbCrLf & vbCrLf
        sDocu = sDocu + sCubeRootRegEq
    End Sub

    Private Sub drawRegPlotsAndCurve()
        ' Any runtime error here, such as a zero span in X or Y, leaves the text plot out of the
        ' report without a message.
        On Error GoTo errHandler
        'To show the data points and regression curve in matrix form

        Dim PlotMatrixRegCurve As String, PlotMatrixPts(,) As String, dw As Double
        Dim dSpanX, dIntervalX, dSpanY, dIntervalY As Double
        Dim iC, iRow, iColumn, iR As Integer
        Dim NumOfRow As Integer = 24
        Dim Numofcol As Integer = 60
        Dim FRQMTX(NumOfRow, Numofcol) As Integer

        PlotMatrixRegCurve = ""

        ReDim PlotMatrixPts(NumOfRow, Numofcol)

        ' This uses the shorter of the two columns, so unequal counts never index past the end of
        ' either.
        iC = iElement(1)
        'To find smaller length of array
        If iElement(2) < iC Then iC = iElement(2)

        For iRow = 0 To NumOfRow
            For iColumn = 0 To Numofcol
                FRQMTX(iRow, iColumn) = 0
            Next iColumn
        Next iRow

        '*****  to make 2 dimensional graph ***** 
        dSpanX = dMaxX - dMinX
        dIntervalX = dSpanX / Numofcol
        dSpanY = dMaxY - dMinY
        dIntervalY = dSpanY / NumOfRow

        For iRow = 1 To iC
            ' Cell size is span/60 in X and span/24 in Y. With X from 0 to 60, X = 59.5 falls in
            ' column 59, and X = 60 lands in column 60, which the 0 to 60 bounds still hold.
            iColumn = Int((dData(1, iRow) - dMinX) / dIntervalX)
            iR = Int((dData(2, iRow) - dMinY) / dIntervalY)

            If iColumn > Numofcol Or iR > NumOfRow Then
                iColumn = Numofcol
                iR = NumOfRow
            End If

            FRQMTX(iR, iColumn) = FRQMTX(iR, iColumn) + 1
        Next iRow

        For iRow = 0 To NumOfRow
            For iColumn = 0 To Numofcol
                If FRQMTX(iRow, iColumn) = 0 Then
                    PlotMatrixPts(iRow, iColumn) = " "
                Else
                    If FRQMTX(iRow, iColumn) > 9 Then
                        PlotMatrixPts(iRow, iColumn) = "*"
                    Else
                        ' Counts 1 to 9 print as a digit, and anything above 9 prints as "*".
                        PlotMatrixPts(iRow, iColumn) = FRQMTX(iRow, iColumn)
                    End If
                End If
            Next iColumn
        Next iRow

        ' Column iColumn stands for X = dMinX + iColumn * dIntervalX, the same grid the points
        ' were binned on.
        For iColumn = 0 To Numofcol
            dw = dMid + cubeRoot(dBeta(1, 1) + (dMinX + (iColumn * dIntervalX)) * dBeta(2, 1))
            iRow = Int((dw - dMinY) / dIntervalY)
            If iRow >= 0 And iRow <= NumOfRow Then
                ' The curve only fills empty cells, so point counts are never overwritten.
                If (PlotMatrixPts(iRow, iColumn) = " ") Then
                    PlotMatrixPts(iRow, iColumn) = "-"
                End If
            End If
        Next iColumn

        '*****  Reverse the matrix vertically and write it on the screen ***** 
        PlotMatrixRegCurve = PlotMatrixRegCurve + "REGRESSION CURVE " + vbCrLf + vbCrLf
        PlotMatrixRegCurve = PlotMatrixRegCurve + "     +--------------+--------------+--------------+--------------+ " + vbCrLf
        For iRow = NumOfRow To 0 Step -1
            ' Every 6th row gets a tick and a Y label, which splits the 24 rows into the same 4
            ' parts as the border. With Y from 0 to 24, row 18 is labelled 18.
            If Int(iRow / 6) = iRow / 6 Then
                PlotMatrixRegCurve = PlotMatrixRegCurve + "    +"
            Else
                PlotMatrixRegCurve = PlotMatrixRegCurve + "    |"
            End If
            For iColumn = 0 To Numofcol
                PlotMatrixRegCurve = PlotMatrixRegCurve + PlotMatrixPts(iRow, iColumn)
            Next iColumn
            If Int(iRow / 6) = iRow / 6 Then
                PlotMatrixRegCurve = PlotMatrixRegCurve + "+ " + writeDFL(dMinY + dIntervalY * 6 * (iRow / 6)) + vbCrLf
            Else
                PlotMatrixRegCurve = PlotMatrixRegCurve + "|" + vbCrLf
            End If
        Next iRow
        PlotMatrixRegCurve = PlotMatrixRegCurve + "     +--------------+--------------+--------------+--------------+ " + vbCrLf
        PlotMatrixRegCurve = PlotMatrixRegCurve + "     "
        ' The labels sit at columns 0, 15, 30, 45 and 60. Each is 15 characters wide to line up
        ' with the border segments.
        For iRow = 0 To 4
            PlotMatrixRegCurve = PlotMatrixRegCurve + writeDAL(15, dMinX + dIntervalX * 15 * iRow)
        Next
        PlotMatrixRegCurve = PlotMatrixRegCurve + vbCrLf + vbCrLf + vbCrLf

        sDocu = sDocu + PlotMatrixRegCurve
        Exit Sub

errHandler:
        Exit Sub

    End Sub

    Private Sub showDataAndYp()
        Dim iLine As Integer
        Dim sData As String = ""

        sData = sData + "  PREDICTED VALUES" + vbCrLf + vbCrLf

        '*****     make the variable name      *****
        sData = sData + "      Obs" + writeStringRight(12, sGroupName(1)) + writeStringRight(12, sGroupName(2))
        sData = sData + "             Yp   " + vbCrLf

        sData = sData + "    " + "------------------------------------------------" + vbCrLf
        For iLine = 1 To iLess
            sData = sData + "    " + writeIntegerRight(4, iLine)
            sData = sData + writeStringRight(12, dData(1, iLine).ToString)
            sData = sData + writeStringRight(12, dData(2, iLine).ToString)
            ' Yp is on the (Y - m)^3 scale, so it is taken back to Y here. The Mean row below
            ' shows the raw X and Y means.
            sData = sData + writeDAR(16, dMid + cubeRoot(dYp(iLine, 1))) + vbCrLf
        Next
        sData = sData + "    " + "------------------------------------------------" + vbCrLf
        sData = sData + "     " + "Mean"
        sData = sData + writeDAR(12, dMean(1))
        sData = sData + writeDAR(12, dMean(2))
        sData = sData + vbCrLf + vbCrLf

        sDocu = sDocu + sData
    End Sub

    Private Sub testCoefficients()
        'To test the coefficients and find their 95% CI

        Dim dT_from_Right As Double
        Dim sTestCoef As String = ""
        ' The degrees of freedom are n - 2 for one slope and an intercept.
        Dim dDof As Integer = iLess - iBetaSu                 'Degree of freedom for t_dof
        Dim dCoef(), dSE(), dTvalue(), dPvalue() As Double
        Dim i As Integer
        Dim Psig As Boolean

        ReDim dCoef(iBetaSu), dSE(iBetaSu), dPvalue(iBetaSu), dTvalue(iBetaSu)
        Psig = False

        dVar = MSE

        'Find the standard error of each beta
        For i = 1 To iBetaSu
            dCoef(i) = dBeta(i, 1)
            ' SE = sqrt(MSE * diagonal of (X'X)^-1). For example, MSE 4 and diagonal 0.25 give SE
            ' 1.
            dSE(i) = (dVar * dXtXinverse(i, i)) ^ 0.5
            dTvalue(i) = dCoef(i) / dSE(i)
            ' This is a two-sided p value: the right tail of |T| doubled.
            dPvalue(i) = findRightFromT(Math.Abs(dTvalue(i)), dDof) * 2
        Next

        sTestCoef = sTestCoef & "  TEST FOR THE COEFFICIENTS OF " & sVariables(0)
        sTestCoef = sTestCoef & vbCrLf & vbCrLf

        ' Row 1 is blank in makeVarName and is named here only for the table and the intervals.
        sVariables(1) = "Constant"
        sTestCoef = sTestCoef & "              |          Coef            SE         T   P(>|T|) " & vbCrLf
        sTestCoef = sTestCoef & "    ----------+-------------------------------------------------" & vbCrLf

        For i = 1 To iBetaSu
            sTestCoef = sTestCoef & writeStringRight(14, sVariables(i)) & " |"

            sTestCoef = sTestCoef & writeDAR(14, dCoef(i))
            sTestCoef = sTestCoef & writeDAR(14, dSE(i))
            sTestCoef = sTestCoef & writeDAR(10, dTvalue(i))
            sTestCoef = sTestCoef & writeDoubleRight(10, iDeciP, dPvalue(i))
            ' A star marks a coefficient that is not significant at 0.05.
            If dPvalue(i) > 0.05 Then
                sTestCoef = sTestCoef & " *"
                Psig = True
            Else
                sTestCoef = sTestCoef & "  "
            End If
            sTestCoef = sTestCoef & vbCrLf
        Next

        sTestCoef = sTestCoef & vbCrLf
        If Psig = True Then
            sTestCoef = sTestCoef & "    Alpha = 0.05 (*)" & vbCrLf
        End If
        sTestCoef = sTestCoef & vbCrLf
        sTestCoef = sTestCoef & vbCrLf

        'Calculate CI of coefficients

        sTestCoef = sTestCoef & "  95 PERCENT CONFIDENCE INTERVAL FOR COEFFICIENTS" & vbCrLf & vbCrLf

        ' The upper 0.025 point gives a two-sided 95% interval. For example, n = 12 gives 10
        ' degrees of freedom and t of about 2.228.
        dT_from_Right = findTfromRight(iLess - iBetaSu, 0.025)

        For i = 1 To iBetaSu
            sTestCoef = sTestCoef & writeStringRight(12, sVariables(i)) & ": ("
            sTestCoef = sTestCoef & writeDD(dCoef(i) - dT_from_Right * dSE(i)) & ", "
            sTestCoef = sTestCoef & writeDD(dCoef(i) + dT_from_Right * dSE(i)) & ")" & vbCrLf
        Next

        sTestCoef = sTestCoef & vbCrLf & vbCrLf
        sDocu = sDocu & sTestCoef

        'To get intercept and slope
        dIntercept = dCoef(1)
        dSlope = dCoef(2)

    End Sub

    Private Sub find95CIofSingleYp()
        '95% CI for single Yp; to be applied in data prediction
        'Not to be used in regression curve

        Dim dCI95, dT_from_Right As Double
        Dim iArrayDimension As Integer = 0
        Dim iRow As Integer
        Dim dArrayCI(,) As Object

        dT_from_Right = findTfromRight(iLess - 2, 0.025)

        '*****  To find the array dimension  *****
        iArrayDimension = CInt(dMax(1)) - CInt(dMin(1)) + 1
        ReDim dArrayCI(iArrayDimension, 5)

        dArrayCI(1, 1) = CInt(dMin(1))

        For i = 2 To iArrayDimension
            dArrayCI(i, 1) = dArrayCI(i - 1, 1) + 1
        Next i

        'To find input variable and predicted Y hat
        For i = 1 To iArrayDimension
            dCI95 = 0
            ' This needs dIntercept and dSlope from testCoefficients, and the limits are on the
            ' transformed scale.
            dArrayCI(i, 2) = dIntercept + dArrayCI(i, 1) * dSlope
            dCI95 = dCI95 + ((dArrayCI(i, 1) - dMean(1)) ^ 2)
            dCI95 = dCI95 / dSumSqDev(1)
            dCI95 = dCI95 + (1 / iElement(1))
            dCI95 = dCI95 * MSE
            dCI95 = dCI95 ^ 0.5
            dArrayCI(i, 3) = dT_from_Right * dCI95
            dArrayCI(i, 4) = dArrayCI(i, 2) - dArrayCI(i, 3)
            dArrayCI(i, 5) = dArrayCI(i, 2) + dArrayCI(i, 3)
        Next i

        '*****  to show 95% CI for Yp  *****
        sDocu = sDocu & "  95% CONFIDENCE INTERVAL FOR Yp" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "     X     95% CI for Yp        (Lower Limit, Upper Limit)" & vbCrLf
        sDocu = sDocu & vbCrLf
        For iRow = 1 To iArrayDimension
            sDocu = sDocu & writeDoubleRight(6, 0, dArrayCI(iRow, 1))
            sDocu = sDocu & writeDAR(12, dArrayCI(iRow, 2))
            sDocu = sDocu & " +- "
            sDocu = sDocu & writeDouble(iDeci, dArrayCI(iRow, 3))
            sDocu = sDocu & " ("
            sDocu = sDocu & writeDouble(iDeci, dArrayCI(iRow, 4)) & ", "
            sDocu = sDocu & writeDouble(iDeci, dArrayCI(iRow, 5)) & ")"
            sDocu = sDocu & vbCrLf
        Next iRow
    End Sub

    Private Sub graphGraph()
        g.DrawString("SIMPLE CUBE ROOT REGRESSION", dFont, dColor, 40, 10, dFormat)

        Dim iX, iXrange, iYrange As Integer
        Dim iShiftX As Integer = 80
        Dim iShiftY As Integer = 50
        Dim dYalue, dXalue As Double
        Dim dIntervalX, dIntervalY, dXPoint As Double
        Dim iGPhei, iGWide As Integer

        dXalue = dMaxX - dMinX
        dYalue = dMaxY - dMinY

        iGPhei = 360       ' letfextX.Top
        iGWide = 360      'letfextX.Left + letfextX.Width

        dIntervalX = dXalue / iGWide

        '****   plot the predicted function    ****
        For iX = 0 To iGWide
            dXPoint = dMinX + (iX * dIntervalX)

            ' dIntervalY holds the curve's Y value at dXPoint here.
            dIntervalY = dMid + cubeRoot(dBeta(1, 1) + dBeta(2, 1) * dXPoint)

            ' This maps into a 360 by 360 area, offset 80 right and 50 down.
            iXrange = CInt(((dXPoint - dMinX) / dXalue) * iGWide)
            iYrange = CInt(((dIntervalY - dMinY) / dYalue) * iGPhei)

            If iXrange >= 0 And iXrange <= iGWide Then
                If iYrange >= 0 And iYrange <= iGPhei Then
                    iXrange = iXrange + iShiftX
                    'Note that the coordinate in graphic system is different from 
                    ' the coordinate in function system
                    ' In function system, for y coordinate, the larger number is on the top
                    ' In graphic system, for y coordinate, the larger number is AT THE BOTTOM !!
                    ' So, reversal has to be made in y coordinate.
                    ' In (iShiftY + iGPhei - iYrange), the iShiftY and iGPhei are to transform
                    ' the graphic system, and iYrange is to reverse the coordinate.
                    iYrange = iShiftY + iGPhei - iYrange
                    ' The 3 by 3 dot is centred on the point.
                    g.FillEllipse(Brushes.Blue, iXrange - 1, iYrange - 1, 3, 3)
                End If
            End If
        Next iX


    End Sub

    Private Sub findYHat()
        Dim dXValue As Double
        Dim i As Integer

        ReDim dYHat(iLess)
        For i = 1 To iLess
            dXValue = dData(1, i)
            ' This uses the same back-transform as the curve, so Y hat matches the plotted line.
            dYHat(i) = dMid + cubeRoot(dBeta(1, 1) + dBeta(2, 1) * dXValue)
        Next i
    End Sub


End Class
