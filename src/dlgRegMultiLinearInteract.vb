''' <summary>
''' Fits Y = B0 + B1X1 + B2X2 + B3X1X2, taking X1, X2 and Y from columns 1, 2 and 3 of dData. It
''' appends the report to sDocu and can draw the fitted surface and the data in 3D.
''' </summary>
Public Class dlgRegMultiLinearInteract
    Private dVar As Double
    Private bGraphicRegPlane As Boolean
    Private bGraphicData As Boolean

    Private kBlack As New Pen(Color.Black, 1)
    Private kGray As New Pen(Color.Gray, 1)
    Private kBlue As New Pen(Color.Blue, 1)
    Private kLightBlue As New Pen(Color.LightBlue, 1)
    Private kRed As New Pen(Color.Red, 1)
    Private kOrange As New Pen(Color.Orange, 1)

    Private dFont As New Font("Courier New", 10)
    Private dColor As New SolidBrush(Color.Black)
    Private dFormat As New StringFormat

    Private Sub dlgRegMultiLinearInteract_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'This sub is to make the second dialog is always in the center of the parent
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        CheckBoxGraphic.Checked = False
        checkBoxData.Checked = False
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The steps below share module-level state and run in a fixed order. iBetaSu must be 4
    ''' (intercept, X1, X2, X1X2) before copyDataForReg sizes its arrays. testCoefficients reads
    ''' MSE, so it stays after the ANOVA step.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK


        'give value for bGraphic
        readValues()

        'determine the value of iBetaSu
        iBetaSu = 4

        'copy the dData into dDataForReg
        copyDataForReg()

        'find the mean of the data for regression
        findMeanOfDataForReg()

        'make the name of variables
        makeVarName()

        'make a string of the title
        makeTitle()

        'make a scatter-plot between the dependent and independent variables
        makeRegPlots()

        'form the Matrix of X and Y
        setMatrixDimension()
        setMatrixInitialValues()
        findXtX()
        findXtY()
        dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)
        ' When no inverse is found, the text gathered so far is still written to the report and
        ' the dialog closes before any coefficient is computed.
        If (isExistInverse = False) Then
            sDocu += "ERROR IN FINDING INVERSE MATRIX" + vbCrLf
            writeTheResults()
            Me.Close()
            'give the focus back to richText
            frmDocu.richText.Focus()
            Exit Sub
        End If

        'find the beta
        findBeta()

        'make a string of Yp
        makeYp()

        'write a fitted equation string in string sDocu
        writeMultILinearInteractiveRegEq()

        'make a regression plane
        makeRegressionPlane()

        'show data set and Yp in string sDocu
        showDataAndYp()

        'test the validity of the model with ANOVA table
        testValidityOfModelWithANOVA()

        'test coefficients
        testCoefficients()

        ' graphReady creates the bitmap that g draws on, so it must run before graphData.
        If (bGraphicRegPlane = True) Or (bGraphicData = True) Then
            frmGraph.Show()
            graphReady()
            graphData()
        End If

        'write the string sDocu into frmDocu
        writeTheResults()

        Me.Close()
        'give the focus back to richText
        frmDocu.richText.Focus()

    End Sub

    ''' <summary>
    ''' Both flags are set again from the boxes, so graphData follows the checkboxes as they are
    ''' when OK is pressed.
    ''' </summary>
    Private Sub readValues()
        If CheckBoxGraphic.Checked = True Then
            bGraphicRegPlane = True
        Else
            bGraphicRegPlane = False
        End If
        If checkBoxData.Checked = True Then
            bGraphicData = True
        Else
            bGraphicData = False
        End If
    End Sub

    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        If CheckBoxGraphic.Checked = True Then
            bGraphicRegPlane = True
        Else
            bGraphicRegPlane = False
        End If
    End Sub

    Private Sub graphReady()
        'set the size of frmGraph
        frmGraph.PictureBox1.Width = Screen.PrimaryScreen.Bounds.Width
        ' The height is fixed at 1000 pixels; graphData draws between about y = 60 and y = 600.
        frmGraph.PictureBox1.Height = 1000

        'create the drawing surface and clear it
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(frmGraph.PictureBox1.Width, frmGraph.PictureBox1.Height)
        g = Graphics.FromImage(b)
        ' A new bitmap replaces any earlier image each time.
        frmGraph.PictureBox1.Image = b
        g.Clear(Color.White)

    End Sub

    Private Sub copyDataForReg()
        Dim j As Integer

        ' Rows 1 and 2 hold X1 and X2, row 3 their product and row 4 the response; index 0 is
        ' unused. For X1 = 2 and X2 = 5, row 3 holds 10.
        ReDim dDataForReg(iBetaSu, iLess)
        ReDim dMeanOfDataForReg(iBetaSu)

        For j = 1 To iLess
            dDataForReg(1, j) = dData(1, j)
            dDataForReg(2, j) = dData(2, j)
            dDataForReg(3, j) = dData(1, j) * dData(2, j)
            dDataForReg(4, j) = dData(3, j)
        Next
    End Sub

    Private Sub makeVarName()
        'make a name of variables, including x1..xN and y

        'determine the index of variable names
        ReDim sVariables(iBetaSu)

        sVariables(0) = "Y = B0 + B1X1 + B2X2 + B3X1X2"
        sVariables(1) = ""
        sVariables(2) = "X1"
        sVariables(3) = "X2"
        sVariables(4) = "X1X2"

    End Sub

    Private Sub makeTitle()
        sDocu += "MULTIPLE LINEAR REGRESSION WITH INTERACTION" + vbCrLf + vbCrLf
    End Sub

    Private Sub makeRegPlots()
        Dim i, iIndY, iIndX As Integer

        'determine the index of the dependent variable
        iIndY = 3

        'determine the index of the independent variable
        For i = 1 To iBetaSu - 2
            iIndX = i

            ' Labels for X1 and X2 sit at sVariables index 2 and 3, one above the column index.
            ' The loop stops at iBetaSu - 2, so the product term gets no plot.
            drawScatterPlot(iIndX, iIndY, sVariables(iIndX + 1), "Y")
        Next i

    End Sub

    Private Sub makeYp()
        Dim i, j As Integer

        ' Each prediction starts from the intercept and adds dBeta(j) * dX(i, j) for j = 2 to 4,
        ' so column 1 of dX is skipped. With dBeta = (1, 2, 3, 0.5), X1 = 2 and X2 = 4 the
        ' prediction is 1 + 4 + 12 + 4 = 21.
        For i = 1 To iLess
            dYp(i, 1) = dBeta(1, 1)

            For j = 2 To iBetaSu
                dYp(i, 1) += dBeta(j, 1) * dX(i, j)
            Next j
        Next i
    End Sub

    Private Sub writeMultILinearInteractiveRegEq()
        'to write a multiple linear equation
        'sGroupName(i): a string of name of group
        'dBeta: the result of multiple linear regression

        Dim i As Integer
        Dim s As String = ""

        'modify the name of variables
        sVariables(1) = sGroupName(3)
        sVariables(2) = sGroupName(1)
        sVariables(3) = sGroupName(2)
        sVariables(4) = "(" + sGroupName(1) + ")(" + sGroupName(2) + ")"

        'write the regression equation
        'equation is: Y = Beta(1,1) + Beta(2,1)X(1) + Beta(3,1)X(2) + ... + Beta(n,1)X(n-1)
        'if (i = 1) 
        '   there is no sign (plus or minus) in the beginning because it is the intercept of the linear regression
        'else if (i = n)
        '   there is no parenthesis for the independent variable because it is the last term

        s += "  MULTIPLE LINEAR REGRESSION WITH INTERACTION EQUATION:" + vbCrLf + vbCrLf
        s += "    " + sVariables(1) + " = " + writeDD(dBeta(1, 1))
        For i = 2 To iBetaSu
            ' The sign is written on its own and the coefficient as its absolute value, so a
            ' negative coefficient shows as " - " followed by its magnitude.
            If dBeta(i, 1) >= 0 Then
                s += " + "
            Else
                s += " - "
            End If

            'if it is not the last term, put the parentheses
            If i < iBetaSu Then
                ' The last term, sVariables(4), already carries its own parentheses.
                s += writeDD(Math.Abs(dBeta(i, 1))) + "(" + sVariables(i) + ")"
            Else
                s += writeDD(Math.Abs(dBeta(i, 1))) + sVariables(i)
            End If
        Next

        s += vbCrLf + vbCrLf + vbCrLf
        sDocu += s
    End Sub

    Private Sub showDataAndYp()
        Dim i, j As Integer
        Dim s As String

        s = ""

        'to show the predicted value
        s += "  PREDICTED VALUES" + vbCrLf + vbCrLf
        s += "     Obs"
        ' Only X1 and X2 are listed; the product column is left out.
        For j = 2 To 3
            s += writeStringRight(12, sVariables(j))
        Next j
        s += writeStringRight(12, sVariables(1)) + writeSymbol(14, " ") + "Yp" + vbCrLf
        s += "    ----"
        For j = 1 To iBetaSu
            s += writeSymbol(12, "-")
        Next j
        s += writeSymbol(17, "-") + vbCrLf

        For i = 1 To iLess
            s += "    " + writeIntegerRight(4, i)
            For j = 2 To 3
                s += writeStringRight(12, dX(i, j).ToString)
            Next j
            'show also the dependent variable value
            s += writeStringRight(12, dY(i, 1).ToString)

            'show the predicted value
            s += writeDAR(16, dYp(i, 1)) + vbCrLf
        Next i

        s += "    ----"
        For j = 1 To iBetaSu
            s += writeSymbol(12, "-")
        Next j
        s += writeSymbol(17, "-") + vbCrLf

        'to show the mean
        s += "    Mean"
        ' Means are shown for X1, X2 and the response at index 4; the product at index 3 is
        ' skipped.
        For j = 1 To 2
            s += writeDAR(12, dMeanOfDataForReg(j))
        Next j
        'show also the dependent variable value
        s += writeDAR(12, dMeanOfDataForReg(4))

        s += vbCrLf + vbCrLf

        sDocu += s

    End Sub

    Private Sub testCoefficients()

        'find the 95% CI of Beta
        'formula:
        ' a. CI = Beta(j,1) +- t_a/2 * [MSE * invXtX(j,j)]^1/2

        Dim i As Integer
        Dim BetaTemp() As Double
        Dim SE() As Double
        Dim t() As Double
        Dim p() As Double
        Dim s As String
        Dim bHighP As Boolean
        Dim tCritical As Double
        Dim dfError As Integer

        s = ""
        ' Error degrees of freedom are observations minus the four coefficients; 20 observations
        ' give 16. iLess must exceed 4 for the degrees of freedom to be positive.
        dfError = iLess - iBetaSu
        ReDim BetaTemp(iBetaSu)
        ReDim SE(iBetaSu)
        ReDim t(iBetaSu)
        ReDim p(iBetaSu)
        bHighP = False

        dVar = MSE

        'upper bound and lower bound of Beta
        For i = 1 To iBetaSu
            BetaTemp(i) = dBeta(i, 1)
            ' Standard error is the square root of MSE times the matching diagonal entry of the
            ' inverse of X'X.
            SE(i) = (dVar * dXtXinverse(i, i)) ^ 0.5
            t(i) = BetaTemp(i) / SE(i)
            ' Two-sided p-value: twice the right tail of |t|, so t = -2.1 and t = 2.1 give the
            ' same p.
            p(i) = findRightFromT(Math.Abs(t(i)), dfError) * 2
        Next

        s += "  TEST FOR THE COEFFICIENTS OF " + sVariables(0)
        s += vbCrLf + vbCrLf
        ' Row 1 of the table is the intercept, so its label replaces the response name.
        sVariables(1) = "Constant"
        s += "                 |          Coef            SE         T   P(>|T|) " + vbCrLf
        s += "    -------------+-------------------------------------------------" + vbCrLf
        For i = 1 To iBetaSu
            s += writeStringRight(16, sVariables(i)) + " |"
            s += writeDAR(14, BetaTemp(i))
            s += writeDAR(14, SE(i))
            s += writeDAR(10, t(i))
            s += writeDoubleRight(10, iDeciP, p(i))
            ' Only rows with p above 0.05 get a star. The legend line below is printed only if at
            ' least one row has one.
            If p(i) > 0.05 Then
                s += " *"
                bHighP = True
            Else
                s += "  "
            End If
            s += vbCrLf
        Next i

        s += vbCrLf
        If bHighP Then
            s += "    Alpha = 0.05 (*)" + vbCrLf
        End If
        s += vbCrLf
        s += vbCrLf

        'give 95% CI for parameter coefficients
        s += "  95 PERCENT CONFIDENCE INTERVAL FOR COEFFICIENTS" + vbCrLf + vbCrLf
        ' The upper 0.025 tail gives a two-sided 95% interval, with the same n - 4 degrees of
        ' freedom as the tests.
        tCritical = findTfromRight(iLess - iBetaSu, 0.025)
        For i = 1 To iBetaSu
            s += writeStringRight(14, sVariables(i)) + ": ("
            s += writeDouble(iDeci, BetaTemp(i) - tCritical * SE(i)) + ", "
            s += writeDouble(iDeci, BetaTemp(i) + tCritical * SE(i)) + ")" + vbCrLf
        Next i
        s += vbCrLf + vbCrLf

        'append the string s to sDocu
        sDocu += s

    End Sub

    Private Sub find95CIofYp()
        'find the 95% CI of Yp
        'formula:
        'Yp +- t_a/2 * [X'invXtX X]^1/2

        Dim i, j, k As Integer
        Dim s As String
        Dim YpMin, YpMax, YpHalf As Double
        Dim X() As Double
        Dim cov(,) As Double
        Dim tCritical, sum As Double

        s = ""

        tCritical = findTfromRight(iLess - iBetaSu, 0.025)
        ReDim cov(iBetaSu, iBetaSu)
        ReDim X(iBetaSu)
        'get cov
        For j = 1 To iBetaSu
            For k = 1 To iBetaSu
                ' Covariance of the coefficients is MSE times the inverse of X'X.
                cov(j, k) = MSE * dXtXinverse(j, k)
            Next
        Next

        s += " 95% CONFIDENCE INTERVAL FOR Yp" + vbCrLf
        s += vbCrLf
        'the independent variable name
        For i = 2 To 3
            s += writeStringRight(iLen(i - 1) + 4, sVariables(i))
        Next i

        s += writeStringRight(iBetaSu + 4, "Y")
        s += "        95% CI FOR Yp" + vbCrLf
        s += vbCrLf

        'OK, now find the CI of Yp for dData(iBetaSu, i) which is the last variables
        'X'(inv(X'X))X
        For i = 1 To iLess
            'X(' invXtX)X
            sum = 0
            'X
            For j = 1 To 2
                ' The vector follows the coefficient order: 1, X1, X2, X1X2.
                X(j + 1) = dData(j, i)
            Next
            X(4) = dData(1, i) * dData(2, i)
            X(1) = 1
            For j = 1 To iBetaSu
                For k = 1 To iBetaSu
                    ' The covariance matrix is symmetric, so each off-diagonal pair is taken once
                    ' from the lower triangle and doubled. The sum is the variance of the fitted
                    ' mean, x' Cov x.
                    If j = k Then
                        sum += X(j) ^ 2 * cov(j, j)
                    ElseIf j > k Then 'j>k, only half of the matrix
                        sum += 2 * X(j) * X(k) * cov(j, k)
                    Else 'j<k, don't do anything
                    End If
                Next k
            Next j
            'half width of the interval
            YpHalf = tCritical * sum ^ 0.5
            sum = 0

            'write all information
            For j = 1 To iBetaSu
                s += writeStringRight(iLen(j) + 4, dData(j, i).ToString)
            Next
            'write CI
            s += writeDAR(12, dYp(i, 1))
            s += " +- " + writeDouble(iDeci, YpHalf)

            YpMin = dYp(i, 1) - YpHalf
            YpMax = dYp(i, 1) + YpHalf
            s += " OR (" + writeDouble(iDeci, YpMin) + ", " + writeDouble(iDeci, YpMax) + ")"
            If ((dData(iBetaSu, i) < YpMin) Or (dData(iBetaSu, i) > YpMax)) Then
                s += " *" + vbCrLf
            Else
                s += "  " + vbCrLf
            End If

        Next i

        s += vbCrLf + vbCrLf

        sDocu += s
    End Sub

    Private Sub graphData()
        Dim g0, zc As Double
        Dim horizontalstar, verticalstar As Integer
        Dim ximin, yimin, ximax, yimax, xid, yid As Integer
        Dim xc, yc, scax, scay, scaz As Object
        Dim i As Integer
        Dim stick As Integer
        Dim Xreg As Double
        Dim Yreg As Double
        Dim zreg As Double
        Dim Yval(,) As Double
        Dim XValue As Integer
        Dim YValue As Integer
        Dim XCenter1 As Integer
        Dim YCenter1 As Integer
        Dim ZValue As Integer
        Dim XPoint As Integer
        Dim YPoint As Integer
        Dim XGrid, YGrid, ZGrid As Integer
        Dim j As Integer
        Dim grid(,,) As Integer

        'set the location of the axes
        ximin = 280
        yimin = 530
        ximax = 580
        yimax = 430
        xid = 80
        yid = 430
        horizontalstar = 80
        verticalstar = 180

        'draw xaxis
        g.DrawLine(kBlack, horizontalstar, verticalstar, xid, yid)
        'draw yaxis
        g.DrawLine(kBlack, xid, yid, ximin, yimin)
        'draw zaxis
        g.DrawLine(kBlack, ximin, yimin, ximax, yimax)

        'draw scale on each axis
        xc = CInt((ximax - ximin) / 10)
        yc = CInt((yimin - yimax) / 10)
        scax = CInt((ximin - xid) / 10)
        scay = CInt((yimin - yid) / 10)
        scaz = CInt((yid - verticalstar) / 10)
        For stick = 0 To 10
            g.DrawLine(kBlack, ximin + stick * xc, yimin - stick * yc, ximin + stick * xc - 6, yimin - stick * yc - 3)
            g.DrawLine(kBlack, xid + stick * scax, yid + stick * scay, xid + stick * scax + 6, yid + stick * scay - 2)
            g.DrawLine(kBlack, horizontalstar, verticalstar + stick * scaz, horizontalstar + 6, verticalstar + stick * scaz - 2)
        Next stick

        'make the test value of Z
        ReDim Yval(10, 10)
        ' The fitted surface is sampled on an 11 by 11 grid, stepping each predictor from its min
        ' to its max in tenths.
        For i = 0 To 10
            For j = 0 To 10
                Xreg = dMin(1) + (dMax(1) - dMin(1)) / 10 * i
                Yreg = dMin(2) + (dMax(2) - dMin(2)) / 10 * j
                Yval(i, j) = dBeta(1, 1) + dBeta(2, 1) * Xreg + dBeta(3, 1) * Yreg + dBeta(4, 1) * Xreg * Yreg
            Next j
        Next i
        g0 = Yval(0, 0)
        zc = Yval(0, 0)
        For i = 0 To 10
            For j = 0 To 10
                If Yval(i, j) > g0 Then
                    g0 = Yval(i, j)
                End If
                If Yval(i, j) < zc Then
                    zc = Yval(i, j)
                End If
            Next j
        Next
        ' Widening the range to the observed minimum and maximum of Y keeps the zc and g0 axis
        ' labels covering both the surface and the data.
        If dMax(3) > g0 Then g0 = dMax(3)
        If dMin(3) < zc Then zc = dMin(3)

        'plot the data points
        For stick = 1 To iLess
            ' Each value is scaled to 0..1 by (v - min) / (max - min), so every column needs max >
            ' min. With max = min the quotient is NaN or infinite and the conversion to Integer
            ' throws.
            XValue = ximin + ((dData(1, stick) - dMin(1)) / (dMax(1) - dMin(1))) * xc * 10
            YValue = yimin - ((dData(1, stick) - dMin(1)) / (dMax(1) - dMin(1))) * yc * 10
            YCenter1 = ximin - ((dData(2, stick) - dMin(2)) / (dMax(2) - dMin(2))) * scax * 10
            XCenter1 = yimin - ((dData(2, stick) - dMin(2)) / (dMax(2) - dMin(2))) * scay * 10
            ZValue = yid - ((dData(3, stick) - zc) / (g0 - zc)) * scaz * 10
            ' Oblique projection: X1 moves the point along the front axis, X2 along the side axis
            ' and Z lifts it straight up. YCenter1 carries the horizontal shift from X2 and
            ' XCenter1 the vertical one. With X1 at its maximum and X2 and Z at their minimums the
            ' point lands at (580, 430).
            XPoint = XValue - (ximin - YCenter1)
            YPoint = YValue - (yimin - XCenter1) - (yid - ZValue)
            If (bGraphicData = True) Then
                ' A point equal to its fitted value takes the blue "below" style. The stick runs
                ' from the point down to its spot on the base plane.
                If dData(3, stick) > dYp(stick, 1) Then
                    g.DrawLine(kOrange, XPoint, YPoint, XPoint, YValue - (yimin - XCenter1))
                    g.DrawEllipse(kRed, XPoint - 3, YPoint - 3, 6, 6)
                Else
                    g.DrawLine(kLightBlue, XPoint, YPoint, XPoint, YValue - (yimin - XCenter1))
                    g.FillEllipse(Brushes.Blue, XPoint - 3, YPoint - 3, 6, 6)
                End If
            End If
        Next

        'calc on 3D
        ReDim grid(10, 10, 2)
        For i = 0 To 10
            For j = 0 To 10
                Xreg = dMin(1) + (dMax(1) - dMin(1)) / 10 * i
                Yreg = dMin(2) + (dMax(2) - dMin(2)) / 10 * j
                zreg = dBeta(1, 1) + dBeta(2, 1) * Xreg + dBeta(3, 1) * Yreg + dBeta(4, 1) * Xreg * Yreg
                ' Grid points use the same tick steps as the axes: i steps along the X1 axis, j
                ' along the X2 axis.
                XGrid = ximin + i * xc - j * scax
                YGrid = yimin - i * yc - j * scay
                ' Height is the share of (zreg - zc) in (g0 - zc) times the 250-pixel vertical
                ' axis, so g0 must differ from zc. A value halfway between them rises 125 pixels
                ' above its base grid point.
                ZGrid = YGrid - CInt((zreg - zc) / (g0 - zc) * (yid - verticalstar))
                grid(i, j, 1) = XGrid
                grid(i, j, 2) = ZGrid
            Next j
        Next i

        'draw mesh surface

        '1st drawing
        If (bGraphicRegPlane = True) Then
            ' Mesh lines run first along X2 for each X1 step, then along X1 for each X2 step.
            For i = 0 To 10
                For j = 1 To 10
                    g.DrawLine(kGray, grid(i, j - 1, 1), grid(i, j - 1, 2), grid(i, j, 1), grid(i, j, 2))
                Next j
            Next i
            '2nd drawing

            For j = 0 To 10
                For i = 1 To 10
                    g.DrawLine(kGray, grid(i - 1, j, 1), grid(i - 1, j, 2), grid(i, j, 1), grid(i, j, 2))
                Next i
            Next j
        End If

        'write the name of graph
        g.DrawString("MULTIPLE LINEAR REGRESSION (WITH INTERACTION)", dFont, dColor, horizontalstar - 30, verticalstar - 120, dFormat)
        g.DrawString(sGroupName(1), dFont, dColor, ximin + 200, yimin - 50, dFormat)
        g.DrawString(writeStringRight(20, sGroupName(2)), dFont, dColor, ximin - 300, yimin - 50, dFormat)
        ' dFormat is shared by every label here. The vertical flag must be replaced after this one
        ' label, or all later text would also be drawn vertically.
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(sGroupName(3), dFont, dColor, horizontalstar - 30, verticalstar + 100, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl
        g.DrawString(wDD(dMin(1)), dFont, dColor, ximin + 20, yimin, dFormat)
        g.DrawString(wDD(dMax(1)), dFont, dColor, ximax + 20, yimax, dFormat)
        g.DrawString(wDD(dMin(2)), dFont, dColor, ximin - 30, yimin + 5, dFormat)
        g.DrawString(wDD(dMax(2)), dFont, dColor, xid - 30, yid + 5, dFormat)
        g.DrawString(wDD(zc, 2), dFont, dColor, xid - 65, yid - 10, dFormat)
        g.DrawString(wDD(g0, 2), dFont, dColor, horizontalstar - 65, verticalstar - 10, dFormat)

        'show legend
        g.DrawLine(kOrange, xid + 3, yimin + 30, xid + 3, yimin + 45)
        g.DrawEllipse(kRed, xid, yimin + 27, 6, 6)
        g.DrawString(": data point above the regression surface", dFont, dColor, xid + 10, yimin + 30, dFormat)

        g.DrawLine(kLightBlue, xid + 3, yimin + 50, xid + 3, yimin + 65)
        g.FillEllipse(Brushes.Blue, xid, yimin + 47, 6, 6)
        g.DrawString(": data point below the regression surface", dFont, dColor, xid + 10, yimin + 50, dFormat)


    End Sub

    Private Sub checkBoxData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkBoxData.CheckedChanged
        If checkBoxData.Checked = True Then
            bGraphicData = True
        Else
            bGraphicData = False
        End If

    End Sub
End Class
