''' <summary>
''' Fits the cubic y = A + Bx + Cx^2 + Dx^3 to the loaded X and Y columns and appends the report
''' text to the shared sDocu string. On load, the axis-range boxes are filled from the data's
''' dMin/dMax. OK reads those ranges and then runs shared matrix routines in a fixed order: data
''' copy, means, names, matrix sizing, X'X and X'Y, inverse, beta and predictions. A failed inverse
''' or a perfect fit stops early after writing what exists so far. Otherwise ANOVA, coefficient
''' tests and, when the checkbox is set, the pixel graph follow. Every path ends by writing results,
''' closing, and focusing frmDocu.
''' </summary>
Public Class dlgRegSimpleCubic
    'For Scaling Grid
    Dim dVar As Double
    ''' <summary>
    ''' Plot range shared by the text chart and the pixel graph; readValues widens it so it always
    ''' covers the data.
    ''' </summary>
    Dim dMinX As Double
    Dim dMaxX As Double
    Dim dMinY As Double
    Dim dMaxY As Double
    Dim bGraphicMode As Boolean
    Dim kBlack As New Pen(System.Drawing.Color.Black, 1)
    Dim kBlue As New Pen(System.Drawing.Color.Blue, 1)
    Dim kLightBlue As New Pen(System.Drawing.Color.LightBlue, 1)
    Dim kRed As New Pen(System.Drawing.Color.Red, 1)
    ''' <summary>
    ''' Font, brush and format used only for the title string in graphGraph.
    ''' </summary>
    Dim dFont As New Font("Courier New", 10)
    Dim dColor As New SolidBrush(Color.Black)
    Dim dBlack As New SolidBrush(Color.Black)
    Dim dFormat As New StringFormat

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgRegSimpleCubic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
        ' Index 1 of dMin/dMax is the X column and index 2 the Y column.
        TextBoxMinX.Text = wDD(dMin(1))
        TextBoxMaxX.Text = wDD(dMax(1))
        TextBoxMinY.Text = wDD(dMin(2))
        TextBoxMaxY.Text = wDD(dMax(2))
        CheckBoxGraphic.Checked = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' The ranges are read first because the plots use dMinX..dMaxY. iBetaSu must be 4 before
        ' copyDataForReg, since it sizes the arrays.
        readValues()
        iBetaSu = 4
        copyDataForReg()
        findMeanOfDataForReg()
        makeVarName()
        makeTitle()
        setMatrixDimension()
        setMatrixInitialValues()
        findXtX()
        findXtY()
        dXtXinverse = returnInverseMatrix(iBetaSu, dXtX)
        ' The flag is checked right after the inverse call; the routines after it need
        ' dXtXinverse.
        If isExistInverse = False Then
            sDocu = sDocu & "ERROR IN FINDING INVERSE MATRIX" & vbCrLf
            writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If
        findBeta()
        makeYp()
        writeCubicRegEq()
        drawRegPlotsAndCubic()
        showDataAndYp()
        ' A perfect fit skips the ANOVA and the t-tests, but the equation, chart and predicted
        ' values are already written.
        If isPerfectRegression() Then
            sDocu = sDocu & "PERFECT REGRESSION!" & vbCrLf
            writeTheResults()
            Me.Close()
            frmDocu.richText.Focus()
            Exit Sub
        End If
        testValidityOfModelWithANOVA()
        testCoefficients()
        If bGraphicMode Then
            frmGraph.Show()
            ' The graph calls run in this order: prepare the surface, draw the axes for the chosen
            ' range, draw the curve, compute fitted values, then plot residuals from them.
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
        ' A typed range can only enlarge the data range. For example, with X data in 2..10,
        ' entering 3..8 still gives 2..10, so no point falls left of or below the chart.
        If dMinX > dMin(1) Then dMinX = dMin(1)
        If dMaxX < dMax(1) Then dMaxX = dMax(1)
        If dMinY > dMin(2) Then dMinY = dMin(2)
        If dMaxY < dMax(2) Then dMaxY = dMax(2)
        If CheckBoxGraphic.Checked Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If
    End Sub


    Private Sub copyDataForReg()
        Dim i As Integer

        ' Rows 1 to 3 hold x, x^2 and x^3, and row 4 holds y; column index 0 is unused. For x = 2,
        ' the column is 2, 4, 8, y.
        ReDim dDataForReg(iBetaSu, iLess)
        ReDim dMeanOfDataForReg(iBetaSu)
        For i = 1 To iLess
            dDataForReg(1, i) = dData(1, i)
            dDataForReg(2, i) = (dData(1, i)) ^ 2
            dDataForReg(3, i) = (dData(1, i)) ^ 3
            dDataForReg(4, i) = dData(2, i)
        Next i

    End Sub

    Private Sub makeVarName()
        ReDim sVariables(iBetaSu)
        ' Element 0 is the model title printed by testCoefficients. Element 1, the intercept
        ' label, stays blank here and is set to "Constant" later.
        sVariables(0) = "Y = A + BX + CX^2 + DX^3"
        sVariables(1) = ""
        sVariables(2) = "X"
        sVariables(3) = "X^2"
        sVariables(4) = "X^3"

    End Sub

    Private Sub makeTitle()
        sDocu = sDocu & "SIMPLE CUBIC REGRESSION" & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub makeRegPlots()
        drawScatterPlot(1, 2, "x", "y")
    End Sub

    Private Sub makeYp()
        Dim i As Integer, j As Integer

        ' Each prediction starts at the intercept and adds beta_j times dX(i, j) for j = 2..4, so
        ' dX columns 2 to 4 must hold x, x^2 and x^3 in that order.
        For i = 1 To iLess
            dYp(i, 1) = dBeta(1, 1)
            For j = 2 To iBetaSu
                dYp(i, 1) = dYp(i, 1) + dBeta(j, 1) * dX(i, j)
            Next j
        Next i
    End Sub

    Private Sub writeCubicRegEq()
        Dim i As Integer
        Dim sAux As String

        i = 1
        sAux = ""
        sVariables(2) = "X"
        sVariables(3) = "X^2"
        sVariables(4) = "X^3"

        sAux = sAux & "  Simple Cubic Regression Equation" & vbCrLf & vbCrLf
        sAux = sAux & "    " & sGroupName(2) & " = " & writeDD(dBeta(1, 1))
        For i = 2 To iBetaSu
            ' The sign is written as a separate operator, and the absolute value follows it. A
            ' coefficient of -1.5 on x^2 prints as " - 1.5X^2".
            If dBeta(i, 1) >= 0 Then
                sAux = sAux & " + "
            Else
                sAux = sAux & " - "
            End If
            sAux = sAux & writeDD(Math.Abs((dBeta(i, 1)))) & sVariables(i)
        Next i
        sAux = sAux & vbCrLf & vbCrLf
        sAux = sAux & "      X: " & sGroupName(1) & vbCrLf
        sAux = sAux & "      Y: " & sGroupName(2) & vbCrLf
        sAux = sAux & vbCrLf & vbCrLf
        sDocu = sDocu & sAux
    End Sub

    Private Sub drawRegPlotsAndCubic()
        Dim sAux As String, dXStep As Double, dYStep As Double, dXL As Double
        Dim i As Integer, j As Integer, k As Integer, XAxisGrid As Integer
        Dim YAxisGrid As Integer, YOnCubic As Double
        Dim Xmax As Integer, Ymax As Integer, iNoDotsY As Integer
        Dim iNoDotsX As Integer, Xincrement As Integer, Yincrement As Integer
        Dim iXPosition As Integer, i2 As Integer, i3 As Integer
        Dim i4 As Integer, i5 As Integer
        sAux = ""
        ' The text chart is 25 rows by 61 columns, with row 0 at the bottom and column 0 at dMinX.
        Ymax = 24
        Xmax = 60
        Dim Grid(Ymax, Xmax) As Integer
        Dim Str(Ymax, Xmax) As String
        ' Only as many points are plotted as the smaller of the two columns' element counts.
        Xincrement = iElement(1)
        If iElement(2) < Xincrement Then Xincrement = iElement(2)
        For i2 = 0 To Ymax
            For i3 = 0 To Xmax
                Grid(i2, i3) = 0
            Next i3
        Next i2

        dXL = dMaxX - dMinX
        dXStep = dXL / Xmax
        dYStep = (dMaxY - dMinY) / Ymax

        For j = 1 To Xincrement
            ' The cell index is the truncated step count from the minimum. With dMinX = 0, dMaxX =
            ' 60 and dXStep = 1, x = 12.7 falls in column 12. The widened range keeps this
            ' non-negative.
            iNoDotsX = Int((dData(1, j) - dMinX) / dXStep)
            ' A zero Y span would divide by zero, so every point is then put on row 0.
            iNoDotsY = If(dYStep > 0, Int((dData(2, j) - dMinY) / dYStep), 0)
            ' If either index overflows, both are clamped, so the point lands in the top-right
            ' corner cell.
            If iNoDotsX > Xmax Or iNoDotsY > Ymax Then
                iNoDotsX = Xmax
                iNoDotsY = Ymax
            End If
            Grid(iNoDotsY, iNoDotsX) = Grid(iNoDotsY, iNoDotsX) + 1
        Next j

        For i4 = 0 To Ymax
            For i5 = 0 To Xmax
                ' Cells show the count of points as a digit 1 to 9, or "*" when there are more
                ' than 9.
                If Grid(i4, i5) = 0 Then
                    Str(i4, i5) = " "
                ElseIf Grid(i4, i5) > 9 Then
                    Str(i4, i5) = "*"
                Else
                    Str(i4, i5) = Grid(i4, i5)
                End If
            Next i5
        Next i4

        For i = 0 To Xmax
            ' The cubic is evaluated at each column's left edge. Assigning the Double result to
            ' the Integer YAxisGrid rounds it to the nearest row.
            YOnCubic = dBeta(1, 1)
            YOnCubic = YOnCubic + (dMinX + i * dXStep) * dBeta(2, 1)
            YOnCubic = YOnCubic + ((dMinX + i * dXStep) ^ 2) * dBeta(3, 1)
            YOnCubic = YOnCubic + ((dMinX + i * dXStep) ^ 3) * dBeta(4, 1)
            YAxisGrid = If(dYStep > 0, (YOnCubic - dMinY) / dYStep, 0)
            If YAxisGrid >= 0 And YAxisGrid <= Ymax Then
                ' The curve is drawn only into empty cells, so data counts stay visible where they
                ' overlap it.
                If Str(YAxisGrid, i) = " " Then Str(YAxisGrid, i) = "-"
            End If
        Next i
        sAux = sAux & "CUBIC REGRESSION CURVE " & vbCrLf & vbCrLf
        sAux = sAux & "     +--------------+--------------+--------------+--------------+ " & vbCrLf
        For i = Ymax To 0 Step -1
            ' Every sixth row (0, 6, 12, 18, 24) gets a "+" tick on both borders and a Y label
            ' equal to dMinY + dYStep * i.
            If (Int(i / 6)) = i / 6 Then
                sAux = sAux & "    +"
            Else
                sAux = sAux & "    |"
            End If
            For j = 0 To Xmax
                sAux = sAux & Str(i, j)
            Next j
            If (Int(i / 6)) = i / 6 Then
                sAux = sAux & "+ " & writeDFL(dMinY + dYStep * 6 * (i / 6)) & vbCrLf
            Else
                sAux = sAux & "|" & vbCrLf
            End If
        Next i
        sAux = sAux & "     +--------------+--------------+--------------+--------------+ " & vbCrLf
        sAux = sAux & "     "
        ' Five X labels, each 15 characters wide, line up with the "+" marks that sit 15 columns
        ' apart on the border. They sit at columns 0, 15, 30, 45 and 60.
        For i = 0 To 4
            sAux = sAux & writeDAL(15, (dMinX + dXStep * 15 * i))
        Next i
        sAux = sAux & vbCrLf & vbCrLf & vbCrLf
        sDocu = sDocu & sAux

    End Sub

    Private Sub showDataAndYp()
        Dim i As Integer
        Dim sAux As String
        sAux = ""
        sAux = sAux & "  PREDICTED VALUES" & vbCrLf & vbCrLf
        sAux = sAux & "      Obs" & writeStringRight(12, sGroupName(1)) & writeStringRight(12, sGroupName(2))
        sAux = sAux & "             Yp   " & vbCrLf
        sAux = sAux & "    ----------------------------------------------" & vbCrLf
        For i = 1 To iLess
            sAux = sAux & "     " & writeIntegerRight(4, i)
            ' The X and observed Y printed here come from dX column 2 and dY, not from the raw
            ' dData.
            sAux = sAux & writeStringRight(12, dX(i, 2).ToString)
            sAux = sAux & writeStringRight(12, dY(i, 1).ToString)
            sAux = sAux & writeDAR(16, dYp(i, 1)) & vbCrLf
        Next i
        sAux = sAux & "    ----------------------------------------------" & vbCrLf

        sAux = sAux & "     Mean"
        sAux = sAux & writeDAR(12, dMeanOfDataForReg(1))
        sAux = sAux & writeDAR(12, dMeanOfDataForReg(iBetaSu))
        sAux = sAux & vbCrLf & vbCrLf
        sDocu = sDocu & sAux
    End Sub

    Private Sub testCoefficients()
        Dim sAux As String
        Dim iDF As Integer
        Dim dCoef() As Double
        Dim i As Integer
        Dim dSE() As Double
        Dim tValue() As Double
        Dim pValue() As Double
        Dim tTable As Double
        Dim dDummy1 As Double
        Dim dDummy2 As Double
        Dim bDummy As Boolean
        sAux = ""
        ' The residual degrees of freedom are the number of observations minus the 4 coefficients.
        iDF = iLESS - iBetaSu
        ReDim dCoef(iBetaSu)
        ReDim dSE(iBetaSu)
        ReDim tValue(iBetaSu)
        ReDim pValue(iBetaSu)
        bDummy = False
        dVar = MSE
        For i = 1 To iBetaSu
            dCoef(i) = dBeta(i, 1)
            ' SE is the square root of MSE times the diagonal of the inverse X'X. The t value is
            ' coef / SE, and the two-sided p is twice the right tail of |t|.
            dSE(i) = (dVar * dXtXinverse(i, i)) ^ 0.5
            tValue(i) = dCoef(i) / dSE(i)
            pValue(i) = findRightFromT(Math.Abs(tValue(i)), iDF) * 2
        Next i
        sAux = sAux & "  TEST FOR THE COEFFICIENTS OF " & sVariables(0)
        sAux = sAux & vbCrLf & vbCrLf
        sVariables(1) = "Constant"
        sAux = sAux & "              |          Coef            SE         T   P(>|T|) " & vbCrLf
        sAux = sAux & "    ----------+-------------------------------------------------" & vbCrLf
        For i = 1 To iBetaSu
            sAux = sAux & writeStringRight(13, sVariables(i)) & " |"
            sAux = sAux & writeDAR(14, dCoef(i))
            sAux = sAux & writeDAR(14, dSE(i))
            sAux = sAux & writeDAR(10, tValue(i))
            sAux = sAux & writeDoubleRight(10, iDeciP, pValue(i))
            ' The star marks a coefficient whose p exceeds 0.05, meaning it is not significant at
            ' 5 percent.
            If pValue(i) > 0.05 Then
                sAux = sAux & " *"
                bDummy = True
            Else
                sAux = sAux & "  "
            End If
            sAux = sAux & vbCrLf
        Next i
        If bDummy Then
            sAux = sAux & vbCrLf
            sAux = sAux & "    Alpha = 0.05 (*)" & vbCrLf
        End If
        sAux = sAux & vbCrLf
        sAux = sAux & vbCrLf
        sAux = sAux & "  95 PERCENT CONFIDENCE INTERVAL FOR COEFFICIENTS" & vbCrLf & vbCrLf
        ' The intervals are coef ± t(0.025, df) * SE. With coef 2, SE 0.5 and t 2.1, the interval
        ' is (0.95, 3.05).
        tTable = findTfromRight(iLESS - iBetaSu, 0.025)
        For i = 1 To iBetaSu
            sAux = sAux & writeStringRight(12, sVariables(i)) & ": ("
            dDummy1 = dCoef(i) - tTable * dSE(i)
            dDummy2 = dCoef(i) + tTable * dSE(i)
            sAux = sAux & writeDD(dDummy1) & " "
            sAux = sAux & writeDD(dDummy2) & ")" & vbCrLf
        Next i
        sAux = sAux & vbCrLf & vbCrLf
        sDocu = sDocu & sAux

    End Sub


    Private Sub graphGraph()
        g.DrawString("SIMPLE CUBIC REGRESSION", dFont, dColor, 40, 10, dFormat)
        Dim iNoDotsX As Integer, XAxisGrid As Integer
        Dim YAxisGrid As Integer
        Dim iNoDotsY As Integer
        Dim iZero As Integer
        ' The plot box is 360 by 360 pixels, offset 80 from the left and 50 from the top of the
        ' shared surface g.
        iZero = 80
        Dim i As Integer
        Dim dX As Double
        Dim dY As Double
        Dim Xmax As Integer
        Dim Ymax As Integer
        Dim XL As Double
        Dim YL As Double
        Dim dXstep As Double
        Dim iYzero As Integer
        iYzero = 50
        Xmax = 360
        Ymax = 360
        XL = dMaxX - dMinX
        YL = dMaxY - dMinY
        dXstep = XL / 360
        ' The curve is sampled at 361 evenly spaced x values across the range, each drawn as a
        ' 3-pixel blue dot.
        For i = 0 To 360
            dX = dMinX + i * dXstep
            dY = dBeta(1, 1) + dBeta(2, 1) * dX + dBeta(3, 1) * dX ^ 2 + dBeta(4, 1) * dX ^ 3
            iNoDotsX = (dX - dMinX) / XL * 360
            iNoDotsY = (dY - dMinY) / YL * 360
            ' Points whose scaled position falls outside 0..360 are skipped, which clips the curve
            ' to the box.
            If iNoDotsX >= 0 And iNoDotsX <= 360 Then
                If iNoDotsY >= 0 And iNoDotsY <= 360 Then
                    XAxisGrid = iZero + iNoDotsX
                    ' The Y pixel is flipped so larger values sit higher. dY = dMaxY maps to 360,
                    ' which gives pixel row 50, the top edge.
                    YAxisGrid = 360 - iNoDotsY + iYzero
                    g.FillEllipse(System.Drawing.Brushes.Blue, XAxisGrid - 1, YAxisGrid - 1, 3, 3)
                End If
            End If
        Next i
    End Sub

    Private Sub findYHat()
        Dim i As Integer
        Dim dAux As Double
        ReDim dYHat(iLess)
        For i = 1 To iLess
            ' Fitted values are evaluated at the raw X values from dData, and graphResidual uses
            ' them afterwards.
            dAux = dData(1, i)
            dYHat(i) = dBeta(1, 1) + dBeta(2, 1) * dAux + dBeta(3, 1) * dAux ^ 2 + dBeta(4, 1) * dAux ^ 3
        Next i
    End Sub


End Class
