' Fits the model Y = A + B*LN(X) to the first two data groups and appends a text report to the
' shared sDocu buffer. The OK handler runs a fixed pipeline: it reads the plot ranges, puts LN(X)
' into dDataForReg, builds and inverts X'X through shared helpers, and derives the betas and
' predictions. It then appends the equation, a character-grid plot, the data table, the ANOVA and
' the coefficient tests. Most state (dData, dMin, dMax, iLess, dBeta, dYp, sVariables, sDocu) is
' shared with other modules, so each step relies on earlier steps having filled those arrays. A
' pixel plot on the graph form is drawn only when the graphic check box is ticked.
Option Explicit On
Public Class dlgRegSimpleLogarithmic
    ''' <summary>
    ''' Holds the MSE that testCoefficients uses to build the standard errors.
    ''' </summary>
    Dim dVar As Double
    ''' <summary>
    ''' Plot range for X, widened in readValues so that it always covers the data.
    ''' </summary>
    Dim dMinX, dMaxX As Double
    Dim dMinY, dMaxY As Double
    ''' <summary>
    ''' Set from the check box in readValues; it decides whether the pixel graphs are drawn.
    ''' </summary>
    Dim bGraphicMode As Boolean

    'Graph Color
    Dim kBlack As New Pen(Color.Black, 1)
    Dim kBlue As New Pen(Color.Blue, 1)
    Dim kLightBlue As New Pen(Color.LightBlue, 1)
    Dim kRed As New Pen(Color.Red, 1)
    Dim dFont As New Font("Courier New", 10)
    Dim dColor As New SolidBrush(Color.Black)
    Dim dBlack As New SolidBrush(Color.Black)
    Dim dFormat As New StringFormat

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgRegSimpleLogarithmic_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'form location
        With Me
            ' Centring uses only the main form's size, not its screen position.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' Prefills the range boxes with the data extremes, with group 1 as X and group 2 as Y.
        TextBoxMinX.Text = wDD(dMin(1))
        TextBoxMaxX.Text = wDD(dMax(1))
        TextBoxMinY.Text = wDD(dMin(2))
        TextBoxMaxY.Text = wDD(dMax(2))

        CheckBoxGraphic.Checked = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        'read values
        readValues()

        ' Two coefficients, intercept and slope. This value sizes every matrix and loop below, so
        ' it must be set before copyDataForReg runs.
        iBetaSu = 2

        'if min of X is 0 or negative
        If dMin(1) <= 0 Then
            ' LN is undefined for X <= 0, and checking the group minimum covers every X. In that
            ' case the report gets only this message and nothing is fitted.
            sDocu = sDocu & "ZERO OR NEGATIVE VALUES OF THE GROUP 1 CANNOT BE HANDLED IN LOGARITHMIC REGRESSION." & vbNewLine
            'write docu
            writeTheResults()
            'close form
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        ' find data for regression and mean of it
        copyDataForReg()

        ' find mean of Data for Regression
        findMeanOfDataForReg()

        'For Variable Name
        makeVarName()

        'make title
        makeTitle()

        'Set The Matrix Dimension
        setMatrixDimension()

        'Initialized Some Matrix Value
        setMatrixInitialValues()

        'Find X'X
        findXtX()

        'find X'Y
        findXtY()

        'FIND INVERSE MATRIX
        dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)
        'is not inverse matrix
        If isExistInverse = False Then
            ' isExistInverse is the flag left by the inverse routine. X'X is singular, for
            ' example, when every X is equal, because LN(X) is then constant and collinear with
            ' the intercept.
            sDocu = sDocu & "ERROR IN FINDING INVERSE MATRIX" & vbNewLine
            'write docu
            writeTheResults()
            'close form
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If

        'find beta matrix
        findBeta()

        'make YP
        makeYp()
        'Log of regression equation
        writeLogRegEq()

        'graph(plot)
        drawRegPlotsAndLog()

        'print data and predicted value
        showDataAndPredict()

        ' A perfect fit skips the ANOVA and the t-tests, since an MSE of zero gives zero standard
        ' errors.
        If isPerfectRegression() = True Then
            GoTo PerfectRegression
        End If

        'test validity of model with anova
        testValidityOfModelWithANOVA()

        'test coefficients
        testCoefficients()

        'graph result of regression also common for simple and multi regression
        If bGraphicMode = True Then
            'Graph Common
            frmGraph.Show()
            ' The order matters: graphReady prepares the surface, then the axes are drawn with the
            ' widened ranges, then the curve. dYHat is refilled just before the residual graph.
            graphReady()
            graphCommonWithMinMax(dMinX, dMaxX, dMinY, dMaxY)
            graphGraph()
            findYHat()
            'make residual graph
            graphResidual()
        End If

        'write docu
        writeTheResults()
        'close form
        Me.Close()
        frmDocu.richText.Focus()
        Exit Sub

' Reached only from the perfect-fit check, after the equation, plot and data table are already in
' sDocu.
PerfectRegression:
        sDocu = sDocu & "PERFECT REGRESSION!" & vbNewLine
        writeTheResults()

        'close form
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub readValues()
        Try
            ' Val reads the leading numeric part and returns 0 for text with none, so a bad entry
            ' usually falls through to the clamping below rather than to the Catch.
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

        ' Ranges may only be widened. For example, if the user enters 5 as min X but the data
        ' minimum is 2, dMinX becomes 2, so every point lands inside the grid.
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
        ' Index 0 is unused. Row 1 holds LN(X) and row 2 holds Y, one column per observation.
        ReDim dDataForReg(iBetaSu, iLess)
        ReDim dMeanOfDataForReg(iBetaSu)

        Dim i As Integer
        For i = 1 To iLess
            'the first Variable
            dDataForReg(1, i) = Math.Log(dData(1, i))
            dDataForReg(2, i) = dData(2, i)
        Next
    End Sub

    Private Sub findMeanOfDataForReg()
        Dim value() As Double
        ReDim value(iBetaSu)

        Dim i, j As Integer
        For i = 1 To iBetaSu
            value(i) = 0
            For j = 1 To iLess
                value(i) = value(i) + dDataForReg(i, j)
            Next
            ' Double division, so an iLess of zero gives NaN rather than an exception.
            dMeanOfDataForReg(i) = value(i) / iLess
        Next
    End Sub

    Private Sub makeVarName()
        ReDim sVariables(iBetaSu)
        ' Slot 0 is the model label used as the heading of the coefficient table. Slots 1 and 2
        ' are renamed later for each section.
        sVariables(0) = "Y = A + B*LN(X)"
        sVariables(1) = ""
        sVariables(2) = "LN(X)"
    End Sub

    Private Sub makeTitle()
        sDocu = sDocu & "SIMPLE LOGARITHMIC REGRESSION" & vbNewLine & vbNewLine
    End Sub

    Private Sub makeRegPlots()
        drawScatterPlot(1, 2, "x", "y")
    End Sub

    Private Sub makeYp()
        Dim i As Integer

        For i = 1 To iLess
            ' Each prediction is A + B times column 2 of dX. For example, A = 1, B = 2 and a
            ' column value of 0.5 give 2.
            dYp(i, 1) = dBeta(1, 1)
            dYp(i, 1) = dYp(i, 1) + dBeta(2, 1) * dX(i, 2)
        Next
    End Sub

    Private Sub writeLogRegEq()
        Dim v As String
        v = ""

        ' showDataAndPredict runs after this and uses these names as its column headers.
        sVariables(1) = "Y"
        sVariables(2) = "X"

        v = v & "   Simple Logarithmic Regression Equation" & vbNewLine & vbNewLine

        'first variable
        v = v & "    " & sVariables(1) & " = " & writeDD(dBeta(1, 1))
        'From the Second Variable, write with + or - sign
        If dBeta(2, 1) >= 0 Then
            ' The sign is chosen here and the absolute value is printed. For example, B = -1.5
            ' gives "Y = A - 1.5 * LN(X)".
            v = v & " + "
        Else
            v = v & " - "
        End If
        v = v & writeDD(Math.Abs(dBeta(2, 1))) & " * LN(" & sVariables(2) & ")" & vbNewLine & vbNewLine

        'varible name
        v = v & "      X: " & sGroupName(1) & vbNewLine
        v = v & "      Y: " & sGroupName(2) & vbNewLine
        v = v & vbNewLine & vbNewLine

        'Save
        sDocu = sDocu & v

    End Sub

    Private Sub drawRegPlotsAndLog()
        Dim v As String
        v = ""

        Dim dr, dc As Double
        Dim iR, iC, i As Integer
        Dim iRowMax As Integer = 24
        Dim iColMax As Integer = 60
        Dim cGraph(iRowMax, iColMax) As Integer
        Dim s(iRowMax, iColMax) As String
        Dim iMax As Integer

        ' Only as many points as the shorter group are plotted, so each X has a paired Y.
        iMax = iElement(1)
        If iElement(2) < iMax Then iMax = iElement(2)

        For iR = 0 To iRowMax
            For iC = 0 To iColMax
                cGraph(iR, iC) = 0
            Next
        Next

        ' Each of the 60 columns spans dc in X units. With X from 0 to 60, dc = 1, so X = 30.4
        ' falls in column 30.
        dc = (dMaxX - dMinX) / iColMax
        dr = (dMaxY - dMinY) / iRowMax

        For i = 1 To iMax
            iC = Int((dData(1, i) - dMinX) / dc)
            ' A flat Y range (dr = 0) puts every point in row 0 instead of dividing by zero.
            iR = If(dr > 0, Int((dData(2, i) - dMinY) / dr), 0)
            ' A point beyond either edge is pinned to the top-right corner cell.
            If iC > iColMax Or iR > iRowMax Then
                iC = iColMax
                iR = iRowMax
            End If
            cGraph(iR, iC) = cGraph(iR, iC) + 1
        Next

        For iR = 0 To iRowMax
            For iC = 0 To iColMax
                If cGraph(iR, iC) = 0 Then
                    s(iR, iC) = " "
                ElseIf cGraph(iR, iC) > 9 Then
                    s(iR, iC) = "*"
                Else
                    s(iR, iC) = cGraph(iR, iC)
                End If
            Next
        Next

        ' simple logarithmic regression
        Dim ix, iy As Double
        Dim ig, iRow As Integer
        For ig = 0 To iColMax
            Try
                ' Evaluates the fitted curve at each column's X. Columns whose row cannot be
                ' computed or converted, such as the log of a non-positive X, are dropped by the
                ' empty Catch.
                ix = dBeta(1, 1) + dBeta(2, 1) * Math.Log(dMinX + (ig * dc))
                iRow = CInt((ix - dMinY) / dr)
                If iRow < 0 Or iRow > iRowMax Then
                Else
                    ' The curve is drawn only into empty cells, so point counts stay visible.
                    If s(iRow, ig) = " " Then
                        s(iRow, ig) = "-"
                    End If
                End If
            Catch ex As Exception
            End Try
        Next

        v = v & "LOGARITHMIC REGRESSION CURVE " & vbNewLine & vbNewLine
        v = v & "     +--------------+--------------+--------------+--------------+ " & vbNewLine
        For iR = iRowMax To 0 Step -1
            ' Every sixth row (0, 6, 12, 18, 24) gets a "+" tick and a Y label equal to dMinY +
            ' dr*iR. For example, iR = 12 with dr = 0.5 and dMinY = 0 gives 6.
            If Int(iR / 6) = (iR / 6) Then
                v = v & "    +"
            Else
                v = v & "    |"
            End If
            For iC = 0 To iColMax
                v = v & s(iR, iC)
            Next
            If Int(iR / 6) = (iR / 6) Then
                v = v & "+ " & writeDFL(dMinY + (dr * 6) * (iR / 6)) & vbNewLine
            Else
                v = v & "|" & vbNewLine
            End If
        Next
        v = v & "     +--------------+--------------+--------------+--------------+ " & vbNewLine

        v = v & "     "
        'Print xValue
        For i = 0 To 4
            ' Labels columns 0, 15, 30, 45 and 60, each 15 characters wide, so they line up with
            ' the "+" marks in the border.
            v = v & writeDAL(15, dMinX + dc * Int(15 * i))
        Next
        v = v & vbNewLine & vbNewLine & vbNewLine

        'save
        sDocu = sDocu & v
    End Sub

    Private Sub showDataAndPredict()
        Dim i As Integer
        Dim v As String
        v = ""

        v = v & "  PREDICTED VALUES" & vbNewLine & vbNewLine

        v = v & "     Obs"

        ' With two coefficients the header is X, then Y, then Yp.
        For i = 2 To iBetaSu
            v = v & writeStringRight(12, sVariables(i))
        Next
        v = v & writeStringRight(13, sVariables(1)) & writeStringRight(15, "Yp") & vbNewLine

        v = v & "    ----"
        For i = 1 To iBetaSu
            v = v & writeSymbol(12, "-")
        Next
        v = v & writeSymbol(17, "-") & vbNewLine

        'Data Display
        For i = 1 To iLess
            v = v & "    " & writeIntegerRight(4, i)
            ' The raw X is printed, not LN(X).
            v = v & writeStringRight(12, dData(1, i).ToString) & " "
            v = v & writeStringRight(12, dData(2, i).ToString)
            v = v & writeDAR(16, dYp(i, 1)) & vbNewLine
        Next i

        v = v & "    ----"
        For i = 1 To iBetaSu
            v = v & writeSymbol(12, "-")
        Next
        v = v & writeSymbol(17, "-") & vbNewLine

        v = v & "    Mean"
        v = v & writeDAR(12, dMean(1)) & " "
        v = v & writeDAR(12, dMean(2))

        v = v & vbNewLine & vbNewLine

        sDocu = sDocu & v
    End Sub

    Private Sub testCoefficients()
        Dim v As String
        v = ""

        'T-TEST
        Dim iDF As Integer
        ' Residual degrees of freedom are n - 2.
        iDF = iLess - iBetaSu
        Dim i As Integer

        Dim dBetaCon() As Double
        Dim dSE() As Double
        Dim dT() As Double
        Dim dTRight() As Double
        ReDim dBetaCon(iBetaSu)
        ReDim dSE(iBetaSu)
        ReDim dT(iBetaSu)
        ReDim dTRight(iBetaSu)

        Dim bIsSignificance As Boolean
        Dim dTConfidence As Double

        bIsSignificance = False

        'find MSE
        dVar = MSE

        For i = 1 To iBetaSu
            dBetaCon(i) = dBeta(i, 1)
            'SE for the regression line based on the sample size
            dSE(i) = (dVar * dXtXinverse(i, i)) ^ 0.5

            'T value and 2-tailed test's p-value
            dT(i) = dBetaCon(i) / dSE(i)
            ' Two-tailed p-value: the upper-tail area beyond |t| is doubled, so a tail of 0.02
            ' gives 0.04.
            dTRight(i) = findRightFromT(Math.Abs(dT(i)), iDF) * 2
        Next

        'Writing
        v = v & "  TEST FOR THE COEFFICIENTS OF " & sVariables(0)
        v = v & vbNewLine & vbNewLine

        ' Row 1 of the coefficient tables is the intercept, so the label is changed here.
        sVariables(1) = "Constant"
        v = v & "               |          Coef            SE         T   P(>|T|) " & vbNewLine
        v = v & "    -----------+-------------------------------------------------" & vbNewLine
        For i = 1 To iBetaSu
            v = v & writeStringRight(14, sVariables(i)) & " |"
            v = v & writeDAR(14, dBetaCon(i))
            v = v & writeDAR(14, dSE(i))
            v = v & writeDAR(10, dT(i))
            v = v & writeDoubleRight(10, iDeciP, dTRight(i))
            ' Rows with p above 0.05 get an asterisk, and any such row adds the Alpha legend
            ' below.
            If dTRight(i) > 0.05 Then
                v = v & " *"
                bIsSignificance = True
            Else
                v = v & "  "
            End If
            v = v & vbNewLine
        Next

        v = v & vbNewLine
        If bIsSignificance = True Then
            v = v & "    Alpha = 0.05 (*)" & vbNewLine
        End If
        v = v & vbNewLine
        v = v & vbNewLine

        v = v & "  95 PERCENT CONFIDENCE INTERVAL FOR COEFFICIENTS" & vbNewLine & vbNewLine
        ' The t value with 0.025 in the upper tail gives a two-sided 95% interval of coef ± t*SE.
        dTConfidence = findTfromRight(iLess - iBetaSu, 0.025)

        For i = 1 To iBetaSu
            v = v & writeStringRight(12, sVariables(i)) & ": ("
            v = v & writeDD(dBetaCon(i) - dTConfidence * dSE(i)) & ", "
            v = v & writeDD(dBetaCon(i) + dTConfidence * dSE(i)) & ")" & vbNewLine
        Next

        v = v & vbNewLine & vbNewLine

        'Save
        sDocu = sDocu & v
    End Sub

    Private Sub graphGraph()
        'Graph Heading
        g.DrawString("SIMPLE LOGARITHMIC REGRESSION", dFont, dColor, 40, 10, dFormat)

        'variable
        Dim dDataX As Double
        Dim dDataY As Double
        Dim iX As Integer
        Dim iY As Integer
        Dim iCC As Integer
        ' The plot area is 360 by 360 pixels, offset 80 from the left and 50 from the top.
        Dim iCG As Integer = 80
        Dim iRG As Integer = 50
        Dim iW As Integer = 360
        Dim iH As Integer = 360
        Dim dDeltaX, dDeltaY, dGapPreColumn As Double

        'simple logarithmic regression
        dDeltaX = dMaxX - dMinX
        dDeltaY = dMaxY - dMinY
        dGapPreColumn = dDeltaX / iW
        For iCC = 0 To iW
            Try
                ' Steps across the X span in 361 pixel columns, one curve dot per column.
                dDataX = dMin(1) + iCC * dGapPreColumn
                ' Abs keeps Log defined for any non-positive sampled X.
                dDataY = dBeta(1, 1) + dBeta(2, 1) * Math.Log(Math.Abs(dDataX))
                'Graph
                iX = (dDataX - dMinX) / dDeltaX * iW
                iY = (dDataY - dMinY) / dDeltaY * iH
                If iX >= 0 And iX <= iW Then
                    If iY >= 0 And iY <= iH Then
                        iX = iX + iCG
                        ' Screen y grows downward, so the value is flipped. iY = 0 maps to pixel
                        ' row 410, the bottom of the plot area.
                        iY = iH - iY + iRG
                        With g
                            ' Draws a 3 by 3 dot centred on the computed pixel.
                            .FillEllipse(Brushes.Blue, iX - 1, iY - 1, 3, 3)
                        End With
                    End If
                End If
            Catch ex As Exception

            End Try
        Next

    End Sub

    Private Sub findYHat()
        Dim dData1 As Double
        Dim i, iLessI As Integer

        iLessI = iLess
        ReDim dYHat(iLessI)
        For i = 1 To iLessI
            dData1 = dData(1, i)
            ' Fitted value for each observation from its raw X, using the same Abs(LN) form as the
            ' drawn curve.
            dYHat(i) = dBeta(1, 1) + dBeta(2, 1) * Math.Log(Math.Abs(dData1))
        Next i
    End Sub

End Class
