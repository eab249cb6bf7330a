' Fits a simple logistic regression: it groups the x values into distinct categories, counts 0 and
' 1 outcomes in each, turns each category's proportion into a log-odds value, and fits log-odds on
' x by least squares through the modRegMulti routines. The intercept dBeta(1,1) and slope
' dBeta(2,1) then drive text appended to sDocu (equation, character plot, coefficient tests) and
' two bitmap plots on frmGraph. Module arrays sized by makeReDim carry state between steps, so
' runSimpleLogisticRegression must call them in its fixed order. The drawing routines share g and
' b, which graphReady recreates first.
Imports System.Math
Module modBinaryLogisticReg
    ''' <summary>
    ''' Counts distinct values in row 1 of dDataSorted; the category arrays below use indexes 1 to
    ''' iCat and leave index 0 unset.
    ''' </summary>
    Private iCat As Integer 'number of individual categories
    Private dCatData() As Double 'value of each category
    ''' <summary>
    ''' Column 0 counts outcomes equal to 0 and column 1 counts all other outcomes for each
    ''' category.
    ''' </summary>
    Private i01Su(,) As Integer 'number of 0's and 1's in each category
    Private dCatPro() As Double
    ''' <summary>
    ''' Holds the plain odds first and then, after the second loop in findOdds, the natural log of
    ''' the odds.
    ''' </summary>
    Private dCatOdd() As Double

    ''' <summary>
    ''' Indexed by the position in dDataSorted, so it lines up with the x values that copyDataForReg
    ''' copies from dDataSorted.
    ''' </summary>
    Private dDataPro() As Double        'effective probability of each data point
    Private dDataOdd() As Double

    ''' <summary>
    ''' Set from MSE in testCoefficients before the standard errors are computed.
    ''' </summary>
    Dim dVar As Double

    Private kBlack As New Pen(Color.Black, 1) 'required for scatter plot
    Private kBlue As New Pen(Color.Blue, 1) 'required for plot of residuals
    Private kLightBlue As New Pen(Color.LightBlue, 1) 'required for regression curves
    Private kRed As New Pen(Color.Red, 1) 'required for perpendicular line
    Private dFont As New Font("Courier New", 10) 'font used to draw characters
    Private dColor As New SolidBrush(Color.Black) 'color for drawing characters
    Private dBlack As New SolidBrush(Color.Black)

    ''' <summary>
    ''' Shared by both bitmap plots, which switch FormatFlags to vertical for the y label and then
    ''' reset them.
    ''' </summary>
    Private dFormat As New StringFormat

    Public Sub runSimpleLogisticRegression()
        '
        '   see Probabilistic Model for the effect of smoking and Coronary Heart Disease
        '
        Call howManyCat()
        Call makeReDim()
        Call fillCatData()
        Call fill01Su()
        Call findProb()
        Call findOdds()
        Call findDataProbOdds()

        ' Two coefficients are used, an intercept and one slope; this must be set before
        ' copyDataForReg, which sizes its arrays with it.
        iBetaSu = 2
        Call copyDataForReg()

        Call findMeanOfDataForReg()
        Call makeVarName()
        Call makeTitle()
        Call makeRegPlots()
        Call modRegMulti.setMatrixDimension()
        Call modRegMulti.setMatrixInitialValues()
        Call modRegMulti.findXtX()
        Call modRegMulti.findXtY()
        ' If no inverse exists, only the error line is written, and no equation, tests or graphs
        ' are produced.
        dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)
        If Not isExistInverse Then
            sDocu = sDocu & "ERROR IN FINDING INVERSE MATRIX" & vbNewLine
            Exit Sub
        End If
        'should prepare the dBeta
        Call modRegMulti.findBeta()
        ' Needs dBeta from findBeta, so it cannot move above that call.
        Call makeYp()
        Call writeLogisticRegEq()
        Call drawRegPlotsAndLogistic()
        Call addComments()
        Call modRegMulti.testValidityOfModelWithANOVA()
        Call testCoefficients()
        ' The form is shown before graphReady sizes its picture box and attaches the new bitmap.
        frmGraph.Show()
        Call graphReady()
        Call graphLogisticRegression()
        Call graphLogisticRegressionWithProportion()
    End Sub
    ''' <summary>
    ''' Relies on sorted input: each change between neighbours starts a new category, so 1,1,2,3,3
    ''' gives iCat = 3. With zero or one element iCat is still 1.
    ''' </summary>
    Private Sub howManyCat()
        Dim i As Integer
        Dim iMax As Integer = iElement(1)

        'dDataSorted(1,i) already sorted

        i = 1
        iCat = 1
        For i = 1 To iMax - 1
            If dDataSorted(1, i) <> dDataSorted(1, i + 1) Then
                iCat = iCat + 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Categories and data points are 1-based, so each array gets one more slot than it needs.
    ''' i01Su gets three columns, of which fill01Su uses 0 and 1.
    ''' </summary>
    Private Sub makeReDim()
        ReDim dCatData(iCat)
        ReDim i01Su(iCat, 2)
        ReDim dCatPro(iCat)
        ReDim dCatOdd(iCat)
        ReDim dDataPro(iLess)
        ReDim dDataOdd(iLess)
    End Sub
    ''' <summary>
    ''' Repeats the neighbour comparison from howManyCat, so j ends equal to iCat and each distinct
    ''' sorted value is stored once, in ascending order.
    ''' </summary>
    Private Sub fillCatData()
        Dim i, j As Integer
        Dim iMax As Integer = iElement(1)

        i = 1
        j = 1
        dCatData(1) = dDataSorted(1, 1)
        For i = 2 To iMax
            If dDataSorted(1, i) <> dDataSorted(1, i - 1) Then
                j = j + 1
                dCatData(j) = dDataSorted(1, i)
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Matches each category against the unsorted dData row by exact equality. A y of exactly 0
    ''' counts as a zero, and any other y counts as a one.
    ''' </summary>
    Private Sub fill01Su()
        Dim i, j As Integer
        Dim iMax As Integer = iElement(1)

        For i = 1 To iCat
            i01Su(i, 0) = 0
            i01Su(i, 1) = 0
        Next i

        For i = 1 To iCat
            For j = 1 To iMax
                If dCatData(i) = dData(1, j) Then
                    If dData(2, j) = 0 Then
                        i01Su(i, 0) = i01Su(i, 0) + 1
                    Else
                        i01Su(i, 1) = i01Su(i, 1) + 1
                    End If
                End If
            Next j
        Next i
    End Sub
    ''' <summary>
    ''' For example, 1 zero and 3 ones give 3 / 4 = 0.75.
    ''' </summary>
    Private Sub findProb()
        Dim i As Integer

        For i = 1 To iCat
            dCatPro(i) = i01Su(i, 1) / (i01Su(i, 0) + i01Su(i, 1))
        Next i
    End Sub
    ''' <summary>
    ''' Odds of zero or infinity would break Log, so a category with no ones gets 0.005 and one with
    ''' no zeros gets 200, both finite after the log. Otherwise 3 ones and 1 zero give odds 3,
    ''' stored as Log(3) ≈ 1.099.
    ''' </summary>
    Private Sub findOdds()
        'this sub if accidently i01Su(i,1)=0
        Dim i As Integer

        For i = 1 To iCat
            If i01Su(i, 1) = 0 Then
                dCatOdd(i) = 0.005
            ElseIf i01Su(i, 0) = 0 Then
                dCatOdd(i) = 200
            Else
                dCatOdd(i) = i01Su(i, 1) / i01Su(i, 0)
            End If
        Next i
        For i = 1 To iCat
            dCatOdd(i) = Log(dCatOdd(i))
        Next i
    End Sub
    ''' <summary>
    ''' Each sorted data point takes the proportion and log-odds of its category, found by a linear
    ''' search that stops at the first exact match.
    ''' </summary>
    Private Sub findDataProbOdds()
        Dim i, j As Integer

        For i = 1 To iLess
            For j = 1 To iCat
                If dDataSorted(1, i) = dCatData(j) Then
                    dDataPro(i) = dCatPro(j)
                    dDataOdd(i) = dCatOdd(j)
                    Exit For
                End If
            Next j
        Next i
    End Sub
    ''' <summary>
    ''' Row 1 is the x value and row 2 the log-odds, so the regression treats log-odds as the
    ''' response of a straight-line fit.
    ''' </summary>
    Private Sub copyDataForReg()
        Dim i As Integer

        ReDim dDataForReg(iBetaSu, iLess)
        'x only variable from dData
        ReDim dMeanOfDataForReg(iBetaSu)

        For i = 1 To iLess
            dDataForReg(1, i) = dDataSorted(1, i)
            dDataForReg(2, i) = dDataOdd(i)
        Next i
    End Sub
    ''' <summary>
    ''' Averages each row of dDataForReg over iLess points; index 0 of dSum stays unused.
    ''' </summary>
    Private Sub findMeanOfDataForReg()
        Dim dSum(iBetaSu) As Double
        Dim i, j As Integer

        For i = 1 To iBetaSu
            dSum(i) = 0
            For j = 1 To iLess
                dSum(i) = dSum(i) + dDataForReg(i, j)
            Next j
            dMeanOfDataForReg(i) = dSum(i) / iLess
        Next i

    End Sub
    ''' <summary>
    ''' Slot 0 is the model formula used as the test heading, slot 1 is replaced by "Constant" in
    ''' testCoefficients, and slot 2 is replaced by the x group name in writeLogisticRegEq.
    ''' </summary>
    Private Sub makeVarName()
        ReDim sVariables(iBetaSu)
        sVariables(0) = "Y = 1 / (1 + e ^ -(A + BX))"
        sVariables(1) = ""
        sVariables(2) = "X"
    End Sub
    Private Sub makeTitle()
        sDocu = sDocu & "SIMPLE LOGISTIC REGRESSION" & vbNewLine
        sDocu = sDocu & vbNewLine
    End Sub
    Private Sub makeRegPlots()
        Call drawScatterPlot(1, 2, "X", "Y")
    End Sub
    ''' <summary>
    ''' Fitted log-odds for each point: intercept plus slope times column 2 of dX.
    ''' </summary>
    Private Sub makeYp()
        Dim i As Integer
        For i = 1 To iLess
            dYp(i, 1) = dBeta(1, 1) + dBeta(2, 1) * dX(i, 2)
        Next i
    End Sub
    ''' <summary>
    ''' Prints the sign separately and the slope as an absolute value. With an intercept of 1.2 and
    ''' a slope of -0.5 the log-odds line reads "= 1.2 - 0.5(X)". The exponential forms test with
    ''' &lt;= 0, so a zero slope prints as " - 0".
    ''' </summary>
    Private Sub writeLogisticRegEq()
        Dim s As String = "" 'equations
        ' sGroupName(2) names the response and stands for the probability in every printed form.
        Dim sProbAth As String = sGroupName(2)

        sVariables(2) = sGroupName(1)

        s = s & " SIMPLE LOGISTIC REGRESSION EQUATION:" & vbNewLine & vbNewLine
        s = s & "  LN(" & sProbAth & " / (1 - " & sProbAth & ")) = " & writeDD(dBeta(1, 1))
        If dBeta(2, 1) >= 0 Then
            s = s & " + "
        Else
            s = s & " - "
        End If
        s = s & writeDD(Abs(dBeta(2, 1))) & "(" & sVariables(2) & ")"
        s = s & "   or " & vbNewLine
        s = s & "  LN(" & sProbAth & " / (1 - " & sProbAth & ")) = " & writeDD(dBeta(1, 1))
        If dBeta(2, 1) >= 0 Then
            s = s & " + "
        Else
            s = s & " - "
        End If
        s = s & writeDD(Abs(dBeta(2, 1))) & "(" & sVariables(2) & ")"
        s = s & "   or " & vbNewLine
        s = s & "  " & sProbAth & " = E ^ (" & writeDD(dBeta(1, 1))
        If dBeta(2, 1) <= 0 Then
            s = s & " - "
        Else
            s = s & " + "
        End If
        s = s & writeDD(Abs(dBeta(2, 1))) & "(" & sVariables(2) & ")) / (1 + E ^ ("
        s = s & writeDD(dBeta(1, 1))
        If dBeta(2, 1) <= 0 Then
            s = s & " - "
        Else
            s = s & " + "
        End If
        s = s & writeDD(Abs(dBeta(2, 1))) & "(" & sVariables(2) & ")))   OR " & vbNewLine
        ' This last form is the same logistic function that the plot routines evaluate as 1 / (1 +
        ' e^(-A - BX)).
        s = s & "  " & sProbAth & " = 1 / (1 + E ^ -(" & writeDD(dBeta(1, 1))
        If dBeta(2, 1) <= 0 Then
            s = s & " - "
        Else
            s = s & " + "
        End If
        s = s & writeDD(Abs(dBeta(2, 1))) & "(" & sVariables(2) & ")))" & vbNewLine
        s = s & vbNewLine & vbNewLine
        sDocu = sDocu & s
    End Sub
    ''' <summary>
    ''' Builds a 25-row by 61-column character grid of point counts, a '+' for the observed
    ''' proportion in each column and a '-' for the fitted curve. Any runtime error jumps to L0, and
    ''' the plot is then dropped without adding anything to sDocu.
    ''' </summary>
    Private Sub drawRegPlotsAndLogistic()
        On Error GoTo L0
        Dim stemp As String = ""
        'need to draw new order
        Dim dTP As Double
        Dim dYinc, dXinc, dYLogistic As Double
        Dim dXveryMin, dYveryMin As Double
        Dim i, j, k As Integer
        Dim iX, iY As Integer

        Dim m, n As Integer
        n = 24
        m = 60
        Dim iYandX(n, m) As Integer
        Dim sYandX(n, m) As String
        k = iElement(1)
        ' Only points present in both data rows are binned.
        If (iElement(2) < k) Then k = iElement(2)

        'finding the total proportion of Y 
        'rows from top m to bottom
        'making combination table
        For i = 0 To n
            For j = 0 To m
                iYandX(i, j) = 0
            Next j
        Next i

        'm units on the x-axis
        'n units on y-axis 
        'finding x axis and y axis data valus
        dXinc = (dMax(1) - dMin(1)) / (m)
        ' With dMin(1) = 0 and dMax(1) = 60, dXinc is 1, so x = 30.4 rounds to column 30. CInt
        ' rounds halves to the even integer.
        dYinc = (dMax(2) - dMin(2)) / (n)
        'use of the interval to show xand y  
        For i = 1 To k 'all points on xy graph
            'number of the rows (range 0 to m) for x 
            dXveryMin = dMin(1)
            dYveryMin = dMin(2)
            'finding xy total for each unit interval
            'using possible m(60 units) for x and n(24 units) for y
            dTP = (dData(1, i) - dXveryMin) / dXinc
            iX = CInt(dTP)
            dTP = (dData(2, i) - dYveryMin) / dYinc
            iY = CInt(dTP)
            'catch those ones which are not in the intervals
            If iX > m Or iY > n Then
                iX = m
                iY = n
            End If
            iYandX(iY, iX) = iYandX(iY, iX) + 1
        Next i
        'xy density for each unit interval
        For i = 0 To n
            For j = 0 To m
                If iYandX(i, j) = 0 Then
                    sYandX(i, j) = " "
                Else
                    ' Each cell must stay one character wide, so counts above 9 show as '*'.
                    If (iYandX(i, j) > 9) Then
                        sYandX(i, j) = "*"
                    Else
                        sYandX(i, j) = CStr(iYandX(i, j))
                    End If
                End If
            Next j
        Next i
        'adding percentage points on top of the main matrix array
        Dim dXProp As Double
        For j = 0 To m
            dXProp = 0
            ' Only the top row (y at its maximum) and the bottom row (y at its minimum) are used.
            ' For example, 3 in the top row and 1 in the bottom row give 0.75, and 0.75 × 24 puts
            ' '+' in row 18.
            If iYandX(n, j) > 0 Then
                dXProp = iYandX(n, j) / (iYandX(n, j) + iYandX(0, j))
                k = CInt(dXProp * n)
                sYandX(k, j) = "+"
            End If
        Next j
        'predicted logistic regression curve
        For j = 0 To m '60
            ' Walks the grid columns starting at the smallest category value, dCatData(1), in
            ' dXinc steps, and evaluates the logistic probability there.
            dYLogistic = 1 / (1 + Math.E ^ (-1 * dBeta(1, 1) - dBeta(2, 1) * (dCatData(1) + j * dXinc)))
            'y coordinator (integer) of the logistic regression
            k = CInt((dYLogistic - 0) / dYinc)
            If (k >= 0) And (k <= (n)) Then 'it should be n (24)
                ' The curve only fills blank cells, so counts and '+' marks stay visible where
                ' they overlap it.
                If (sYandX(k, j) = " ") Then
                    sYandX(k, j) = "-"
                End If
            End If
        Next j

        'after plotting
        stemp = stemp & " LOGISTIC REGRESSION CURVE " & vbNewLine & vbNewLine
        stemp = stemp & "     +--------------+--------------+--------------+--------------+ " & vbNewLine
        For j = n To 0 Step -1
            ' Rows 24, 18, 12, 6 and 0 get a '+' border and a y label at dMin(2) + dYinc × j,
            ' matching the '+' ticks in the top border line.
            If Int(j / 6) = j / 6 Then
                stemp = stemp & "    +"
            Else
                stemp = stemp & "    |"
            End If
            For i = 0 To m
                stemp = stemp & sYandX(j, i)
            Next i
            If Int(j / 6) = j / 6 Then
                stemp = stemp & "+ " & writeDouble(iDeci, dMin(2) + (dYinc * 6 * (j / 6))) & vbNewLine
            Else
                stemp = stemp & "|" & vbNewLine
            End If
        Next j
        stemp = stemp & "     +--------------+--------------+--------------+--------------+ " & vbNewLine
        stemp = stemp & "     "
        ' Five x labels, 15 columns apart, match the '+' ticks every 15 characters in the border.
        For j = 0 To 4
            stemp = stemp & writeDoubleLeft(15, iDeci, dMin(1) + (dXinc * 15 * j))
        Next j
        stemp = stemp & vbNewLine & vbNewLine & vbNewLine
        sDocu = sDocu & stemp
        Exit Sub
L0:
    End Sub
    ''' <summary>
    ''' Legend for the symbols used in the character grid above.
    ''' </summary>
    Private Sub addComments()
        sDocu = sDocu & "    The numbers in the box represent the frequency of 0 or 1." & vbNewLine
        sDocu = sDocu & "    The mark * represent the frequency greater than 9." & vbNewLine
        sDocu = sDocu & "    The + represent the proportion of data" & vbNewLine
        sDocu = sDocu & "    The - represent the graph of predicted proportion." & vbNewLine
        sDocu = sDocu & vbNewLine
    End Sub
    ''' <summary>
    ''' Each standard error is the square root of MSE times the diagonal of the inverse of X'X. t is
    ''' the coefficient divided by its SE, and the two-sided p is twice the right tail with iLess -
    ''' 2 degrees of freedom. A coefficient of 2 with SE 0.5 gives t = 4.
    ''' </summary>
    Private Sub testCoefficients()
        Dim stemp As String = ""
        Dim dTP As Double
        Dim i, j As Integer
        Dim dBetaHat() As Double
        Dim dLBetaHat() As Double
        Dim dTbetaHat() As Double
        Dim dPbetaHat() As Double
        Dim bFound As Boolean

        j = iLess - iBetaSu
        ReDim dBetaHat(iBetaSu)
        ReDim dLBetaHat(iBetaSu)
        ReDim dTbetaHat(iBetaSu)
        ReDim dPbetaHat(iBetaSu)
        bFound = False
        dVar = MSE '=dSSE/(iLess-iBetaSu)
        For i = 1 To iBetaSu
            dBetaHat(i) = dBeta(i, 1)
            dLBetaHat(i) = (dVar * dXtXinverse(i, i)) ^ 0.5 'standard error...
            dTbetaHat(i) = dBetaHat(i) / dLBetaHat(i)
            ' The absolute value is passed, so a negative t still yields a right-tail area and the
            ' doubled value is two-sided.
            dPbetaHat(i) = findRightFromT(Abs(dTbetaHat(i)), j) * 2
        Next i

        stemp = stemp & " TEST FOR THE COEFFICIENTS OF " & sVariables(0)
        stemp = stemp & vbNewLine & vbNewLine
        sVariables(1) = "Constant"
        stemp = stemp & "           |          Coef            SE         T   P(>|T|) " & vbNewLine
        stemp = stemp & " ----------+-------------------------------------------------" & vbNewLine
        For i = 1 To iBetaSu
            stemp = stemp & writeStringRight(10, sVariables(i)) & " |"
            stemp = stemp & writeDAR(14, dBetaHat(i))
            stemp = stemp & writeDAR(14, dLBetaHat(i)) 'top numbers standard error
            stemp = stemp & writeDAR(10, dTbetaHat(i))
            If dPbetaHat(i) < 0.0001 Then
                stemp = stemp & writeStringRight(10, "<.0001")
            Else
                stemp = stemp & writeDoubleRight(10, iDeciP, dPbetaHat(i))
            End If
            ' Coefficients whose p exceeds 0.10 get a star, and bFound turns on the footnote
            ' below.
            If dPbetaHat(i) > 0.1 Then
                stemp = stemp & " *"
                bFound = True
            Else
                stemp = stemp & "  "
            End If
            stemp = stemp & vbNewLine
        Next i
        stemp = stemp & vbNewLine
        'most professional programs seems to have alpha = .15
        If bFound = True Then stemp = stemp & "  Alpha to remove = 0.10 (*)" & vbNewLine
        stemp = stemp & vbNewLine

        stemp = stemp & " 95 percent confidence interval for coefficients" & vbNewLine
        ' The interval is coefficient ± t(0.025, iLess - 2) × SE. For example, with a t of 2.0 and
        ' SE 0.5, the half-width is 1.0.
        dTP = findTfromRight(iLess - iBetaSu, 0.025)
        For i = 1 To iBetaSu
            stemp = stemp & writeStringRight(10, sVariables(i)) & ": ("
            stemp = stemp & writeDD(dBetaHat(i) - dTP * dLBetaHat(i)) & ", "
            stemp = stemp & writeDD(dBetaHat(i) + dTP * dLBetaHat(i)) & ")" & vbNewLine
        Next i
        stemp = stemp & vbNewLine & vbNewLine
        sDocu = sDocu & stemp
    End Sub
    ''' <summary>
    ''' Disposes the previous graphics object and bitmap before creating new ones. The picture box
    ''' is set to screen width and 1000 pixels high, enough for both 360-pixel panels, whose tops
    ''' are at 40 and 540.
    ''' </summary>
    Private Sub graphReady()
        frmGraph.PictureBox1.Width = Screen.PrimaryScreen.Bounds.Width
        frmGraph.PictureBox1.Height = 1000
        'make clean picture box array
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(frmGraph.PictureBox1.Width, frmGraph.PictureBox1.Height) 'fresh start
        g = Graphics.FromImage(b) 'make graphic object and set it to the picture.
        frmGraph.PictureBox1.Image = b

        g.Clear(Color.White)
    End Sub
    ''' <summary>
    ''' Draws a 360-pixel square panel whose plot origin is at (n, p). A y pixel is m minus the
    ''' scaled value, so larger y values appear higher.
    ''' </summary>
    Private Sub graphLogisticRegression()
        'scatter plot with logistic regression line with original data
        Dim dX As Double 'the plotting range
        Dim dXinc As Double 'one unit
        Dim dY As Double
        Dim dYinc As Double
        Dim dXpoint As Double 'x value on the curve
        Dim dFX As Double
        Dim m As Integer 'how big overall
        Dim n As Integer 'left margin
        Dim p As Integer 'top margin
        Dim x As Integer
        Dim y As Integer
        Dim q As Integer
        Dim iPx As Integer 'pixel position of x
        Dim iPy As Integer 'pixel position of y
        Dim iU As Integer
        Dim i As Integer

        n = 80
        p = 40
        m = 360 '360 or higher pixels

        x = n - 10
        y = p - 10
        q = m + 20
        g.DrawString("LOGISTIC REGRESSION", dFont, _
                     dColor, x, y - 25, dFormat)
        g.DrawRectangle(kBlack, x, y, q, q)

        'text under x-axis
        g.DrawString(sGroupName(1), dFont, _
                     dColor, n + 200, p + m + 45, dFormat)
        'text to the left of the y-axis gets rotated
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(sGroupName(2), dFont, _
                     dColor, n - 45, p + 20, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl

        dX = dMax(1) - dMin(1)
        dXinc = dX / m 'dMax(x) - dMin(x) / 360
        dY = dMax(2) - dMin(2) 'dMax(y)
        dYinc = dY / m

        ' A zero data range would make the step zero and the divisions below undefined, so the
        ' step falls back to 1/360.
        If dXinc = 0 Then dXinc = 1 / m
        If dYinc = 0 Then dYinc = 1 / m
        For i = 1 To iLess 'plotting all the data
            'scatterplot
            iPx = CInt((dData(1, i) - dMin(1)) / dXinc)
            ' The data point circles are 6 pixels wide and centred by offsetting 3 pixels.
            iPy = CInt(m - (dData(2, i) - dMin(2)) / dYinc)
            g.DrawEllipse(kBlack, n + iPx - 3, p + iPy - 3, 6, 6)
        Next i
        For i = 0 To m
            ' One curve point per pixel column, from dMin(1) across the x range.
            dXpoint = dMin(1) + i * dXinc 'every possible x value
            dFX = 1 / (1 + Math.E ^ (-1 * dBeta(1, 1) - dBeta(2, 1) * dXpoint))
            'plotting loP(p) 
            iPx = CInt((dXpoint - dMin(1)) / dX * m)
            iPy = CInt(m - (dFX - dMin(2)) / dYinc)
            g.FillEllipse(Brushes.Blue, n + iPx - 1, p + iPy - 1, 2, 2)
        Next i

        ' Ticks fall every 90 pixels. The right-hand labels are fixed at 1, 0.75, 0.5, 0.25 and 0
        ' whatever the data's y range, and the bottom labels split the x range into quarters.
        iU = CInt(m / 4) 'just lines
        For i = 0 To 4
            g.DrawLine(kBlack, x - 5, p + i * iU, x + 5, p + i * iU)
            g.DrawLine(kBlack, x + q - 5, p + i * iU, x + q + 5, p + i * iU)
            g.DrawString((0.25 * (4 - i)), dFont, _
                         dColor, x + q + 10, p + i * iU - 7, dFormat)

            g.DrawLine(kBlack, n + i * iU, y - 5, n + i * iU, y + 5)
            g.DrawLine(kBlack, n + i * iU, y + q - 5, n + i * iU, y + q + 5)
            g.DrawString(dMin(1) + dX / 4 * i, dFont, _
                         dColor, n + i * iU - 5, y + q + 10, dFormat)
        Next i
    End Sub
    ''' <summary>
    ''' Repeats the scatter plot and curve 500 pixels lower, then adds red boxes showing the share
    ''' of ones in narrow x bins.
    ''' </summary>
    Private Sub graphLogisticRegressionWithProportion()
        Dim dX As Double 'the plotting range
        Dim dXinc As Double 'one unit
        Dim dY As Double
        Dim dYinc As Double
        Dim dXpoint As Double 'x value on the curve
        Dim dFX As Double
        Dim m As Integer 'how big overall
        Dim n As Integer 'left margin
        Dim p As Integer 'top margin
        Dim x As Integer
        Dim y As Integer
        Dim q As Integer
        Dim iPx As Integer 'pixel position of x
        Dim iPy As Integer 'pixel position of y
        Dim iJ As Integer
        Dim i, j, k As Integer

        n = 80
        p = 540
        m = 360 '360 or higher pixels

        x = n - 10
        y = p - 10
        q = m + 20
        g.DrawString("LOGISTIC REGRESSION WITH PROPORTION", dFont, _
                     dColor, x, y - 25, dFormat)
        g.DrawRectangle(kBlack, x, y, q, q)

        'text under x-axis
        g.DrawString(sGroupName(1), dFont, _
                     dColor, n + 200, p + m + 45, dFormat)
        'text to the left of the y-axis gets rotated
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(sGroupName(2), dFont, _
                     dColor, n - 45, p + 20, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl

        dX = dMax(1) - dMin(1)
        dXinc = dX / m 'dMax(x) - dMin(x) / 360
        dY = dMax(2) - dMin(2) 'dMax(y)
        dYinc = dY / m

        If dXinc = 0 Then dXinc = 1 / m
        If dYinc = 0 Then dYinc = 1 / m
        For i = 1 To iLess 'plotting all the data
            'scatterplot
            iPx = CInt((dData(1, i) - dMin(1)) / dXinc)
            iPy = CInt(m - (dData(2, i) - dMin(2)) / dYinc)
            g.DrawEllipse(kBlack, n + iPx - 3, p + iPy - 3, 6, 6)
        Next i
        'plotting loP(p) 
        For i = 0 To m
            ' Uses the same steps and mapping as the first panel, so both curves line up pixel for
            ' pixel.
            dXpoint = dMin(1) + i * dXinc 'plot xs
            dFX = 1 / (1 + Math.E ^ (-1 * dBeta(1, 1) - dBeta(2, 1) * dXpoint))
            iPx = CInt((dXpoint - dMin(1)) / dX * m) 'x vals for centers
            iPy = CInt(m - (dFX - dMin(2)) / dYinc)
            g.FillEllipse(Brushes.Blue, n + iPx - 1, p + iPy - 1, 2, 2)
        Next i

        iJ = CInt(m / 4) 'just lines
        For i = 0 To 4
            g.DrawLine(kBlack, x - 5, p + i * iJ, x + 5, p + i * iJ)
            g.DrawLine(kBlack, x + q - 5, p + i * iJ, x + q + 5, p + i * iJ)
            g.DrawString((0.25 * (4 - i)), dFont, _
                         dColor, x + q + 10, p + i * iJ - 7, dFormat)

            g.DrawLine(kBlack, n + i * iJ, y - 5, n + i * iJ, y + 5)
            g.DrawLine(kBlack, n + i * iJ, y + q - 5, n + i * iJ, y + q + 5)
            g.DrawString(dMin(1) + dX / 4 * i, dFont, _
                         dColor, n + i * iJ - 5, y + q + 10, dFormat)
        Next i

        Dim iWid, iNiWi As Integer
        Dim iH(,) As Integer
        Dim iHeight() As Integer

        ' Bins are 6 pixels wide, so 360 / 6 gives 60 bins. A point's bin is its rounded fraction
        ' of the x range times 60, giving 0 to 60, and iH is sized so index 60 exists.
        iWid = 6
        iNiWi = CInt(m / iWid)
        ReDim iH(iNiWi, 2)
        For j = 1 To iNiWi
            For k = 0 To 1
                iH(j, k) = 0
            Next
        Next
        For k = 1 To iLess
            iPx = CInt(((dData(1, k) - dMin(1)) / _
                       (dMax(1) - dMin(1))) * iNiWi)
            ' The y value is rounded, so only values rounding to 0 count as zeros.
            iPy = CInt(dData(2, k))
            If iPy = 0 Then
                iH(iPx, 0) = iH(iPx, 0) + 1
            Else
                iH(iPx, 1) = iH(iPx, 1) + 1
            End If
        Next

        ReDim iHeight(iNiWi)
        For j = 0 To iNiWi
            If iH(j, 1) + iH(j, 0) > 0 Then
                ' Box height is the share of ones times 360. For example, 2 ones out of 5 points
                ' put the box 144 pixels above the panel bottom. Empty bins get -1 and are
                ' skipped.
                iHeight(j) = CInt(iH(j, 1) / (iH(j, 1) + iH(j, 0)) * m)
            Else
                iHeight(j) = -1
            End If
            If iHeight(j) > -1 Then g.DrawRectangle(kRed, n - 2 + j * iWid, _
                                  p + m - iHeight(j) - 2, 4, 4)
        Next j

        ' Legend box below the x labels, drawn in the same red as the bin markers.
        g.DrawRectangle(kRed, n, y + q + 65, 4, 4)
        g.DrawString(": Relative Frequency of 1 in intervals", dFont, _
                     dColor, n + 8, y + q + 60, dFormat)
        'displaying tiny boxes 
    End Sub
End Module
